/*
 * Gives popup menu item collections a designer collection editor whose form caption names the item
 * being edited. EditValue records that item before the base class builds the form, because
 * CreateCollectionForm reads it for the caption.
 */
using System;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel.Design;
using System.ComponentModel;

using SharpLibrary.Menus;
using SharpLibrary.WinControls;

namespace SharpLibrary.Designers
{
    class PopupMenuItemCollectionEditor : System.ComponentModel.Design.CollectionEditor
    {
        /// <summary>
        /// EditValue sets this and CreateCollectionForm reads it. It is null when the edited
        /// instance is not a PopupMenuItem, and then the caption keeps the base text.
        /// </summary>
        private PopupMenuItem currentPopupMenuItem;
        private CollectionEditor.CollectionForm collectionForm;

        public PopupMenuItemCollectionEditor(Type type)
            : base(type)
        {

        }

        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            currentPopupMenuItem = context.Instance as PopupMenuItem;

            // If this editor's form is still open, a nested edit gets a new editor instance, so it
            // has its own form and fields.
            if (collectionForm != null && collectionForm.Visible)
            {
                PopupMenuItemCollectionEditor newEditor = new PopupMenuItemCollectionEditor(this.CollectionType);
                return newEditor.EditValue(context, provider, value);
            }
            return base.EditValue(context, provider, value);
        }

        protected override CollectionEditor.CollectionForm CreateCollectionForm()
        {
            collectionForm = base.CreateCollectionForm();

            if (currentPopupMenuItem != null)
            {
                collectionForm.Text = "PopupMenu Item Collection Editor,  Editing: " + currentPopupMenuItem.Text;
            }
            return collectionForm;
        }
    }
}
