/*
 * Base control that adds an extended border style and a change notification. Setting BorderStyleEx
 * applies the style to the native window, raises ControlExPropertyChange and repaints. Handlers
 * live in one delegate field that is updated without locks. It also offers a redraw suspend/resume
 * pair for batched updates, a check that walks the parent chain for enabled and visible state, and
 * a border thickness derived from the style.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using SharpLibrary.Win32;
using System.Threading;
using System.Drawing.Design;

namespace SharpLibrary.WinControls
{
    [ToolboxItem(false)]
    public class ControlEx : Control
    {
        #region Private Fields
        /// <summary>
        /// Backing delegate for ControlExPropertyChange. It is null while no handler is attached,
        /// which OnPropertyChanged checks before invoking it.
        /// </summary>
        private ControlExPropertyChangedHandler cs = null;
        private BorderStyleEx borderStyleEx = BorderStyleEx.None;
        #endregion

        [Description("Raised when a ControlExProperty changes")]
        [Category("ControlEx Events")]
        public event ControlExPropertyChangedHandler ControlExPropertyChange
        {
            add
            {
                ControlExPropertyChangedHandler oldHandler;
                ControlExPropertyChangedHandler currentHandler;
                // Lock-free subscribe: build the combined delegate from a snapshot and publish it
                // only if the field still holds that snapshot. If another thread changed it
                // meanwhile, CompareExchange returns the newer value and the loop retries with it.
                do
                {
                    oldHandler = cs;
                    ControlExPropertyChangedHandler newHandler = (ControlExPropertyChangedHandler)System.Delegate.Combine(oldHandler, value);
                    currentHandler = Interlocked.CompareExchange<ControlExPropertyChangedHandler>(ref cs, newHandler, oldHandler);
                }
                while ((currentHandler != oldHandler));

            }

            remove
            {
                ControlExPropertyChangedHandler oldHandler;
                ControlExPropertyChangedHandler currentHandler;
                // Same retry pattern as add. Removing a handler that is not attached leaves the
                // delegate unchanged, and removing the last one sets the field back to null.
                do
                {
                    oldHandler = cs;
                    ControlExPropertyChangedHandler newHandler = (ControlExPropertyChangedHandler)System.Delegate.Remove(oldHandler, value);
                    currentHandler = Interlocked.CompareExchange<ControlExPropertyChangedHandler>(ref cs, newHandler, oldHandler);
                }
                while ((currentHandler != oldHandler));
            }

        }

        #region Constructors
        public ControlEx()
        {
        }
        #endregion

        #region Overrides

        protected override void OnPaint(PaintEventArgs pe)
        {
            base.OnPaint(pe);
        }
        #endregion

        #region Protected and Internal Methods

        /// <summary>
        /// Invalidate runs even with no subscribers, so every property change triggers a repaint.
        /// </summary>
        protected virtual void OnPropertyChanged(ControlExProperty property)
        {
            if (cs != null)
            {
                cs(this, property);
            }
            this.Invalidate();
        }

        protected virtual void SetBorderStyle(BorderStyleEx borderStyle)
        {
            WindowsAPI.SetBorderExStyle(this.Handle, borderStyle);
        }
        #endregion

        #region Public Properties
        [Category("ControlEx Properties")]
        [DefaultValue(typeof(BorderStyleEx), "None")]
        [Localizable(true)]
        public virtual BorderStyleEx BorderStyleEx 
        {
            get { return borderStyleEx;}
            set 
            { 
                // Assigning the current value does nothing: no native call, no event and no
                // repaint. Reading Handle in SetBorderStyle creates the window handle if it does
                // not exist yet.
                if (this.borderStyleEx != value)
                {
                    borderStyleEx = value;
                    SetBorderStyle(value);
                    OnPropertyChanged(ControlExProperty.BorderStyleEx);
                }
            }
        }

        /// <summary>
        /// Comes from GetBorderWidth. BorderHeight returns the same value, so vertical and
        /// horizontal border thickness are treated as equal.
        /// </summary>
        internal int BorderWidth
        {
            get
            {
                return GetBorderWidth();
            }
        }

        internal int BorderHeight
        {
            get
            {
                return GetBorderWidth();
            }
        }
        #endregion

        #region Public Methods
        #region Drawing 
        public void BeginUpdate()
        {
            // WM_SETREDRAW with 0 stops the window from repainting. Each call must be paired with
            // EndUpdate, or the control stays frozen.
            WindowsAPI.SendMessage(this.Handle, Msg.WM_SETREDRAW, 0, 0);
        }

        public void EndUpdate()
        {
            // Turning redraw back on does not repaint what changed in the meantime. So the whole
            // client rectangle is invalidated, erased at once and redrawn, child windows included.
            WindowsAPI.SendMessage(this.Handle, Msg.WM_SETREDRAW, 1, 0);
            // perform needed redraws based on updates to this hwnd...
            SharpLibrary.Win32.RECT rect = new Win32.RECT();
            WindowsAPI.GetClientRect(this.Handle, ref rect);
            WindowsAPI.RedrawWindow(this.Handle, ref rect, IntPtr.Zero, RedrawWindowFlags.EraseNow | RedrawWindowFlags.AllChildren | RedrawWindowFlags.Invalidate);
        }
        #endregion
        /// <summary>
        /// Returns true if the mnemonic will be processed. Will be false if the control or one of its parents is disabled or invisible.
        /// </summary>
        public bool CanProcessMnemonic()
        {
            // Example: an enabled, visible control inside a hidden panel returns false once the
            // loop reaches the panel.
            for (Control cur = (Control)this; cur != null; cur = cur.Parent)
            {
                if ((!cur.Enabled || !cur.Visible))
                    return false;
            }
            return true;
        }
        #endregion

        #region Private Methods
        private int GetBorderWidth()
        {
            // FixedSingle and StaticEdge give 1, Fixed3D gives 2, ModalFrame and ThickFrame give
            // 3, and RaisedFrame gives 5. Any style not listed, such as None, falls through to 0.
            if (this.borderStyleEx == BorderStyleEx.FixedSingle)
                return 1;
            else if (this.borderStyleEx == BorderStyleEx.Fixed3D)
                return 2;
            else if (this.borderStyleEx == BorderStyleEx.StaticEdge)
                return 1;
            else if (this.borderStyleEx == BorderStyleEx.ModalFrame)
                return 3;
            else if (this.borderStyleEx == BorderStyleEx.ThickFrame)
                return 3;
            else if (this.borderStyleEx == BorderStyleEx.RaisedFrame)
                return 5;
            return 0;
        }
        #endregion
    }
}
