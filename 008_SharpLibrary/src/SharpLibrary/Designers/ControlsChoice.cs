/*
 * Shows eight radio buttons for picking the control type a toolbar item hosts in a design-time
 * editor, and keeps the picked type in a ControlChoice field. SetChoice reads an existing
 * Control's runtime type, stores the matching ControlChoice and checks its button. GetChoice maps
 * a Control to a ControlChoice without changing state. Each button's CheckedChanged goes to one
 * handler, which stores the Choice for that button and calls CloseEditor on the owning
 * ToolBarItemControlEditor; the Choice property then returns the selection.
 */
namespace SharpLibrary.Designers
{
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Windows.Forms;

	using System.ComponentModel.Design;
	
	using SharpLibrary.WinControls;

	/// <summary>
	/// The internal class that holds the control elements that make up the UI editor for ToolBarItem.
	/// </summary>
	[ToolboxItem(false), DesignTimeVisible(false)]
	internal class ControlsChoice : System.Windows.Forms.Control
	{
		/// <summary>
		/// Current selection, written by SetChoice or by the radio handler.
		/// </summary>
		ControlChoice choice;
		ToolBarItemControlEditor uiEditor;

		SharpLibrary.WinControls.RadioButtonEx radioButtonEx1;
		SharpLibrary.WinControls.RadioButtonEx radioButtonEx2;
		SharpLibrary.WinControls.RadioButtonEx radioButtonEx3;
		SharpLibrary.WinControls.RadioButtonEx radioButtonEx4;
		SharpLibrary.WinControls.RadioButtonEx radioButtonEx5;
		SharpLibrary.WinControls.RadioButtonEx radioButtonEx6;
		SharpLibrary.WinControls.RadioButtonEx radioButtonEx7;
		SharpLibrary.WinControls.RadioButtonEx radioButtonEx8;
		private System.ComponentModel.Container components = null;

