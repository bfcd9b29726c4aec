/*
 * Event data pairing a color with a sender name; both are fixed by the constructor and exposed
 * read-only, so handlers see exactly the values passed in.
 */
using System;

using System.ComponentModel;

using System.Drawing;


namespace SharpLibrary.WinControls
{
	/// <summary>
	/// Summary description for ColorChangedArgs.
	/// </summary>
	public class ColorChangedArgs  : System.EventArgs
	{
		private System.Drawing.Color newColor;
		private string senderName;

		public ColorChangedArgs(System.Drawing.Color newColor, string senderName)
		{
				this.newColor = newColor;
				this.senderName = senderName;
		}

		/// <summary>
		/// These attributes only inform designers and property grids; they never initialize the
		/// field.
		/// </summary>
		[Description("Newly selected color in the ColorPickerDropDown class")]
		[DefaultValue(typeof(Color), "Color.Empty")]
		public System.Drawing.Color NewColor 
		{
			get 
			{
					return newColor;
			}
		}

		[Description("Name of the Tab that fired the event")]
		[DefaultValue(null)]
		public string SenderName
		{
			get
			{
					return this.senderName;
			}
		}
	}
}
