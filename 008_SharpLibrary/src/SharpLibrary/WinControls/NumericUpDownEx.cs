using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel.Design;
using SharpLibrary.Native;
using SharpLibrary.General;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
    #region NumericUpDownEx Supporting Declarations - properties and delegate

    /// <summary>
    /// Defines the NumericUpDownEx control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum NumericUpDownExProperty
    {
        /// <summary>
        /// DrawFlat property that raises property changed event
        /// </summary>
        DrawFlat,

        /// <summary>
        /// BorderColor property that raises property changed event
        /// </summary>
        BorderColor,

        /// <summary>
        /// ArrowColor property that raises property changed event
        /// </summary>
        ArrowColor,

        /// <summary>
        /// ArrowsNormalBackColor property that raises property changed event
        /// </summary>
        ArrowsNormalBackColor,

        /// <summary>
        /// ArrowsHotBackColor property that raise property changed event
        /// </summary>
        ArrowsHotBackColor,

        /// <summary>
        /// ArrowsPressedBackColor property that raises property changed event
        /// </summary>
        ArrowsPressedBackColor,

        /// <summary>
        /// DisableHotTracking property that raises property changed event
        /// </summary>
        DisableHotTracking,

        /// <summary>
        /// CustomBorderColor property that raises property changed event
        /// </summary>
        CustomBorderColor,

        /// <summary>
        /// VisualStyle property that raises property changed event
        /// </summary>
        VisualStyle,

        /// <summary>
        /// DrawRoundedCorners property that raises property changed event
        /// </summary>
        DrawRoundedCorners,

        /// <summary>
        /// This member has no summary and takes the next implicit value after DrawRoundedCorners.
        /// New members belong after it.
        /// </summary>
        DrawArrowsHighlightedOnFixedBorder,
    }
    
    /// <summary>
    /// NumericUpDownEx Delegate for PropertyChange event
    /// </summary>
    public delegate void NumericUpDownExPropertyChangedEventHandler(NumericUpDownEx numericUpDown, NumericUpDownExProperty upDownProperty);
    #endregion //NumericUpDownEx Supporting Declarations - properties and delegate       

    #region NumericUpDownEx Class   
    /// <summary>
    /// A NumericUpDown whose spin arrows are drawn by the library (flat in the arrow colours,
    /// Office 2003 buttons or the XP theme) and turn hot while the mouse is over the control.
    /// Its edit and spin windows are hooked (EditHook, BuddyHook) once its handle exists.
    /// </summary>
    [ToolboxItem(true)]
    public class NumericUpDownEx : NumericUpDown
    {
        #region Variables
        /// <summary>
        /// The hook of the edit window; null until the handle exists.
        /// </summary>
        internal EditHook editControl;
        private BuddyHook buddy;
        internal IntPtr hTheme = IntPtr.Zero;
        private DrawState drawState = DrawState.Normal;
        private VisualStyle visualStyle = VisualStyle.Standard;
        private bool disableHotTracking;
        private bool drawArrowsHighlightedOnFixedBorder;
        private Color borderColor = SystemColors.Highlight;
        private Color arrowColor = SystemColors.ControlText;
        private Color arrowsNormalBackColor = SystemColors.Control;
        private Color arrowsHotBackColor = ColorUtil.VSNetSelectionColor;
        private Color arrowsPressedBackColor = ColorUtil.VSNetPressedColor;
        #endregion

        #region Events
        [Category("NumericUpDownEx Events"), Description("Raised when a NumericUpDownExProperty changes")]
        public event NumericUpDownExPropertyChangedEventHandler PropertyChange;

        /// <summary>
        /// Raised once the edit window is hooked, so that what is laid out inside it can be.
        /// </summary>
        public event EventHandler EditControlHandleAssigned;
        #endregion

        #region Properties
        [Category("NumericUpDownEx Properties"), DefaultValue(VisualStyle.Standard), Localizable(true)]
        public VisualStyle VisualStyle
        {
            get { return visualStyle; }
            set
            {
                if (visualStyle != value)
                {
                    visualStyle = value;
                    OnPropertyChanged(NumericUpDownExProperty.VisualStyle);
                }
            }
        }

        /// <summary>
        /// Keeps the arrows out of their hot colour while the control has no focus.
        /// </summary>
        [Category("NumericUpDownEx Properties"), DefaultValue(false), Localizable(true)]
        public bool DisableHotTracking
        {
            get { return disableHotTracking; }
            set
            {
                if (disableHotTracking != value)
                {
                    disableHotTracking = value;
                    OnPropertyChanged(NumericUpDownExProperty.DisableHotTracking);
                }
            }
        }

        /// <summary>
        /// With a FixedSingle border the arrows always show their hot colour.
        /// </summary>
        [Category("NumericUpDownEx Properties"), DefaultValue(false), Localizable(true)]
        public bool DrawArrowsHighlightedOnFixedBorder
        {
            get { return drawArrowsHighlightedOnFixedBorder; }
            set
            {
                if (drawArrowsHighlightedOnFixedBorder != value)
                {
                    drawArrowsHighlightedOnFixedBorder = value;
                    OnPropertyChanged(NumericUpDownExProperty.DrawArrowsHighlightedOnFixedBorder);
                }
            }
        }

        /// <summary>
        /// The frame of the arrow buttons when they are not in their normal state.
        /// </summary>
        [Category("NumericUpDownEx Properties"), Localizable(true)]
        public Color BorderColor
        {
            get { return borderColor; }
            set { SetColor(ref borderColor, value, NumericUpDownExProperty.BorderColor); }
        }

        [Category("NumericUpDownEx Properties"), Localizable(true)]
        public Color ArrowColor
        {
            get { return arrowColor; }
            set { SetColor(ref arrowColor, value, NumericUpDownExProperty.ArrowColor); }
        }

        [Category("NumericUpDownEx Properties"), Localizable(true)]
        public Color ArrowsNormalBackColor
        {
            get { return arrowsNormalBackColor; }
            set { SetColor(ref arrowsNormalBackColor, value, NumericUpDownExProperty.ArrowsNormalBackColor); }
        }

        [Category("NumericUpDownEx Properties"), Localizable(true)]
        public Color ArrowsHotBackColor
        {
            get { return arrowsHotBackColor; }
            set { SetColor(ref arrowsHotBackColor, value, NumericUpDownExProperty.ArrowsHotBackColor); }
        }

        [Category("NumericUpDownEx Properties"), Localizable(true)]
        public Color ArrowsPressedBackColor
        {
            get { return arrowsPressedBackColor; }
            set { SetColor(ref arrowsPressedBackColor, value, NumericUpDownExProperty.ArrowsPressedBackColor); }
        }

        internal bool IsFixedBorder
        {
            get { return BorderStyle == BorderStyle.FixedSingle; }
        }

        /// <summary>
        /// Hot while the mouse is over the control; the spin buttons repaint on a change.
        /// </summary>
        internal DrawState DrawState
        {
            get { return drawState; }
            set
            {
                if (drawState != value)
                {
                    drawState = value;
                    if (buddy != null)
                        buddy.DrawState = value;
                }
            }
        }
        #endregion

        #region Overrides
        /// <summary>
        /// Hooks the spin and edit child windows, whichever order the system keeps them in.
        /// </summary>
        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            foreach (Control child in Controls)
            {
                if (child is TextBox)
                {
                    // Mono docks the edit over the spin buttons unless it comes first.
                    if (!OSVersion.IsWindows())
                        child.BringToFront();
                    editControl = new EditHook(this);
                    editControl.AssignHandle(child.Handle);
                }
                else
                {
                    buddy = new BuddyHook(this);
                    buddy.AssignHandle(child.Handle);
                }
            }
            if (editControl != null && EditControlHandleAssigned != null)
                EditControlHandleAssigned(this, EventArgs.Empty);
        }

        protected override void OnHandleDestroyed(EventArgs e)
        {
            if (editControl != null)
                editControl.ReleaseHandle();
            if (buddy != null)
                buddy.ReleaseHandle();
            editControl = null;
            buddy = null;
            if (hTheme != IntPtr.Zero)
                UxTheme.CloseThemeData(hTheme);
            hTheme = IntPtr.Zero;
            base.OnHandleDestroyed(e);
        }

        protected override void OnLostFocus(EventArgs e)
        {
            base.OnLostFocus(e);
            if (!ClientRectangle.Contains(PointToClient(Control.MousePosition)))
                DrawState = DrawState.Normal;
        }

        protected virtual void OnPropertyChanged(NumericUpDownExProperty property)
        {
            if (PropertyChange != null)
                PropertyChange(this, property);
            if (buddy != null)
                buddy.Invalidate();
            Invalidate();
        }
        #endregion

        #region Internal methods
        /// <summary>
        /// Sees the messages of the edit and spin windows: the mouse over either makes the
        /// control hot, and leaving it, while it has no focus, makes it normal again.
        /// </summary>
        internal void ProcessMouseMessage(ref Message m)
        {
            switch (m.Msg)
            {
                case WindowsAPI.WM_MOUSEMOVE:
                    if (drawState == DrawState.Normal)
                    {
                        DrawUtil.RequestMouseLeaveMessage(m.HWnd);
                        DrawState = DrawState.Hot;
                    }
                    break;
                case WM.MOUSELEAVE:
                    if (!ContainsFocus && !ClientRectangle.Contains(PointToClient(Control.MousePosition)))
                        DrawState = DrawState.Normal;
                    break;
            }
        }
        #endregion

        private void SetColor(ref Color field, Color value, NumericUpDownExProperty property)
        {
            if (field != value)
            {
                field = value;
                OnPropertyChanged(property);
            }
        }
    }
    #endregion //NumericUpDownEx Class
}
