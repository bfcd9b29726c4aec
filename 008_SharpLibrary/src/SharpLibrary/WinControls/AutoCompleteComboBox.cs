/*
 * Adds type-ahead completion on top of ButtonComboBox. On each printable key press, OnKeyPress
 * builds the text before the caret plus the typed character and selects the first item that
 * matches it exactly, or else the first item that starts with it. The part of that item beyond the
 * typed prefix is left highlighted, so the next keystroke overwrites it. ShellAutoComplete can be
 * switched off but never on.
 */
using System.ComponentModel;
using System.Windows.Forms;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
  public class AutoCompleteComboBox : ButtonComboBox
  {
    /// <summary>
    /// AutoComplete property
    /// </summary>
    /// <remarks>Wheter to toggle auto complete support or not 
    ///   </remarks>
    private bool autoComplete = true;

    public AutoCompleteComboBox()
    {
            
    }

    protected override void OnKeyPress(KeyPressEventArgs e)
    {
      base.OnKeyPress (e);

      if(!autoComplete)
      {
        return;
      }

      if(char.IsControl(e.KeyChar))
      {
        return;
      }

      // Example: Text "ca", caret at 2, key 't' gives "cat"; if "catalog" is found, SelectionStart
      // becomes 3 and SelectionLength 7-3=4, which highlights "alog".
      string textBeg = Text.Substring(0, this.SelectionStart) + e.KeyChar;

      // When both OSVersion checks return true, the typed character is left out of the search
      // prefix.
      if(
                OSVersion.IsWindows2000() && 
                 OSVersion.IsNetFrameworVersion10())
      {
                textBeg = Text.Substring(0, this.SelectionStart);
      }
            
      // first try to find exact match
      int index = this.FindStringExact(textBeg);
            
      if(index == -1)
          index = this.FindString(textBeg);
               
            // With no match the key is left unhandled, so the character is typed normally.
            if(index == -1)
                return;

      SelectedIndex = index;
      this.SelectionStart  = textBeg.Length;
      this.SelectionLength = Text.Length - SelectionStart;
      // Marking the key handled stops the character from being inserted a second time, since the
      // selected item's text already contains it.
      e.Handled = true;
    }

    // *********************************************************************
    //                            Properties			
    // *********************************************************************
    [
    Category("ComboBox Properties"),
    Localizable (true),
    Description("Enable/Disable auto complete support for the AutoComplete combo box"),
    DefaultValue (true)
    ]
    public bool AutoComplete
    {
      get{return autoComplete;}
      set{autoComplete = value;}
    }

    [
    Category("ComboBox Properties"),
    Localizable (true),
    Description("Enable auto complete support for the TextBoxEx control"),
    DefaultValue (false)
    ]
    public override bool ShellAutoComplete
    {
      get{return base.ShellAutoComplete;}
      // Only false is passed on to the base class; assigning true is silently ignored.
      set
      {
        if(value == false)
        {
          base.ShellAutoComplete = value;  
        }
      }
    }
    
  }
}
