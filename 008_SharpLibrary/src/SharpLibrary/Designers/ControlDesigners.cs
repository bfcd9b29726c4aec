using System.Windows.Forms.Design;

namespace SharpLibrary.Designers
{
	/// <summary>
	/// Designer for the single-line text boxes (numeric, time, masked): their height follows their
	/// font, so they are sized only from the left and right.
	/// </summary>
	internal class TextBoxNumericBaseDesigner : ControlDesigner
	{
		public override SelectionRules SelectionRules
		{
			get { return SelectionRules.Moveable | SelectionRules.Visible | SelectionRules.LeftSizeable | SelectionRules.RightSizeable; }
		}
	}

	internal class MaskedTextBoxExDesigner : TextBoxNumericBaseDesigner
	{
	}

	/// <summary>
	/// Designer for the image and font combo boxes: as for the other combo boxes of the library,
	/// their height follows their font.
	/// </summary>
	internal class ImageComboBoxDesigner : ControlDesigner
	{
		public override SelectionRules SelectionRules
		{
			get { return SelectionRules.Moveable | SelectionRules.Visible | SelectionRules.LeftSizeable | SelectionRules.RightSizeable; }
		}
	}

	internal class FontComboBoxDesigner : ImageComboBoxDesigner
	{
	}

	/// <summary>
	/// Designers for the owner-drawn list boxes and the two-state button: moved and sized freely.
	/// </summary>
	internal class ListBoxExDesigner : ControlDesigner
	{
	}

	internal class TwoStateButtonDesigner : ControlDesigner
	{
	}
}
