/*
 * Records a text box's selection start and end and writes them back when Restore or Dispose runs,
 * so a using block puts the selection back on exit. The saved offsets can be shifted or replaced
 * before that. Restore clears the text box reference once it has run, so later calls to Restore or
 * Dispose do nothing. Disable clears the reference without writing anything back.
 */
using System;
using System.Windows.Forms;

namespace SharpLibrary.WinControls {
	internal class SavedTextBoxSelection : IDisposable {
		private TextBox textBox = null;
		private TextBoxSelection textBoxSelection = null;
		private int start;
		private int end;

		public SavedTextBoxSelection(TextBox textBox) 
		{
			this.textBox = textBox;
			this.textBoxSelection = new TextBoxSelection(textBox);
			this.textBoxSelection.Get(out start, out end);
		}
		public SavedTextBoxSelection(TextBox textBox, int start, int end) 
		{
			this.textBox = textBox;
			this.textBoxSelection = new TextBoxSelection(textBox);
			this.start = start;
			this.end = end;
		}

		public void Dispose() 
		{
			this.Restore();
		}
		public void Restore()
		{
			if(this.textBox == null) return;
			this.textBoxSelection.Set(start, end);
			this.textBox = null;
		}
		public void MoveTo(int start, int end) 
		{
			this.start = start;
			this.end   = end;
		}
		public void MoveBy(int start, int end) 
		{
			this.start += start;
			this.end   += end;
		} 
		public void MoveBy(int pos) 
		{
			this.start += pos;
			this.end   += pos;
		}
		public void Update() 
		{
			if(this.textBox != null) 
		   {
				// Update re-reads the selection only while restoring is still pending.
				this.textBoxSelection.Get(out start, out end);
			}
		}
		public void Disable() 
		{
			this.textBox = null;
		}
		public static SavedTextBoxSelection operator +(SavedTextBoxSelection stbs, int pos) 
		{
			// The copy is a separate object that restores on its own. If this one was already
			// restored or disabled, its null text box means the copy never restores.
			return new SavedTextBoxSelection(stbs.textBox, stbs.start + pos, stbs.end + pos);
		}
		public TextBox TextBox 
		{
			get { return textBox; }
		}
		public int Start 
		{
			get { return this.start; }
			set { this.start = value; }
		}
		public int End 
		{
			get { return this.end; }
			set { this.end = value; }
		}
	}
}
