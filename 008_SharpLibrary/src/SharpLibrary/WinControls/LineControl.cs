using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.ComponentModel.Design;

namespace SharpLibrary.WinControls
{
    #region Public Enumerations

    /// <summary>
    /// Defines the LineControl control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum LineControlProperty
    {
        /// <summary>
        /// Defines the orientation of the LineControl. It can be either horizontal or vertical.
        /// </summary>
        Orientation,

        /// <summary>
        /// Defines how the LineControl is drawn, whether it uses our custom drawing code or the built-in control drawing code.
        /// </summary>
        LineDrawMode,

        /// <summary>
        /// Defines the stocked LineStyle of the LineControl
        /// </summary>
        LineStyle,
    }

    /// <summary>
    /// Describes the different drawing modes of LineControl
    /// </summary>
    public enum LineDrawMode
    {
        /// <summary>
        /// Line is drawn using LabelEx's border drawing functionality
        /// </summary>
        Custom,

        /// <summary>
        /// Line is drawn using Label's border drawing functionality
        /// </summary>
        Stocked,
    }

    /// <summary>
    /// Describes the different stocked Styles of LineControl
    /// </summary>
    public enum LineStyle
    {
        /// <summary>
        /// Inner border is sunken/etched, outer border is raised
        /// </summary>
        Bump = 0,

        /// <summary>
        /// Inner border is raised, outer border is sunken/etched
        /// </summary>
        Etched,

        /// <summary>
        /// Both inner and outer borders are raised
        /// </summary>
        Raised,

        /// <summary>
        /// Inner border is raised, outer border is filled with the background color of the parent control
        /// </summary>
        RaisedInner,

        /// <summary>
        /// Outer border is raised, inner border is filled with the background color of the parent control
        /// </summary>
        RaisedOuter,

        /// <summary>
        /// Both inner and outer borders are sunken/etched
        /// </summary>
        Sunken,

        /// <summary>
        /// Inner border is sunken/etched, outer border is filled with the background color of the parent control
        /// </summary>
        SunkenInner,

        /// <summary>
        /// Outer border is sunken/etched, inner border is filled with the background color of the parent control
        /// </summary>
        SunkenOuter,
    }

    #endregion //Public Enumerations

    #region LineControl Supporting Stuff

    /// <summary>
    /// LineControl Delegate for PropertyChange event
    /// </summary>
    public delegate void LineControlPropertyChangeEventHandler(LineControl lineControl, LineControlProperty prop);
    #endregion //LineControl Supporting Stuff

    #region LineControl Class
    /// <summary>
    /// A control that shows a dividing line. Its property enum and delegate name it; no file
    /// uses more of it.
    /// </summary>
    [ToolboxItem(true)]
    public class LineControl : Control
    {
    }
    #endregion //LineControl Class
}
