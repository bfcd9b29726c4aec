/*
 * Modal editor for the color-name items of a ColorListBox, working on a ListBox.ObjectCollection.
 * The dialog starts with the list's current names on the chosen side and the other known color
 * names on the available side. OK replaces the list contents with the chosen side in order, while
 * any other result leaves them as they were.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using SharpLibrary.WinControls;
using SharpLibrary.General;

namespace SharpLibrary.Designers
{
    internal class ColorListBoxEditor : UITypeEditor
    {
        private IWindowsFormsEditorService formEditorService;

        public ColorListBoxEditor()
        {
        }

        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            if (context != null && context.Instance != null)
            {
                // Any context with an instance shows the ellipsis button that opens the dialog.
                return UITypeEditorEditStyle.Modal;
            }

            return base.GetEditStyle(context);
        }

        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            if (context != null && context.Instance != null && provider != null)
            {
                object context_instance = context.Instance;

                ListBox.ObjectCollection vals = value as ListBox.ObjectCollection;

                formEditorService = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));

                IDesignerHost host = (IDesignerHost)provider.GetService(typeof(IDesignerHost));

                // If the editor service, the designer host or a list-box collection is missing,
                // nothing is edited and null is returned.
                if (formEditorService != null && host != null && vals != null)
                {
                    ColorEditorDlg dialog = new ColorEditorDlg();
                    // The chosen side is cleared before filling, while the available side is
                    // filled straight from KnownColorNames.
                    dialog.ToColorListBox.Items.Clear();
                    dialog.FromColorListBox.Items.AddRange(ColorUtil.KnownColorNames);
                    foreach (string s in vals)
                    {
                        dialog.ToColorListBox.Items.Add(s);
                        // Removing a name that is not on the available side, such as a custom
                        // entry, does nothing, and the entry still appears on the chosen side.
                        dialog.FromColorListBox.Items.Remove(s);
                    }

                    if (formEditorService.ShowDialog(dialog) == DialogResult.OK)
                    {
                        vals.Clear();
                        foreach (string s in dialog.ToColorListBox.Items)
                            vals.Add(s);
                    }
                    // The collection passed in is changed in place and returned, so the property
                    // gets back the same instance.
                    return vals;
                }
            }
            return null;
        }
    }
}
