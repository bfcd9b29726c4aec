/*
 * Modal property editor for a ColorComboBox item list made of color names. It fills a
 * ColorEditorDlg with every known color name and moves each name already in the list from the
 * available side to the chosen side. If the dialog closes with OK, the list is cleared and
 * refilled in the dialog's order; otherwise it is returned unchanged.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using SharpLibrary.WinControls;
using SharpLibrary.Collections;
using SharpLibrary.General;

namespace SharpLibrary.Designers
{
    internal class ColorComboBoxEditor : UITypeEditor
    {
        private IWindowsFormsEditorService formEditorService;

        public ColorComboBoxEditor()
        {
        }

        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            // Without an instance to edit, the base style is used, which offers no editor button.
            if (context != null && context.Instance != null)
            {
                return UITypeEditorEditStyle.Modal;
            }

            return base.GetEditStyle(context);
        }

        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            if (context != null && context.Instance != null && provider != null)
            {
                object context_instance = context.Instance;

                ComboBox.ObjectCollection vals = value as ComboBox.ObjectCollection;

                formEditorService = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));

                IDesignerHost host = (IDesignerHost)provider.GetService(typeof(IDesignerHost));

                // A value that is not a ComboBox.ObjectCollection, or a missing service, makes the
                // method return null.
                if (formEditorService != null && host != null && vals != null)
                {
                    ColorEditorDlg dialog = new ColorEditorDlg();
                    dialog.ToColorListBox.Items.Clear();
                    dialog.FromColorListBox.Items.AddRange(ColorUtil.KnownColorNames);    
                    foreach (string s in vals)
                    {
                        dialog.ToColorListBox.Items.Add(s);
                        // Each current entry is taken off the available side, so a known color
                        // cannot appear on both sides; the loops treat every item as a string.
                        dialog.FromColorListBox.Items.Remove(s);
                    }

                    if (formEditorService.ShowDialog(dialog) == DialogResult.OK)
                    {
                        // The same collection instance is refilled in place and returned, so the
                        // property keeps its object.
                        vals.Clear();
                        foreach (string s in dialog.ToColorListBox.Items)
                            vals.Add(s);
                    }

                    return vals;
                }
            }
            return null;
        }
    }
}
