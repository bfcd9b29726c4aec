/*
 * A component that holds one outlook bar entry's text, image index, animation image, tag and text
 * color. Each public setter stores a new value only when it differs from the current one, then
 * calls OnPropertyChanged. That method raises PropertyChange and repaints the owning outlook bar
 * when the item is attached to one. Code elsewhere in the assembly attaches the item through
 * ParentBand and keeps a measured text size in CachedTextSize, which the Text setter clears. All
 * items share one static picture box.
 */
namespace SharpLibrary.WinControls {
    using SharpLibrary.Designers;
    using System.Drawing;
    using System.ComponentModel;
    using System.Windows.Forms;

    [DefaultProperty("Text"), ToolboxItem(false), DesignTimeVisible(false), DefaultEvent("Property Change"), TypeConverter(typeof(OutlookBarItemConverter))]
    public class OutlookBarItem : Component {
        private OutlookBarBand parentBand;
        private object tag;
        private Image animationImage;
        /// <summary>
        /// Static, so every OutlookBarItem shares this single picture box.
        /// </summary>
        private static OutlookBarPictureBox animationBox;

        /// <summary>
        /// Runs once for the type, so the shared box exists before any item or AnimationBox is
        /// used.
        /// </summary>
        static OutlookBarItem() {
            OutlookBarItem.animationBox = new OutlookBarPictureBox();
        }

        private string text = string.Empty;
        /// <summary>
        /// Matches the DefaultValue(-1) on ImageIndex, so the designer does not serialize an
        /// untouched index.
        /// </summary>
        private int imageIndex = -1;
        private Color textColor = Color.Empty;
        /// <summary>
        /// Size.Empty means no size is held; the Text setter resets it so a stale measurement is
        /// not reused.
        /// </summary>
        private Size cachedTextSize = Size.Empty;

        /// <summary>
        /// Unlike the Text setter, these constructors store text as given, keeping a null, and
        /// raise no PropertyChange.
        /// </summary>
        public OutlookBarItem(string text, int ImageIndex) {
            this.text = text;
            this.imageIndex = ImageIndex;
        }

        public OutlookBarItem(string text, int imageIndex, object tag) {
            this.text = text;
            this.imageIndex = imageIndex;
            this.tag = tag;
        }

        public OutlookBarItem() {
            this.imageIndex = -1;
        }

        public event OutlookBarItemPropertyChangeEventHandler PropertyChange;

        /// <summary>
        /// Handlers run first, then the bar is invalidated; without a parent band or its bar, only
        /// the event fires.
        /// </summary>
        protected virtual void OnPropertyChanged(OutlookBarItemProperty property) {
            if(this.PropertyChange != null) {
                this.PropertyChange(this, property);
            }

            if(this.parentBand != null && this.parentBand.parentOutlookBar != null) {
                this.parentBand.parentOutlookBar.Invalidate();
            }
        }

        [Description("Animation Image"), DefaultValue((string)null), Category("OutlookBarItem Properties"), Localizable(true)]
        public Image AnimationImage {
            get {
                return this.animationImage;
            }

            set {
                // Compares references, so assigning the same Image instance raises nothing.
                if(this.animationImage != value) {
                    this.animationImage = value;
                    this.OnPropertyChanged(OutlookBarItemProperty.AnimationImage);
                }
            }
        }

        [Localizable(true), DefaultValue(-1), Description("Image index for the item"), Category("OutlookBarItem Properties")]
        public int ImageIndex {
            get {
                return this.imageIndex;
            }

            set {
                if(this.imageIndex != value) {
                    this.imageIndex = value;
                    this.OnPropertyChanged(OutlookBarItemProperty.ImageIndex);
                }
            }
        }

        [Category("OutlookBarItem Properties"), Description("Text for the item"), DefaultValue((string)null), Localizable(true)]
        public string Text {
            get {
                return this.text;
            }

            set {
                // Comparison runs before null is replaced: with text "" and value null, the test
                // passes, text stays "" and PropertyChange still fires.
                if(this.text != value) {
                    if(value == null) {
                        value = string.Empty;
                    }

                    this.text = value;
                    this.cachedTextSize = Size.Empty;
                    this.OnPropertyChanged(OutlookBarItemProperty.Text);
                }
            }
        }

        [Localizable(true), DefaultValue((string)null), Description("Custom data object for the item"), Category("OutlookBarItem Properties")]
        public object Tag {
            get {
                return this.tag;
            }

            set {
                // Reference comparison on object: two separately boxed 5s differ, so the event
                // fires.
                if(this.tag != value) {
                    this.tag = value;
                    this.OnPropertyChanged(OutlookBarItemProperty.Tag);
                }
            }
        }

        [Category("OutlookBarItem Properties"), Localizable(true), Description("Text color for the item")]
        public Color TextColor {
            get {
                return this.textColor;
            }

            set {
                if(this.textColor != value) {
                    this.textColor = value;
                    this.OnPropertyChanged(OutlookBarItemProperty.TextColor);
                }
            }
        }

        /// <summary>
        /// TextColor has no DefaultValue, so the designer finds this method and ResetTextColor by
        /// name to decide serialization and reset.
        /// </summary>
        private bool ShouldSerializeTextColor() {
            return this.textColor != Color.Empty? true: false;
        }

        private void ResetTextColor() {
            this.TextColor = Color.Empty;
        }

        /// <summary>
        /// Setting this raises no event and triggers no repaint.
        /// </summary>
        internal OutlookBarBand ParentBand {
            get {
                return this.parentBand;
            }

            set {
                this.parentBand = value;
            }
        }

        internal Size CachedTextSize {
            get {
                return this.cachedTextSize;
            }

            set {
                this.cachedTextSize = value;
            }
        }

        internal static OutlookBarPictureBox AnimationBox {
            get {
                return OutlookBarItem.animationBox;
            }
        }
    }
}