		internal ControlsChoice(ToolBarItemControlEditor uiEditor)
		{
			// Set before InitializeComponent wires the handlers, since every handler call uses
			// uiEditor.
			this.uiEditor = uiEditor;
			InitializeComponent();  // This call is required by the Windows Form Designer.
		}

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if ( components != null ) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Designer generated code
		/// <summary>
		/// Buttons are spaced 25 pixels from y = 8, so radioButtonEx8 at 8 + 7 × 25 = 183 ends at
		/// 199, inside the 216-pixel height. radioButtonEx1 is checked before its handler is
		/// attached, so that first check never reaches OnRadioButtonCheckedChanged.
		/// </summary>
		private void InitializeComponent() 
		{
			this.radioButtonEx1 = new SharpLibrary.WinControls.RadioButtonEx();
			this.radioButtonEx2 = new SharpLibrary.WinControls.RadioButtonEx();
			this.radioButtonEx3 = new SharpLibrary.WinControls.RadioButtonEx();
			this.radioButtonEx4 = new SharpLibrary.WinControls.RadioButtonEx();
			this.radioButtonEx5 = new SharpLibrary.WinControls.RadioButtonEx();
			this.radioButtonEx6 = new SharpLibrary.WinControls.RadioButtonEx();
			this.radioButtonEx7 = new SharpLibrary.WinControls.RadioButtonEx();
			this.radioButtonEx8 = new SharpLibrary.WinControls.RadioButtonEx();
			this.SuspendLayout();
			// 
			// radioButtonEx1
			// 
			this.radioButtonEx1.Checked = true;
			this.radioButtonEx1.Location = new System.Drawing.Point(8, 8);
			this.radioButtonEx1.Name = "radioButtonEx1";
			this.radioButtonEx1.Size = new System.Drawing.Size(100, 16);
			this.radioButtonEx1.TabIndex = 0;
			this.radioButtonEx1.TabStop = true;
			this.radioButtonEx1.Text = "None";
			this.radioButtonEx1.CheckedChanged += new System.EventHandler(OnRadioButtonCheckedChanged);
			// 
			// radioButtonEx2
			// 
			this.radioButtonEx2.Location = new System.Drawing.Point(8, 33);
			this.radioButtonEx2.Name = "radioButtonEx2";
			this.radioButtonEx2.Size = new System.Drawing.Size(120, 16);
			this.radioButtonEx2.TabIndex = 1;
			this.radioButtonEx2.Text = "CheckBoxEx";
			this.radioButtonEx2.CheckedChanged += new System.EventHandler(OnRadioButtonCheckedChanged);
			// 
			// radioButtonEx3
			// 
			this.radioButtonEx3.Location = new System.Drawing.Point(8, 58);
			this.radioButtonEx3.Name = "radioButtonEx3";
			this.radioButtonEx3.Size = new System.Drawing.Size(100, 16);
			this.radioButtonEx3.TabIndex = 2;
			this.radioButtonEx3.Text = "DomainUpDownEx";
			this.radioButtonEx3.CheckedChanged += new System.EventHandler(OnRadioButtonCheckedChanged);
			// 
			// radioButtonEx4
			// 
			this.radioButtonEx4.Location = new System.Drawing.Point(8, 83);
			this.radioButtonEx4.Name = "radioButtonEx4";
			this.radioButtonEx4.Size = new System.Drawing.Size(100, 16);
			this.radioButtonEx4.TabIndex = 3;
			this.radioButtonEx4.Text = "HSkinnedSlider";
			this.radioButtonEx4.CheckedChanged += new System.EventHandler(OnRadioButtonCheckedChanged);
			// 
			// radioButtonEx5
			// 
			this.radioButtonEx5.Location = new System.Drawing.Point(8, 108);
			this.radioButtonEx5.Name = "radioButtonEx5";
			this.radioButtonEx5.Size = new System.Drawing.Size(120, 16);
			this.radioButtonEx5.TabIndex = 4;
			this.radioButtonEx5.Text = "NumericUpDownEx";
			this.radioButtonEx5.CheckedChanged += new System.EventHandler(OnRadioButtonCheckedChanged);
			// 
			// radioButtonEx6
			// 
			this.radioButtonEx6.Location = new System.Drawing.Point(8, 133);
			this.radioButtonEx6.Name = "radioButtonEx6";
			this.radioButtonEx6.Size = new System.Drawing.Size(100, 16);
			this.radioButtonEx6.TabIndex = 5;
			this.radioButtonEx6.Text = "ProgressBarEx";
			this.radioButtonEx6.CheckedChanged += new System.EventHandler(OnRadioButtonCheckedChanged);
			// 
			// radioButtonEx7
			// 
			this.radioButtonEx7.Location = new System.Drawing.Point(8, 158);
			this.radioButtonEx7.Name = "radioButtonEx7";
			this.radioButtonEx7.Size = new System.Drawing.Size(100, 16);
			this.radioButtonEx7.TabIndex = 6;
			this.radioButtonEx7.Text = "RadioButtonEx";
			this.radioButtonEx7.CheckedChanged += new System.EventHandler(OnRadioButtonCheckedChanged);
			// 
			// radioButtonEx8
			// 
			this.radioButtonEx8.Location = new System.Drawing.Point(8, 183);
			this.radioButtonEx8.Name = "radioButtonEx8";
			this.radioButtonEx8.Size = new System.Drawing.Size(100, 16);
			this.radioButtonEx8.TabIndex = 7;
			this.radioButtonEx8.Text = "TextBoxEx";
			this.radioButtonEx8.CheckedChanged += new System.EventHandler(OnRadioButtonCheckedChanged);
			// 
			// ControlsChoice
			// 
			this.ClientSize = new System.Drawing.Size(136, 216);
			this.Controls.Add(this.radioButtonEx8);
			this.Controls.Add(this.radioButtonEx7);
			this.Controls.Add(this.radioButtonEx6);
			this.Controls.Add(this.radioButtonEx5);
			this.Controls.Add(this.radioButtonEx4);
			this.Controls.Add(this.radioButtonEx3);
			this.Controls.Add(this.radioButtonEx2);
			this.Controls.Add(this.radioButtonEx1);
			this.Name = "ControlsChoice";
			this.Size = new System.Drawing.Size(144, 216);
			this.ResumeLayout(false);

		}
		#endregion

