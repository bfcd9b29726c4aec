using System;
using System.ComponentModel;
using SharpLibrary.WinControls;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// Represents a clickable option that resides within an OfficeListBoxItem
	/// </summary>
	[DesignTimeVisible(false), DefaultProperty("Text"), DefaultEvent("Click"),
	ToolboxItem(false)]
	public class OfficeListBoxSubItem : Component
	{
		#region Events

		/// <summary>
		/// Raised when the SubItem is clicked
		/// </summary>
		[Description("Raised when a the menu items that represent this SubItem is clickedd"), Category("OfficeListBoxSubItem Events")]
		public event EventHandler Click;

		#endregion

		#region Fields

		// Text of the option
		private string text = String.Empty;

		private int imageIndex = -1;

		private System.Drawing.Color textColor = System.Drawing.Color.Empty;

		private object tag;

		/// <summary>
		/// This is write-only and is used only to reach the owning list for repaints.
		/// </summary>
		private OfficeListBoxItem ownerItem;

		#endregion

		#region Constructors

		/// <summary>
		/// Constructor
		/// </summary>
		public OfficeListBoxSubItem() : base() {}

		/// <summary>
		/// Constructor with text of subitem
		/// </summary>
		public OfficeListBoxSubItem(string text)
		{
			// The text is stored as given; null is not replaced with an empty string.
			this.text = text;
		}

		#endregion

		#region Methods

		/// <summary>
		/// ToString override
		/// </summary>
		/// <returns></returns>
		public override string ToString()
		{
			// Empty text shows the type name instead; null text is returned as null.
			if(text == string.Empty) return this.GetType().ToString();
			return text;
		}

		#endregion

		/// <summary>
		/// Set the OfficeListBoxItem that owns this SubItem
		/// </summary>
		internal OfficeListBoxItem OwnerItem
		{
			set{ ownerItem = value; }
		}

		/// <summary>
		/// Get/Set the text of the option
		/// </summary>
		[Description("The text associated with this item"), Localizable(true), Category("OfficeListBoxItem Properties")]
		public string Text
		{
            get { return text; }
            set
            {
                // A null value is ignored, but a repaint is still requested.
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
		public System.Drawing.Color TextColor
		{
			get
			{
				// An unset colour reads as ControlText, while the field stays Empty for
				// serialization.
				if(textColor == System.Drawing.Color.Empty) return System.Drawing.SystemColors.ControlText;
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
			return textColor != System.Drawing.Color.Empty;
		}

		private void ResetTextColor()
		{
			TextColor = System.Drawing.Color.Empty;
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
			// A repaint needs both an owner item and that item's list. A detached sub-item only
			// stores the change.
			if(ownerItem != null && ownerItem.OwnerList != null) ownerItem.OwnerList.Invalidate();
		}

		/// <summary>
		/// Call the Click Event if any
		/// </summary>
		internal void FireClick()
		{
			// Click is raised only through this method, and nothing happens when it has no
			// handlers.
			if(Click != null) Click(this, EventArgs.Empty); 
		}
	}
}
