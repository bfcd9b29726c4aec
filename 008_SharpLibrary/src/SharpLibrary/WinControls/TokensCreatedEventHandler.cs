using System.Windows.Forms;

using SharpLibrary.Collections;

namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Delivers the tokens parsed from the mask of a MaskedTextBoxEx.
  /// </summary>
  public delegate void TokensCreatedEventHandler(MaskedTextBoxEx maskedTextBox, MaskTokenCollection tokens);

}
