using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace SharpLibrary.Designers
{
	/// <summary>
	/// Edits a [Flags] enum in the property grid: a drop-down list with a check box for each flag;
	/// the value is the flags left checked.
	/// </summary>
	internal class FlagsEditor : UITypeEditor
	{
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.DropDown;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			IWindowsFormsEditorService editorService = provider == null ? null : (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
			if (editorService == null || value == null || !value.GetType().IsEnum)
				return value;

			Type enumType = value.GetType();
			long current = Convert.ToInt64(value);
			CheckedListBox list = new CheckedListBox();
			list.CheckOnClick = true;
			list.BorderStyle = BorderStyle.None;
			foreach (object flag in Enum.GetValues(enumType))
			{
				long bits = Convert.ToInt64(flag);
				if (bits != 0)
					list.Items.Add(flag, (current & bits) == bits);
			}
			editorService.DropDownControl(list);

			long result = 0;
			foreach (object flag in list.CheckedItems)
				result |= Convert.ToInt64(flag);
			return Enum.ToObject(enumType, result);
		}
	}
}
