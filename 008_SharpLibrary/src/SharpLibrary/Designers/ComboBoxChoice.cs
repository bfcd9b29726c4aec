/*
 * Shows seven radio buttons for picking a combo box kind in a design-time editor, and keeps the
 * picked kind in a Choice field. SetChoice reads an existing ComboBoxBase's runtime type, stores
 * the matching Choice and checks its button. GetChoice maps a ComboBoxBase to a Choice the same
 * way without touching any state. When a button's CheckedChanged reaches the shared handler, it
 * stores that button's Choice and asks the owning ToolBarItemComboBoxEditor to close, after which
 * the Choice property returns the selection.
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
	internal class ComboBoxChoice : System.Windows.Forms.Control
	{
		/// <summary>
		/// Current selection, written by SetChoice or by the radio handler.
		/// </summary>
		Choice choice;
		ToolBarItemComboBoxEditor uiEditor;

		/// <summary>
		/// Buttons sit 25 pixels apart from y = 8, so radioButtonEx7 at 158 ends at 174, inside the
		/// 176-pixel control height.
		/// </summary>
		SharpLibrary.WinControls.RadioButtonEx radioButtonEx1;
		SharpLibrary.WinControls.RadioButtonEx radioButtonEx2;
		SharpLibrary.WinControls.RadioButtonEx radioButtonEx3;
		SharpLibrary.WinControls.RadioButtonEx radioButtonEx4;
		SharpLibrary.WinControls.RadioButtonEx radioButtonEx5;
		SharpLibrary.WinControls.RadioButtonEx radioButtonEx6;
		SharpLibrary.WinControls.RadioButtonEx radioButtonEx7;
		private System.ComponentModel.Container components = null;


		internal ComboBoxChoice(ToolBarItemComboBoxEditor uiEditor)
		{
			// Must be set before any CheckedChanged can reach the handler, which calls
			// uiEditor.CloseEditor.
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

		// <summary>
		// Designer generated code
		// </summary>
		#region Designer generated code
		private void InitializeComponent() 
		{
			this.radioButtonEx1 = new SharpLibrary.WinControls.RadioButtonEx();
			this.radioButtonEx2 = new SharpLibrary.WinControls.RadioButtonEx();
			this.radioButtonEx3 = new SharpLibrary.WinControls.RadioButtonEx();
			this.radioButtonEx4 = new SharpLibrary.WinControls.RadioButtonEx();
			this.radioButtonEx5 = new SharpLibrary.WinControls.RadioButtonEx();
			this.radioButtonEx6 = new SharpLibrary.WinControls.RadioButtonEx();
			this.radioButtonEx7 = new SharpLibrary.WinControls.RadioButtonEx();
			this.SuspendLayout();
			// 
			// radioButtonEx1
			// 
			this.radioButtonEx1.Checked = true;
			this.radioButtonEx1.Location = new System.Drawing.Point(8, 8);
			this.radioButtonEx1.Name = "radioButtonEx1";
			this.radioButtonEx1.Size = new System.Drawing.Size(64, 16);
			this.radioButtonEx1.TabIndex = 0;
			this.radioButtonEx1.TabStop = true;
			this.radioButtonEx1.Text = "None";
			this.radioButtonEx1.CheckedChanged += new System.EventHandler(OnRadioButtonCheckedChanged);
			// 
			// radioButtonEx2
			// 
			this.radioButtonEx2.Location = new System.Drawing.Point(8, 33);
			this.radioButtonEx2.Name = "radioButtonEx2";
			this.radioButtonEx2.Size = new System.Drawing.Size(64, 16);
			this.radioButtonEx2.TabIndex = 1;
			this.radioButtonEx2.Text = "Check";
			this.radioButtonEx2.CheckedChanged += new System.EventHandler(OnRadioButtonCheckedChanged);
			// 
			// radioButtonEx3
			// 
			this.radioButtonEx3.Location = new System.Drawing.Point(8, 58);
			this.radioButtonEx3.Name = "radioButtonEx3";
			this.radioButtonEx3.Size = new System.Drawing.Size(64, 16);
			this.radioButtonEx3.TabIndex = 2;
			this.radioButtonEx3.Text = "Color";
			this.radioButtonEx3.CheckedChanged += new System.EventHandler(OnRadioButtonCheckedChanged);
			// 
			// radioButtonEx4
			// 
			this.radioButtonEx4.Location = new System.Drawing.Point(8, 83);
			this.radioButtonEx4.Name = "radioButtonEx4";
			this.radioButtonEx4.Size = new System.Drawing.Size(64, 16);
			this.radioButtonEx4.TabIndex = 3;
			this.radioButtonEx4.Text = "Drive";
			this.radioButtonEx4.CheckedChanged += new System.EventHandler(OnRadioButtonCheckedChanged);
			// 
			// radioButtonEx5
			// 
			this.radioButtonEx5.Location = new System.Drawing.Point(8, 108);
			this.radioButtonEx5.Name = "radioButtonEx5";
			this.radioButtonEx5.Size = new System.Drawing.Size(64, 16);
			this.radioButtonEx5.TabIndex = 4;
			this.radioButtonEx5.Text = "Font";
			this.radioButtonEx5.CheckedChanged += new System.EventHandler(OnRadioButtonCheckedChanged);
			// 
			// radioButtonEx6
			// 
			this.radioButtonEx6.Location = new System.Drawing.Point(8, 133);
			this.radioButtonEx6.Name = "radioButtonEx6";
			this.radioButtonEx6.Size = new System.Drawing.Size(64, 16);
			this.radioButtonEx6.TabIndex = 5;
			this.radioButtonEx6.Text = "Image";
			this.radioButtonEx6.CheckedChanged += new System.EventHandler(OnRadioButtonCheckedChanged);
			// 
			// radioButtonEx7
			// 
			this.radioButtonEx7.Location = new System.Drawing.Point(8, 158);
			this.radioButtonEx7.Name = "radioButtonEx7";
			this.radioButtonEx7.Size = new System.Drawing.Size(64, 16);
			this.radioButtonEx7.TabIndex = 6;
			this.radioButtonEx7.Text = "Text";
			this.radioButtonEx7.CheckedChanged += new System.EventHandler(OnRadioButtonCheckedChanged);
			// 
			// ComboBoxChoice
			// 
			this.ClientSize = new System.Drawing.Size(115, 126);
			this.Controls.Add(this.radioButtonEx7);
			this.Controls.Add(this.radioButtonEx6);
			this.Controls.Add(this.radioButtonEx5);
			this.Controls.Add(this.radioButtonEx4);
			this.Controls.Add(this.radioButtonEx3);
			this.Controls.Add(this.radioButtonEx2);
			this.Controls.Add(this.radioButtonEx1);
			this.Name = "ComboBoxChoice";
			this.Size = new System.Drawing.Size(80, 176);
			this.ResumeLayout(false);

		}
		#endregion

		internal Choice Choice{get{return this.choice;}}

		/// <summary>
		/// Tests run in order and the first match returns. A non-null cb of none of the six listed
		/// types leaves both choice and the checked button as they were.
		/// </summary>
		internal void SetChoice(SharpLibrary.WinControls.ComboBoxBase cb)
		{
			if(cb == null)
			{
				this.choice = Choice.None;
				this.radioButtonEx1.Checked = true;
				return;
			}

			if(cb is CheckComboBox)
			{
				this.choice = Choice.Check;
				this.radioButtonEx2.Checked = true;
				return;
			}

			if(cb is ColorComboBox)
			{
				this.choice = Choice.Color;
				this.radioButtonEx3.Checked = true;
				return;
			}

			if(cb is DriveComboBox)
			{
				this.choice = Choice.Drive;
				this.radioButtonEx4.Checked = true;
				return;
			}

			if(cb is FontComboBox)
			{
				this.choice = Choice.Font;
				this.radioButtonEx5.Checked = true;
				return;
			}

			if(cb is ImageComboBox)
			{
				this.choice = Choice.Image;
				this.radioButtonEx6.Checked = true;
				return;
			}

			if(cb is TextComboBox)
			{
				this.choice = Choice.Text;
				this.radioButtonEx7.Checked = true;
				return;
			}
		}

		/// <summary>
		/// Same mapping as SetChoice but with no state change; null and any unlisted type both give
		/// Choice.None.
		/// </summary>
		internal Choice GetChoice(SharpLibrary.WinControls.ComboBoxBase cb)
		{
			Choice cho = Choice.None;

			if(cb == null)
				cho = Choice.None;
			else if(cb is CheckComboBox)
				cho = Choice.Check;
			else if(cb is ColorComboBox)
				cho = Choice.Color;
			else if(cb is DriveComboBox)
				cho = Choice.Drive;
			else if(cb is FontComboBox)
				cho = Choice.Font;
			else if(cb is ImageComboBox)
				cho = Choice.Image;
			else if(cb is TextComboBox)
				cho = Choice.Text;

			return cho;
		}

		/// <summary>
		/// All seven buttons share this handler. Each call maps the sender to its Choice and closes
		/// the editor, so any check change ends the edit.
		/// </summary>
		void OnRadioButtonCheckedChanged(object sender, EventArgs e)
		{
			if(sender == radioButtonEx1)
				this.choice = Choice.None;
			else if(sender == radioButtonEx2)
				this.choice = Choice.Check;
			else if(sender == radioButtonEx3)
				this.choice = Choice.Color;
			else if(sender == radioButtonEx4)
				this.choice = Choice.Drive;
			else if(sender == radioButtonEx5)
				this.choice = Choice.Font;
			else if(sender == radioButtonEx6)
				this.choice = Choice.Image;
			else if(sender == radioButtonEx7)
				this.choice = Choice.Text;
			
			uiEditor.CloseEditor();
		}
	}
}
