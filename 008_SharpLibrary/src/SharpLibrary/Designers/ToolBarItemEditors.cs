using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using SharpLibrary.WinControls;

namespace SharpLibrary.Designers
{
	/// <summary>
	/// The drop-down editors of a tool bar item: the choice control drops down under the property
	/// and closes itself once a kind is picked.
	/// </summary>
	internal abstract class ToolBarItemEditor : UITypeEditor
	{
		private IWindowsFormsEditorService editorService;

		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.DropDown;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			editorService = provider == null ? null : (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
			if (editorService == null)
				return value;
			Type type;
			if (!Choose(value, out type))
				return value;
			if (type == null)
				return null;
			// the new control is made by the designer host, so that it is sited on the form
			IDesignerHost host = (IDesignerHost)provider.GetService(typeof(IDesignerHost));
			return host != null ? host.CreateComponent(type) : Activator.CreateInstance(type);
		}

		/// <summary>
		/// Drops the choice control down; false when the kind did not change, else the type of
		/// the kind picked (null for None).
		/// </summary>
		protected abstract bool Choose(object value, out Type type);

		protected void DropDown(Control choice)
		{
			editorService.DropDownControl(choice);
		}

		internal void CloseEditor()
		{
			if (editorService != null)
				editorService.CloseDropDown();
		}
	}

	/// <summary>
	/// Edits the drop-down a tool bar item holds: ComboBoxChoice drops down with a button for each
	/// kind, and picking another kind gives a new drop-down of that kind (none for None).
	/// </summary>
	internal class ToolBarItemComboBoxEditor : ToolBarItemEditor
	{
		protected override bool Choose(object value, out Type type)
		{
			ComboBoxBase current = value as ComboBoxBase;
			ComboBoxChoice choice = new ComboBoxChoice(this);
			choice.SetChoice(current);
			DropDown(choice);
			switch (choice.Choice)
			{
				case Choice.Check: type = typeof(CheckComboBox); break;
				case Choice.Color: type = typeof(ColorComboBox); break;
				case Choice.Drive: type = typeof(DriveComboBox); break;
				case Choice.Font: type = typeof(FontComboBox); break;
				case Choice.Image: type = typeof(ImageComboBox); break;
				case Choice.Text: type = typeof(TextComboBox); break;
				default: type = null; break;
			}
			return choice.Choice != choice.GetChoice(current);
		}
	}

	/// <summary>
	/// Edits the control a tool bar item hosts: ControlsChoice drops down with a button for each
	/// kind, and picking another kind gives a new control of that kind (none for None).
	/// </summary>
	internal class ToolBarItemControlEditor : ToolBarItemEditor
	{
		protected override bool Choose(object value, out Type type)
		{
			ControlsChoice choice = new ControlsChoice(this);
			choice.SetChoice(value as Control);
			ControlChoice before = choice.Choice;
			DropDown(choice);
			switch (choice.Choice)
			{
				case ControlChoice.TextBoxEx: type = typeof(TextBoxEx); break;
				case ControlChoice.CheckBoxEx: type = typeof(CheckBoxEx); break;
				case ControlChoice.RadioButtonEx: type = typeof(RadioButtonEx); break;
				case ControlChoice.NumericUpDownEx: type = typeof(NumericUpDownEx); break;
				case ControlChoice.DomainUpDownEx: type = typeof(DomainUpDownEx); break;
				case ControlChoice.HSkinnedSlider: type = typeof(HSkinnedSlider); break;
				case ControlChoice.ProgressBarEx: type = typeof(ProgressBarEx); break;
				default: type = null; break;
			}
			return choice.Choice != before;
		}
	}
}
