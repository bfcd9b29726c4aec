using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.ComponentModel.Design;
using System.Design;
using System.Security.Permissions;

using SharpLibrary.Win32;
using SharpLibrary.Designers;
using System.Security;

namespace SharpLibrary.WinControls
{
    /// <summary>
    /// A simple data bearing class that hold two colors to be use to define a gradient color
    /// </summary>
    [TypeConverter(typeof(GradientColorConverter))]
    [Editor(typeof(GradientColorEditor),typeof(UITypeEditor))]
    public class GradientColor
    {
        #region PropertyChange event (WithEvents aware)
        /// <summary>
        /// Raised when a property on the GradientColor class changes
        /// </summary>
        [Description("Raised when a property on the GradientColor class changes")]
        [Category("GradientColor Events")]
        public event GradientColorPropertyChangedEventHandler PropertyChange;
        #endregion
        #region Constructors
        /// <summary>
        /// Class constructor
        /// </summary>
        public GradientColor() 
        {           
        }

        /// <summary>
        /// Class constructor
        /// </summary>
        /// <param name="start"></param>
        /// <param name="end"></param>
        public GradientColor(Color start, Color end)
        {
            this.start = start;
            this.end = end;
        }
        #endregion

        #region Overrides
        /// <summary>
        /// Overide the ToString method to return something more meaningful
        /// </summary>
        /// <returns>The user friendly text that represents the two colors encased</returns>
        public override string ToString()
        {
            // Both colors are shown, for example "Start Color: Color [Red] End Color: Color
            // [Blue]".
            return "Start Color: " + start.ToString() + " End Color: " + end.ToString();
        }
        #endregion

        #region OnPropertyChanged
        /// <summary>
        /// Called whenever a property on the class changes.  This allows the creator of the class to be notified when the state 
        /// of the class changes.
        /// </summary>
        /// <param name="property">The property of the class that changed.</param>
        protected virtual void OnPropertyChanged(GradientColorProperty property)
        {
            // Handlers fire only on a real change; the property setters skip equal values.
            if (PropertyChange != null)
            {
                PropertyChange(this, property);
            }
        }
        #endregion
        #region Properties
        /// <summary>
        /// The start color of the gradient - both colors should not be Color.Empty 
        /// </summary>
        /// <value>Color</value>
        [Description("The start color of the linear gradient")]
        [Category("GradientColor Properties")]
        [Localizable(true)]
        public Color Start
        {
            get
            {
                return start;
            }
            set
            {
                if (start != value)
                {
                    start = value;
                    OnPropertyChanged(GradientColorProperty.Start);
                }
            }
        }
        /// <summary>
        /// Determine if the Start property should be serialized
        /// </summary>
        /// <returns>true if the start color is not Emtpy</returns>
        private bool ShouldSerializeStart()
        {
            // Empty colors are left out of designer code, so a default GradientColor serializes
            // nothing.
            return start != Color.Empty;
        }

        /// <summary>
        /// Called to reset the Start property to its default value
        /// </summary>
        private void ResetStart()
        {
            // Goes through the setter so listeners are notified of the reset.
            Start = Color.Empty;
        }

        /// <summary>
        /// The end color of the gradient - both colors should not be Color.Empty 
        /// </summary>
        /// <value>Color</value>
        [Description("The end color of the linear gradient")]
        [Category("GradientColor Properties")]
        [Localizable(true)]
        public Color End
        {
            get
            {
                return end;
            }
            set
            {
                if (end != value)
                {
                    end = value;
                    OnPropertyChanged(GradientColorProperty.End);
                }
            }
        }

        /// <summary>
        /// Determine if the End property should be serialized
        /// </summary>
        /// <returns>true if the end color is not Emtpy</returns>
        private bool ShouldSerializeEnd()
        {
            return end != Color.Empty;
        }

        /// <summary>
        /// Called to reset the End property to its default value
        /// </summary>
        private void ResetEnd()
        {
            End = Color.Empty;
        }

        /// <summary>
        /// The name of the gradient
        /// <remarks>This is typically only used my the hosting object, like Palette or PaletteTable</remarks>
        /// </summary>
        /// <value>String</value>
        [Description("The end color of the linear gradient")]
        [Category("GradientColor Properties")]
        [Localizable(true)]
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public string Name
        {
            get
            {
                return name;
            }
            set
            {
                if (name != value)
                {
                    name = value;
                    OnPropertyChanged(GradientColorProperty.Name);
                }
            }
        }

        /// <summary>
        /// Determine if the Name property should be serialized
        /// </summary>
        /// <returns>true if the name is not Emtpy</returns>
        private bool ShouldSerializeName()
        {
            // A null name differs from string.Empty, so a name set to null is still treated as
            // serializable.
            return name != string.Empty;
        }

        /// <summary>
        /// Called to reset the Name property to its default value
        /// </summary>
        private void ResetName()
        {
            // Unlike the color resets, this writes the field directly, so no PropertyChange event
            // is raised.
            name = string.Empty;
        }
        #endregion
        #region Fields
        private Color start = Color.Empty;
        private Color end = Color.Empty;
        private string name = string.Empty;

        #endregion
    }
}
