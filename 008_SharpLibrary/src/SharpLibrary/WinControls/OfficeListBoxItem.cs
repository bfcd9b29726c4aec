using System;
using System.Drawing;
using System.Windows.Forms;
using SharpLibrary.Collections;
using SharpLibrary.Designers;
using System.ComponentModel;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// An Item in the OfficeListBox
	/// </summary>
    [DefaultProperty("Text"), DesignTimeVisible(false), ToolboxItem(false), Designer(typeof(OfficeListBoxItemDesigner))]
	public class OfficeListBoxItem : Component
	{
		// Contols that make the item
		private OfficeListBoxSubItemCollection subItems;

		private string text = String.Empty;

		private object tag;

		private int imageIndex = -1;

		/// <summary>
		/// Color.Empty means no colour is set. TextColor then falls back to ControlText, and the
		/// colour is not serialized.
		/// </summary>
		private Color textColor = Color.Empty;

		private Color backColor = Color.Empty;

		private OfficeListBox ownerList;

		/// <summary>
		/// Constructor
		/// </summary>
		public OfficeListBoxItem()
		{
			InternalConstructor();
		}

		/// <summary>
		/// Constructor with item text
		/// </summary>
		public OfficeListBoxItem(string text)
		{
			this.text = text;
			InternalConstructor();
		}

		/// <summary>
		/// Constructor
		/// </summary>
		private void InternalConstructor()
		{
			// The sub-item collection is created after the text is assigned and is tied to this
			// item.
			subItems = new OfficeListBoxSubItemCollection(this);
		}

		/// <summary>
		/// ToString override
		/// </summary>
		/// <returns></returns>
		public override string ToString()
		{
			// Empty text shows the type name instead. Null text passed to the constructor is
			// returned as null.
			if(text == string.Empty) return this.GetType().ToString();
			return text;
		}

		/// <summary>
		/// Get/Set the owner OfficeListBox
		/// </summary>
		internal OfficeListBox OwnerList
		{
			get{ return ownerList; }
			set{ ownerList = value; }
		}

		/// <summary>
		/// Get the collection of SubItems within this Item
		/// </summary>
		[Category("OfficeListBoxItem Properties"), Description("Collection of OfficeListBoxSubItem for a OfficeListBoxItem"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Localizable(true)]		
		public OfficeListBoxSubItemCollection SubItems
		{
			get{ return subItems; }
		}

		/// <summary>
		/// Get/Set the background color for the item
		/// </summary>
		[Description("The background color for the OfficeListBoxItem"), Localizable(true), Category("OfficeListBoxItem Properties")]
		public Color BackColor
		{
            get { return backColor; }
            set
            {
                if (backColor != value) backColor = value;
				// The owner list repaints on every assignment, even when the value is unchanged.
				this.UpdateOwner();
			}
		}

        private bool ShouldSerializeBackColor()
		{
            return backColor != Color.Empty;
		}

		private void ResetBackColor()
		{
			this.BackColor = Color.Empty;
		}

		/// <summary>
		/// Get/Set the text associated with this item
		/// </summary>
        [Description("The text associated with this item"), Localizable(true), Category("OfficeListBoxItem Properties")]
		public string Text
		{
			get{ return text; }
			set
			{
                // A null value is ignored, but the owner list still repaints.
                if (text != value && value != null) text = value;
				this.UpdateOwner();
			}
		}

		private bool ShouldSerialize()
		{
            return text != System.String.Empty;            
		}

		private void ResetText()
		{
			Text = String.Empty;
		}

		/// <summary>
		/// Get/Set the ImageIndex of the image to display in the OfficeListBoxItem
		/// </summary>
		[Description("The image index within the ImageList property of the parent OfficeListBox"), Localizable(true), Category("OfficeListBoxItem Properties"),
		DefaultValue(-1)]
		public int ImageIndex
		{
			get{ return imageIndex; }
			set
			{
				imageIndex = value;
				this.UpdateOwner();
			}
		}

		/// <summary>
		/// Get/Set the Text Color
		/// </summary>
		[Description("The image index within the ImageList property of the parent OfficeListBox"), Localizable(true), Category("OfficeListBoxItem Properties")]
		public Color TextColor
		{
			get
			{
				// The getter never returns Color.Empty. The field keeps Empty so
				// ShouldSerializeTextColor can tell that no colour was set.
				if(textColor == Color.Empty) return SystemColors.ControlText;
				return textColor;
			}
			set
			{
				textColor = value;
				this.UpdateOwner();
			}
		}

		private bool ShouldSerializeTextColor()
		{
			return textColor != Color.Empty;
		}

		private void ResetTextColor()
		{
			TextColor = Color.Empty;
		}

		/// <summary>
		/// Get/Set the user defined data with this OfficeListbox Item
		/// </summary>
		[Browsable(false), DefaultValue(null)]
		public object Tag
		{
			get{ return tag; }
			set{ tag = value; }
		}

		/// <summary>
		/// Update the ownerList by invoking the UpdateHandler method
		/// </summary>
		private void UpdateOwner()
		{
			// An item not attached to a list only stores the change.
			if(ownerList != null) ownerList.Invalidate();
		}
	}
}
