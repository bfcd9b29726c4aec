/*
 * Opens the standard collection editor on an OfficeListBox's item collection. Before editing
 * starts, it sets the collection's Owner to the list box being edited, and it returns that same
 * collection instance.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel.Design;
using System.ComponentModel;
using SharpLibrary.WinControls;
using SharpLibrary.Collections;

namespace SharpLibrary.Designers
{

    class OfficeListBoxItemCollectionEditor : CollectionEditor
    {
        public OfficeListBoxItemCollectionEditor(Type type)
            : base(type)
        { }

        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            var eb = value as OfficeListBoxItemCollection;
            // The owner comes from context.Instance, so items added in the editor are tied to the
            // list box whose property is being edited.
            eb.Owner = context.Instance as OfficeListBox;

            base.EditValue(context, provider, eb);
            return eb;
        }
    }
}