		internal ControlChoice Choice{get{return this.choice;}}

		/// <summary>
		/// The first matching type test returns. A non-null control of none of the seven listed
		/// types leaves choice and the checked button unchanged.
		/// </summary>
		internal void SetChoice(Control c)
		{
			if(c == null)
			{
				this.choice = ControlChoice.None;
				this.radioButtonEx1.Checked = true;
				return;
			}

			if(c is CheckBoxEx)
			{
				this.choice = ControlChoice.CheckBoxEx;
				this.radioButtonEx2.Checked = true;
				return;
			}

			if(c is DomainUpDownEx)
			{
				this.choice = ControlChoice.DomainUpDownEx;
				this.radioButtonEx3.Checked = true;
				return;
			}

			if(c is HSkinnedSlider)
			{
				this.choice = ControlChoice.HSkinnedSlider;
				this.radioButtonEx4.Checked = true;
				return;
			}

			if(c is NumericUpDownEx)
			{
				this.choice = ControlChoice.NumericUpDownEx;
				this.radioButtonEx5.Checked = true;
				return;
			}

			if(c is ProgressBarEx)
			{
				this.choice = ControlChoice.ProgressBarEx;
				this.radioButtonEx6.Checked = true;
				return;
			}

			if(c is RadioButtonEx)
			{
				this.choice = ControlChoice.RadioButtonEx;
				this.radioButtonEx7.Checked = true;
				return;
			}

			if(c is TextBoxEx)
			{
				this.choice = ControlChoice.TextBoxEx;
				this.radioButtonEx8.Checked = true;
				return;
			}
		}

		/// <summary>
		/// DomainUpDownEx is tested before CheckBoxEx here, the reverse of SetChoice; since the
		/// first match wins, the results differ only for an object passing both tests. Null or any
		/// unlisted type gives ControlChoice.None.
		/// </summary>
		internal ControlChoice GetChoice(Control c)
		{
			ControlChoice cho = ControlChoice.None;

			if(c == null)
				cho = ControlChoice.None;
			else if(c is DomainUpDownEx)
				cho = ControlChoice.DomainUpDownEx;
			else if(c is CheckBoxEx)
				cho = ControlChoice.CheckBoxEx;
			else if(c is HSkinnedSlider)
				cho = ControlChoice.HSkinnedSlider;
			else if(c is NumericUpDownEx)
				cho = ControlChoice.NumericUpDownEx;
			else if(c is ProgressBarEx)
				cho = ControlChoice.ProgressBarEx;
			else if(c is RadioButtonEx)
				cho = ControlChoice.RadioButtonEx;
			else if(c is TextBoxEx)
				cho = ControlChoice.TextBoxEx;

			return cho;
		}

		/// <summary>
		/// Maps the sender to its ControlChoice and then always closes the editor, so a single
		/// check change ends the edit.
		/// </summary>
		void OnRadioButtonCheckedChanged(object sender, EventArgs e)
		{
			if(sender == radioButtonEx1)
				this.choice = ControlChoice.None;
			else if(sender == radioButtonEx2)
				this.choice = ControlChoice.CheckBoxEx;
			else if(sender == radioButtonEx3)
				this.choice = ControlChoice.DomainUpDownEx;
			else if(sender == radioButtonEx4)
				this.choice = ControlChoice.HSkinnedSlider;
			else if(sender == radioButtonEx5)
				this.choice = ControlChoice.NumericUpDownEx;
			else if(sender == radioButtonEx6)
				this.choice = ControlChoice.ProgressBarEx;
			else if(sender == radioButtonEx7)
				this.choice = ControlChoice.RadioButtonEx;
			else if(sender == radioButtonEx8)
				this.choice = ControlChoice.TextBoxEx;
			
			uiEditor.CloseEditor();
		}
	}	
}
