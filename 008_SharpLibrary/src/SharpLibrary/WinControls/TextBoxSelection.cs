using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The selection of a text box as a start and an end position (the end just past the last
	/// selected character), and the replacing of the selected text.
	/// </summary>
	public class TextBoxSelection
	{
		private TextBoxBase textBox;

		public TextBoxSelection(TextBoxBase textBox)
		{
			this.textBox = textBox;
		}

		public void Get(out int start, out int end)
		{
			start = textBox.SelectionStart;
			end = start + textBox.SelectionLength;
		}

		public void Set(int start, int end)
		{
			textBox.Select(start, end - start);
		}

		public void Replace(string text)
		{
			textBox.SelectedText = text;
		}

		public void SetAndReplace(int start, int end, string text)
		{
			Set(start, end);
			Replace(text);
		}
	}
}
