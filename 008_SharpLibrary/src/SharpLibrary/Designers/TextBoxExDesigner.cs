/*
 * Supplies design-time behaviour for TextBoxEx controls. Initialize caches the component-change
 * and selection services and a typed reference to the control, but only when the designed control
 * is a TextBoxEx. Date and time text boxes get their Text cleared when defaults are applied.
 * SelectionRules limits resizing to left and right unless the box is multiline.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms.Design;

namespace SharpLibrary.Designers
{
    internal class TextBoxExDesigner : ControlDesigner
    {
        private ISelectionService selectionService;
        private WinControls.TextBoxEx textBox;
        private IComponentChangeService componentChangeService; //to notify when component changes

        #region ControlDesigner Overrides

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);

            // If the control is not a TextBoxEx, the services and textBox are left null.
            if (this.Control is WinControls.TextBoxEx)
            {
                this.componentChangeService = (IComponentChangeService)this.GetService(typeof(IComponentChangeService));
                this.selectionService = (ISelectionService)this.GetService(typeof(ISelectionService));
                this.textBox = this.Control as WinControls.TextBoxEx;
            }
        }

        protected override void WndProc(ref System.Windows.Forms.Message m)
        {
            // Whether or not the parent is a ToolBarEx, the message is handed to the base
            // designer.
            bool isInToolBar = this.textBox.Parent is CommandBars.ToolBarEx;

            if (isInToolBar)
            {
                base.WndProc(ref m);
            }
            else
            {
                base.WndProc(ref m);
            }
        }

        [Obsolete]
        public override void OnSetComponentDefaults()
        {
            // Only the DateTextBox and TimeTextBox variants have their Text emptied; every other
            // TextBoxEx keeps its Text as it is.
            if (this.textBox is WinControls.DateTextBox || this.textBox is WinControls.TimeTextBox)
            {
                this.textBox.Text = string.Empty;
            }
        }


        public override SelectionRules SelectionRules
        {
            get
            {
                if (this.Control != null)
                {
                    WinControls.TextBoxEx txt = this.Control as WinControls.TextBoxEx;
                    // A single-line box gets only left and right sizing handles, while a multiline
                    // box also gets top and bottom ones.
                    if (!txt.Multiline)
                    {
                        return SelectionRules.Moveable | SelectionRules.Visible | SelectionRules.LeftSizeable | SelectionRules.RightSizeable;
                    }
                    else
                    {
                        return SelectionRules.Moveable | SelectionRules.Visible | SelectionRules.TopSizeable | SelectionRules.BottomSizeable | SelectionRules.LeftSizeable | SelectionRules.RightSizeable;
                    }

                }
                // With no control present, the single-line rules are returned.
                return SelectionRules.Moveable | SelectionRules.Visible | SelectionRules.LeftSizeable | SelectionRules.RightSizeable;
            }
        }

        #endregion

    }
}
