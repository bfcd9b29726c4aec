#region using directives

using System.ComponentModel;
using System.Windows.Forms;
using System.ComponentModel.Design;
using System.Drawing.Drawing2D;
using System.Drawing.Design;

#endregion

namespace SharpLibrary.WinControls
{
    #region Public Declarations
    /// <summary>
    /// Defines the what Pager button was pressed
    /// </summary>
    internal enum PagerButton
    {
        /// <summary>
        /// None is the zero value, so an unset PagerButton means no button was pressed.
        /// </summary>
        None,              // None of the buttons

        FirstPage,         // First page button

        PreviousPage,      // Previous page button

        NextPage,          // Next page button

        /// <summary>
        /// LastPage is the last member; a new button added after it keeps the existing values.
        /// </summary>
        LastPage,          // Last page button
    }

    /// <summary>
    /// Defines the Pager property that raise a Property changed event when changed
    /// </summary>
    public enum PagerProperty
    {
        /// <summary>
        /// Members take implicit values in declaration order, so new members belong at the end,
        /// after VisualStyle.
        /// </summary>
        VerticalMargin,

        HorizontalMargin,

        /// <summary>
        /// Only the first-page and previous-page image lists are reported here; there are no
        /// members for the next or last buttons.
        /// </summary>
        FirstPageImageList,

        PreviousPageImageList,

        /// <summary>
        /// PageCount changes which buttons can act, so handlers may need to refresh the enabled
        /// state as well as repaint.
        /// </summary>
        PageCount,

        BorderStyle,

        TextColor,

        DisableTextColor,

        GradientStartColor,

        GradientEndColor,

        ArrowColor,

        ArrowHotColor,

        ArrowDisableColor,

        ArrowRectangleBorderColor,

        ArrowRectangleBackColor,

        Orientation,

        VisualStyle,
    }

    /// <summary>
    /// Defines the PagerProperty delegate PropertyChangeEvent 
    /// </summary>
    public delegate void PagerPropertyChangeEventHandler(Pager pager, PagerProperty prop);
    #endregion //Public Declarations

    #region Pager Class
    /// <summary>
    /// A bar of first, previous, next and last page buttons. Its property enum and delegate
    /// name it; no file uses more of it.
    /// </summary>
    [ToolboxItem(true)]
    public class Pager : ControlEx
    {
    }
    #endregion //Pager Class
}
