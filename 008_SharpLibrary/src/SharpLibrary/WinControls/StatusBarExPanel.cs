/*
 * Holds the settings of one panel inside a StatusBarEx: text, tooltip, colors, background image,
 * image index, alignment, border style, widths, auto-size mode and an optional embedded control.
 * The component is hidden from the toolbox and the design surface. Every public setter ignores
 * assignments of the current value; a real change goes through OnPropertyChanged, which raises
 * PropertyChange and, once the panel has a Parent, asks that status bar to redo its auto sizing
 * and repaint. Parent, AutoSizeWidth and PanelRectangle are plain internal slots with no logic
 * here, and the ShouldSerialize and Reset pairs keep Empty colors and strings out of
 * designer-generated code.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;

namespace SharpLibrary.WinControls
{
    /// <summary>
    /// This component represents a StatusBarExPanel within a StatusBarEx Control
    /// </summary>
    [ToolboxItem(false)]
	[DesignTimeVisible(false)]
	[DefaultProperty("Text")]
	[DefaultEvent("PropertyChange")]
    public class StatusBarExPanel : Component
    {
        /// <summary>
        /// Subscriber list for PropertyChange; null until the first handler is added.
        /// </summary>
        private StatusBarExPanelPropertyChangeEventHandler propertyChanged;
        private HorizontalAlignment alignment = HorizontalAlignment.Left;
        private Image backgroundImage = null;
        /// <summary>
        /// Added to the parent's Controls collection only by the Control setter, and only when
        /// Parent is already set at that moment.
        /// </summary>
        private Control control = null;
        /// <summary>
        /// Owning status bar; while null, changes raise the event but trigger no re-layout, no
        /// repaint and no control hosting.
        /// </summary>
        private StatusBarEx parent = null;

        public event StatusBarExPanelPropertyChangeEventHandler PropertyChange
        {
            // Same lock-free compare-and-swap loop as the splitter's event: combine with a
            // snapshot and retry until the field still holds that snapshot.
            add
            {
                StatusBarExPanelPropertyChangeEventHandler handler;
                StatusBarExPanelPropertyChangeEventHandler newHandler;

                do
                {
                    handler = this.propertyChanged;
                    newHandler = (StatusBarExPanelPropertyChangeEventHandler)Delegate.Combine(handler, value);

                } while (System.Threading.Interlocked.CompareExchange(ref this.propertyChanged, newHandler, handler) != handler);
            }

            // Mirrors add, using Delegate.Remove.
            remove
            {
                StatusBarExPanelPropertyChangeEventHandler handler;
                StatusBarExPanelPropertyChangeEventHandler newHandler;

                do
                {
                    handler = this.propertyChanged;
                    newHandler = (StatusBarExPanelPropertyChangeEventHandler)Delegate.Remove(handler, value);

                } while (System.Threading.Interlocked.CompareExchange(ref this.propertyChanged, newHandler, handler) != handler);

            }
        }


        /// <summary>
        /// Initializes a new instance of the StatusBarExPanel class with default settings
        /// </summary>
        public StatusBarExPanel()
        {
            // empty
        }


        //useful to raise change event outside this class
        protected virtual void OnPropertyChanged(StatusBarExPanelProperty property)
        {
            // Raise the property changed event if needed
            if (this.propertyChanged != null)
                this.propertyChanged(this, property);

            // Handlers run first; then, only when attached, the parent's auto-size pass runs
            // before the repaint is requested, so layout is redone ahead of painting.
            if (this.parent != null)
            {
                this.parent.ApplyAutoSizeLogic();

                // Initiate a repaint
                this.parent.Invalidate();
            }
        }

        #region Properties


        
       [DefaultValue(null)]
        [Category("StatusBarExPanel Properties")]
        [Description("Background image for the panel")]
        public Image BackgroundImage
        {
            get
            {
                return this.backgroundImage;
            }

            set
            {
                // Images are compared by reference, so a different Image object with the same
                // pixels still counts as a change.
                if (this.backgroundImage != value)
                {
                    this.backgroundImage = value;
                    this.OnPropertyChanged(StatusBarExPanelProperty.BackgroundImage);
                }
            }
        }


        /// <summary>
        /// Empty, the default, means no color chosen; there is no DefaultValue attribute, so the
        /// ShouldSerialize and Reset methods below give the designer that default.
        /// </summary>
        [Category("StatusBarExPanel Properties")]
        [Description("Gradient start color for panel")]
        public Color GradientStartColor
        {
            get
            {
                return gradientStartColor;
            }
            set
            {
                if (gradientStartColor != value)
                {
                    gradientStartColor = value;
                    OnPropertyChanged(StatusBarExPanelProperty.GradientStartColor);
                }
            }
        }
        /// <summary>
        /// The WinForms designer finds this method by name: the color is written to generated code
        /// only when it is not Empty.
        /// </summary>
        private bool ShouldSerializeGradientStartColor()
        {
            return (gradientStartColor != Color.Empty);
        }
        /// <summary>
        /// Reset goes through the property setter, so resetting in the designer also raises
        /// PropertyChange and repaints.
        /// </summary>
        private void ResetGradientStartColor()
        {
            this.GradientStartColor = Color.Empty;
        }

        /// <summary>
        /// Follows the same Empty default and ShouldSerialize and Reset pattern as
        /// GradientStartColor.
        /// </summary>
        [Category("StatusBarExPanel Properties")]
        [Description("Gradient end color for panel")]
        public Color GradientEndColor
        {
            get
            {
                return gradientEndColor;
            }
            set
            {
                if (gradientEndColor != value)
                {
                    gradientEndColor = value;
                    OnPropertyChanged(StatusBarExPanelProperty.GradientEndColor);
                }
            }
        }
        private bool ShouldSerializeGradientEndColor()
        {
            return (gradientEndColor != Color.Empty);
        }
        private void ResetGradientEndColor()
        {
            this.GradientEndColor = Color.Empty;
        }


        /// <summary>
        /// Only stored and reported here; nothing in this class reads the value.
        /// </summary>
        [Category("StatusBarExPanel Properties")]
        [Description("Custom border color to be used when drawing a panel that has the StatusBarExPanelBorderStyle.Custom")]
        public Color CustomBorderColor
        {
            get
            {
                return customBorderColor;
            }
            set
            {
                if (customBorderColor != value)
                {
                    customBorderColor = value;
                    OnPropertyChanged(StatusBarExPanelProperty.CustomBorderColor);
                }
            }
        }
        private bool ShouldSerializeCustomBorderColor()
        {
            return (customBorderColor != Color.Empty);
        }
        private void ResetCustomBorderColor()
        {
            this.CustomBorderColor = Color.Empty;
        }

        [Category("StatusBarExPanel Properties")]
        [Description("Child control to be embedded within the bounds of the panel")]
        [DefaultValue(null)]
        public Control Control
        {
            get
            {
                return this.control;
            }

            set
            {
                if (this.control != value)
                {
                    // The old control is taken out of the parent before the reference is replaced;
                    // otherwise it would stay in the parent's Controls with no panel pointing to
                    // it.
                    if (this.parent != null && this.control != null)
                    {
                        this.parent.Controls.Remove(this.control);
                    }

                    this.control = value;

                    // Setting null removes the old control and adds nothing; with no parent the
                    // new control is only stored.
                    if (this.parent != null && this.control != null)
                    {
                        this.parent.Controls.Add(this.control);
                    }

                    this.OnPropertyChanged(StatusBarExPanelProperty.Control);
                }
            }
        }
        
        
        
        [Category("StatusBarExPanel Properties")]
        [Description("Color to paint the background of the panel")]
        public Color BackColor
        {
            get
            {
                return this.backColor;
            }
            set
            {
                if (this.backColor != value)
                {
                    this.backColor = value;
                    this.OnPropertyChanged(StatusBarExPanelProperty.BackColor);
                }
            }
        }
        /// <summary>
        /// Same designer pattern as the gradient colors: BackColor and ForeColor are serialized
        /// only when not Empty.
        /// </summary>
        private bool ShouldSerializeBackColor()
        {
            return (this.backColor != Color.Empty);
        }
        private void ResetBackColor()
        {
            this.BackColor = Color.Empty;
        }




        [Category("StatusBarExPanel Properties")]
        [Description("Color to draw the text of the panel")]
        public Color ForeColor
        {
            get
            {
                return this.foreColor;
            }
            set
            {
                if (this.foreColor != value)
                {
                    this.foreColor = value;
                    this.OnPropertyChanged(StatusBarExPanelProperty.ForeColor);
                }
            }
        }
        private bool ShouldSerializeForeColor()
        {
            return (this.foreColor != Color.Empty);
        }
        private void ResetForeColor()
        {
            this.ForeColor = Color.Empty;
        }
        
        
        
       
        [Category("StatusBarExPanel Properties")]
        [Description("Default width for StatusBarExPanels")]
        [DefaultValue(100)]
        public int Width
        {
            get
            {
                return this.width;
            }
            set
            {
                // Negative width doesn't make any sense
                if( this.width != value && value >= 0 && value >= this.minWidth)
                {
                    this.width = value;
                    this.OnPropertyChanged(StatusBarExPanelProperty.Width);
                }
            }
        }


        
        [Category("StatusBarExPanel Properties")]
        [Description("Minimum width for StatusBarExPanels")]
        [DefaultValue(10)]
        public int MinWidth
        {
            get
            {
                return this.minWidth;
            }
            set
            {
                // Negative minWidth doesn't make any sense
                if( this.minWidth != value && value >= 0)
                {
                    this.minWidth = value;
                    this.OnPropertyChanged(StatusBarExPanelProperty.MinWidth);
                }
            }
        }


        [Category("StatusBarExPanel Properties")]
        [Description("Text to display for the panel when the mouse is over it")]
        public string TooltipText
        {
            get
            {
                return this.tooltipText;
            }
            set
            {
                // Null is stored as the empty string, keeping the non-null value that
                // ShouldSerializeTooltipText compares against.
                if(this.tooltipText != value)
                {
                    this.tooltipText = value ?? string.Empty;
                    this.OnPropertyChanged(StatusBarExPanelProperty.TooltipText);
                }
            }
        }
        private bool ShouldSerializeTooltipText()
        {
            return (this.tooltipText != string.Empty);
        }
        private void ResetTooltipText()
        {
            this.TooltipText = string.Empty;
        }

        
        
        [Category("StatusBarExPanel Properties")]
        [Description("The AutoSize property specifies how a StatusBarExPanel is autosized on a StatusBarEx control")]
        [DefaultValue(typeof(System.Windows.Forms.StatusBarPanelAutoSize), "None")]
        public StatusBarPanelAutoSize AutoSize
        {
            get
            {
                return this.autoSize;
            }
            set
            {
                // Like every property, a change here reaches the parent's auto-size pass through
                // OnPropertyChanged.
                if(this.autoSize != value)
                {
                    this.autoSize = value;
                    this.OnPropertyChanged(StatusBarExPanelProperty.AutoSize);
                }
            }
        }

        
       
        
        [Category("StatusBarExPanel Properties")]
        [Description("Index of the image to draw for the panel")]
        [DefaultValue(-1)]
        public int ImageIndex
        {
            get
            {
                return this.imageIndex;
            }
            set
            {
                // No range check: -1 is the default and any integer is stored as given.
                if(this.imageIndex != value)
                {
                    this.imageIndex = value;
                    this.OnPropertyChanged(StatusBarExPanelProperty.ImageIndex);
                }
            }
        }

        
        [Category("StatusBarExPanel Properties")]
        [Description("Text alignment")]
        [DefaultValue(typeof(System.Windows.Forms.HorizontalAlignment), "Left")]
        public System.Windows.Forms.HorizontalAlignment Alignment
        {
            get
            {
                return this.alignment;
            }
            
            set
            {
                if(this.alignment != value)
                {
                    this.alignment = value;
                    this.OnPropertyChanged(StatusBarExPanelProperty.Alignment);
                }
            }
        }

        
        
        [Category("StatusBarExPanel Properties")]
        [Description("Style used to draw the edges of a StatusBarExPanel")]
        [DefaultValue(typeof(SharpLibrary.WinControls.StatusBarExPanelBorderStyle), "Sunken")]
        public StatusBarExPanelBorderStyle BorderStyle
        {
            get
            {
                return this.borderStyle;
            }
            
            set
            {
                if(this.borderStyle != value)
                {
                    this.borderStyle = value;
                    this.OnPropertyChanged(StatusBarExPanelProperty.BorderStyle);
                }
            }
        }
        
        
        
        [Category("StatusBarExPanel Properties")]
        [Description("Text for the panel")]
        public string Text
        {
            get
            {
                return this.text;
            }
            
            set
            {
                // The comparison uses the raw value and null is then replaced by the empty string,
                // so Text is never null.
                if(this.text != value)
                {
                    // Just in case...
                    if(value == null)
                        value = string.Empty;

                    this.text = value;
                    this.OnPropertyChanged(StatusBarExPanelProperty.Text);
                }
            }
        }
        private bool ShouldSerializeText()
        {
            return (this.text != string.Empty);
        }
        private void ResetText()
        {
            this.Text = string.Empty;
        }



        /// <summary>
        /// Read-only public view of the rectangle stored through PanelRectangle, hidden from the
        /// property grid; Rectangle is a value type, so callers get a copy.
        /// </summary>
        [Browsable(false)]
        public Rectangle Bounds
        {
            get
            {
                return this.panelRectangle;
            }
        }

        internal StatusBarEx Parent
        {
            get
            {
                return this.parent;
            }

            // Plain assignment: setting it neither moves an already assigned Control into the new
            // parent nor raises PropertyChange.
            set
            {
                this.parent = value;
            }
        }


        /// <summary>
        /// Starts at -1; this class only stores it and never reads it.
        /// </summary>
        internal int AutoSizeWidth
        {
            get
            {
                return this.autoSizeWidth;
            }
            set
            {
                this.autoSizeWidth = value;
            }
        }


        /// <summary>
        /// Rectangle the panel occupies, Empty until set; Bounds returns the same value.
        /// </summary>
        internal Rectangle PanelRectangle
        {
            get
            {
                return this.panelRectangle;
            }
            set
            {
                this.panelRectangle = value;
            }
        }

        #endregion

        #region Fields
        // Internal use only
        private string text = string.Empty;
        /// <summary>
        /// These initializers match the DefaultValue attributes on the properties (Sunken, -1,
        /// None, 100, 10), so the designer treats an untouched panel as default.
        /// </summary>
        private StatusBarExPanelBorderStyle borderStyle = StatusBarExPanelBorderStyle.Sunken;
        private int imageIndex = -1;
        private StatusBarPanelAutoSize autoSize = StatusBarPanelAutoSize.None;
        private string tooltipText = string.Empty;
        private int width = 100;
        private int minWidth = 10;
        private Cursor cursor = Cursors.Default;

        // Color related
        private Color foreColor = Color.Empty;
        /// <summary>
        /// Every color starts Empty, which the ShouldSerialize methods treat as unset.
        /// </summary>
        private Color backColor = Color.Empty;
        private Color customBorderColor = Color.Empty;
        private Color gradientStartColor = Color.Empty;
        private Color gradientEndColor = Color.Empty;

        private int autoSizeWidth = -1;

        // Position and bounds
        private System.Drawing.Rectangle panelRectangle = Rectangle.Empty;

        #endregion Fields

    }
}
