using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
    #region ImageListEx Supporting Stuff

    /// <summary>
    /// Enumeration containing the different properties of ImageListEx that
    /// raise a PropertyChanged event when changed
    /// </summary>
    public enum ImageListExProperty
    {
        /// <summary>
        /// The ImageSize Property
        /// </summary>
        ImageSize,

        /// <summary>
        /// The Image Property
        /// </summary>
        Image,

        /// <summary>
        /// The TransparentColor Property
        /// </summary>
        TransparentColor,

        /// <summary>
        /// StripOrientation has no summary of its own. It takes the next implicit value after
        /// TransparentColor, so inserting a member above it would renumber it for any code that
        /// stores the number.
        /// </summary>
        StripOrientation,
    }

    /// <summary>
    /// Defines the directions in which an image is stretched
    /// </summary>
    public enum ImageStretchMode
    {
        /// <summary>
        /// None is the zero value, so a field of this type that is never set means no stretching.
        /// </summary>
        None,

        /// <summary>
        /// Horizontal and Vertical each stretch in one direction only.
        /// </summary>
        Horizontal,

        Vertical,

        /// <summary>
        /// Both is its own member, not a flag combination; the enum carries no Flags attribute, so
        /// compare against Both directly.
        /// </summary>
        Both,
    }

    #endregion //ImageListEx SupportingStuff

    #region ImageListEx Class

    /// <summary>
    /// ImageListEx Delegate for PropertyChanged event
    /// </summary>
    public delegate void ImageListExPropertyChangedHandler(ImageListEx imageList, ImageListExProperty prop);

    /// <summary>
    /// A list of same-sized images, kept as they are (no colour depth or size conversion) and
    /// drawn by index. The images come from the Images collection, then from the cells of a
    /// horizontal strip (Image) cut at ImageSize; both may be given before ImageSize is set.
    /// </summary>
    [ToolboxItem(true)]
    public class ImageListEx : Component
    {
        private List<Image> images = new List<Image>();
        private Image image;
        private Size imageSize = new Size(16, 16);

        /// <summary>
        /// Raised when ImageSize or Image changes
        /// </summary>
        public event ImageListExPropertyChangedHandler PropertyChanged;

        public ImageListEx()
        {
        }

        /// <summary>
        /// A list cut from a strip of images of the given size.
        /// </summary>
        public ImageListEx(Bitmap image, Size imageSize)
        {
            this.image = image;
            this.imageSize = imageSize;
        }

        /// <summary>
        /// A list holding the images of a Windows Forms image list.
        /// </summary>
        public ImageListEx(ImageList imageList)
        {
            this.imageSize = imageList.ImageSize;
            foreach (Image listImage in imageList.Images)
                this.images.Add(listImage);
        }

        /// <summary>
        /// The images, in index order before the cells of the strip
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public List<Image> Images
        {
            get { return images; }
        }

        /// <summary>
        /// The size every image is drawn at, and the size of a strip cell
        /// </summary>
        public Size ImageSize
        {
            get { return imageSize; }
            set
            {
                if (imageSize != value)
                {
                    imageSize = value;
                    OnPropertyChanged(ImageListExProperty.ImageSize);
                }
            }
        }

        /// <summary>
        /// A horizontal strip of images, cut into cells of ImageSize
        /// </summary>
        [DefaultValue(null)]
        public Image Image
        {
            get { return image; }
            set
            {
                if (image != value)
                {
                    image = value;
                    OnPropertyChanged(ImageListExProperty.Image);
                }
            }
        }

        /// <summary>
        /// The number of images: those of Images and the whole cells of the strip
        /// </summary>
        [Browsable(false)]
        public int Count
        {
            get
            {
                int cells = (image == null || imageSize.Width <= 0) ? 0 : image.Width / imageSize.Width;
                return images.Count + cells;
            }
        }

        /// <summary>
        /// The image at the index; a strip cell is copied out of the strip.
        /// </summary>
        public Image GetImage(int index)
        {
            if (index < images.Count)
                return images[index];

            Bitmap cell = new Bitmap(imageSize.Width, imageSize.Height);
            using (Graphics g = Graphics.FromImage(cell))
                DrawImage(g, new Rectangle(Point.Empty, imageSize), index);
            return cell;
        }

        public void DrawImage(Graphics g, int x, int y, int index)
        {
            DrawImage(g, new Rectangle(new Point(x, y), imageSize), index);
        }

        /// <summary>
        /// Draws the image at the index stretched to the bounds; an index past Count draws nothing.
        /// </summary>
        public void DrawImage(Graphics g, Rectangle bounds, int index)
        {
            if (index < 0 || index >= Count)
                return;

            if (index < images.Count)
            {
                g.DrawImage(images[index], bounds);
            }
            else
            {
                Rectangle cell = new Rectangle((index - images.Count) * imageSize.Width, 0, imageSize.Width, imageSize.Height);
                g.DrawImage(image, bounds, cell, GraphicsUnit.Pixel);
            }
        }

        protected virtual void OnPropertyChanged(ImageListExProperty prop)
        {
            if (PropertyChanged != null)
                PropertyChanged(this, prop);
        }
    }

    #endregion //ImageListEx Class
}
