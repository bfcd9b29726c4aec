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
	/// Edits the drop-down a tool bar item holds: ComboBoxChoice drops down with a button for each
	/// kind, and picking another kind gives a new drop-down of that kind (none for None).
	/// </summary>
	internal class ToolBarItemComboBoxEditor : UITypeEditor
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

			ComboBoxBase current = value as ComboBoxBase;
			ComboBoxChoice choice = new ComboBoxChoice(this);
			choice.SetChoice(current);
			editorService.DropDownControl(choice);
			if (choice.Choice == choice.GetChoice(current))
				return value;

			switch (choice.Choice)
			{
				case Choice.Check: return ToolBarItemControlEditor.Create(provider, typeof(CheckComboBox));
				case Choice.Color: return ToolBarItemControlEditor.Create(provider, typeof(ColorComboBox));
				case Choice.Drive: return ToolBarItemControlEditor.Create(provider, typeof(DriveComboBox));
				case Choice.Font: return ToolBarItemControlEditor.Create(provider, typeof(FontComboBox));
				case Choice.Image: return ToolBarItemControlEditor.Create(provider, typeof(ImageComboBox));
				case Choice.Text: return ToolBarItemControlEditor.Create(provider, typeof(TextComboBox));
				default: return null;
			}
		}

		internal void CloseEditor()
		{
			if (editorService != null)
				editorService.CloseDropDown();
		}
	}

	/// <summary>
	/// Edits the control a tool bar item hosts: ControlsChoice drops down with a button for each
	/// kind, and picking another kind gives a new control of that kind (none for None).
	/// </summary>
	internal class ToolBarItemControlEditor : UITypeEditor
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

			Control current = value as Control;
			ControlsChoice choice = new ControlsChoice(this);
			choice.SetChoice(current);
			ControlChoice before = choice.Choice;
			editorService.DropDownControl(choice);
			if (choice.Choice == before)
				return value;

			switch (choice.Choice)
			{
				case ControlChoice.TextBoxEx: return Create(provider, typeof(TextBoxEx));
				case ControlChoice.CheckBoxEx: return Create(provider, typeof(CheckBoxEx));
				case ControlChoice.RadioButtonEx: return Create(provider, typeof(RadioButtonEx));
				case ControlChoice.NumericUpDownEx: return Create(provider, typeof(NumericUpDownEx));
				case ControlChoice.DomainUpDownEx: return Create(provider, typeof(DomainUpDownEx));
				case ControlChoice.HSkinnedSlider: return Create(provider, typeof(HSkinnedSlider));
				case ControlChoice.ProgressBarEx: return Create(provider, typeof(ProgressBarEx));
				default: return null;
			}
		}

		internal void CloseEditor()
		{
			if (editorService != null)
				editorService.CloseDropDown();
		}

		/// <summary>
		/// A new control of the type, made by the designer host so that it is sited on the form.
		/// </summary>
		internal static object Create(IServiceProvider provider, Type type)
		{
			IDesignerHost host = (IDesignerHost)provider.GetService(typeof(IDesignerHost));
			return host != null ? host.CreateComponent(type) : Activator.CreateInstance(type);
		}
	}
}
