using System;
using System.ComponentModel;
using System.Drawing;

using SharpLibrary.General;
using SharpLibrary.Designers;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// Summary description for TwoStateButton.
	/// </summary>
	[ToolboxItem(true), DefaultEvent("CheckedChanged"), Designer (typeof(TwoStateButtonDesigner))]
	public class TwoStateButton : ButtonEx
	{
		#region Custom events

		/// <summary>
		/// CheckedChanged event.
		/// </summary>
		public event EventHandler CheckedChanged;

		#endregion

		#region Private member  vars
	
		/// <summary>
		/// Default image size.
		/// </summary>
		private const int DEFAULT_IMAGE_SIZE = 40;

		/// <summary>
		/// isChecked protected member.
		/// </summary>
		protected bool isChecked = false;

		/// <summary>
		/// checkedStateImageListField protected member.
		/// </summary>
		protected ImageListEx checkedStateImageListField = null;

		/// <summary>
		/// uncheckedStateImageListField protected member.
		/// </summary>
		protected ImageListEx uncheckedStateImageListField = null;

		/// <summary>
		/// Internal member for storing checked state image list.
		/// </summary>
		private ImageListEx defaultCheckedStateImageList = null;

		/// <summary>
		/// Internal member for storing unchecked state image list.
		/// </summary>
		private ImageListEx defaultUncheckedStateImageList = null;
		#endregion
		
		#region Constructor(s) and clean up
		/// <summary>
		/// Constructor
		/// </summary>
		public TwoStateButton()
		{
			//Create the default checked state image list.
			defaultCheckedStateImageList = new ImageListEx();

			//Add normal image at position 0.
			Bitmap bmp = ResourceUtil.LoadBitmapResource(this.GetType(), "SharpLibrary.Resources.Controls", "NormalChecked");
			// The four images must keep the order normal, hot, pressed, disabled at indices 0 to
			// 3. This matches the order the constructor comments give for the base state image
			// list.
			defaultCheckedStateImageList.Images.Add(bmp);

			//Add hot image at position 1.
			bmp = ResourceUtil.LoadBitmapResource(this.GetType(), "SharpLibrary.Resources.Controls", "HotChecked");
			defaultCheckedStateImageList.Images.Insert(1, bmp);

			//Add pressed image at position 2.
			bmp = ResourceUtil.LoadBitmapResource(this.GetType(), "SharpLibrary.Resources.Controls", "PressedChecked");
			defaultCheckedStateImageList.Images.Insert(2, bmp);

			//Add disable image at position 3
			bmp = ResourceUtil.LoadBitmapResource(this.GetType(), "SharpLibrary.Resources.Controls", "DisableChecked");
			defaultCheckedStateImageList.Images.Insert(3, bmp);

			//Make sure the image list has the correct image size.
			defaultCheckedStateImageList.ImageSize = new Size(DEFAULT_IMAGE_SIZE, DEFAULT_IMAGE_SIZE);

			//Create the default unchecked state image list.
			defaultUncheckedStateImageList = new ImageListEx();
			
			//Add normal image at position 0.
			bmp = ResourceUtil.LoadBitmapResource(this.GetType(), "SharpLibrary.Resources.Controls", "NormalUnchecked");
			defaultUncheckedStateImageList.Images.Add(bmp);
			
			//Add hot image at position 1.
			bmp = ResourceUtil.LoadBitmapResource(this.GetType(), "SharpLibrary.Resources.Controls", "HotUnchecked");
			defaultUncheckedStateImageList.Images.Insert(1, bmp);

			//Add pressed image at position 2.
			bmp = ResourceUtil.LoadBitmapResource(this.GetType(), "SharpLibrary.Resources.Controls", "PressedUnchecked");
			defaultUncheckedStateImageList.Images.Insert(2, bmp);

			//Add disable image at position 3
			bmp = ResourceUtil.LoadBitmapResource(this.GetType(), "SharpLibrary.Resources.Controls", "DisableUnchecked");
			defaultUncheckedStateImageList.Images.Insert(3, bmp);

			//Make sure the image list has the correct image size.
			defaultUncheckedStateImageList.ImageSize = new Size(DEFAULT_IMAGE_SIZE, DEFAULT_IMAGE_SIZE);

			//Initialize base class state image list with the default unchecked state image list.
			StateImageList = defaultUncheckedStateImageList;
			// The text is cleared so the button shows only its images.
			Text = String.Empty;
		}

		#endregion

		//*********************************************************************//
		#region Protected methods and overrides

		/// <summary>
		/// Raises the click event. This event is fired every time the user 
		/// releases the mouse button. Notice that we toggle the checked state 
		/// every time this event is fired.
		/// </summary>
		/// <param name="e">EventArguments</param>
		protected override void OnClick(EventArgs e)
		{
			try
			{
				// The state is toggled before base.OnClick. CheckedChanged therefore fires before
				// Click, and Click handlers already see the new state.
				Checked = !Checked;
				base.OnClick(e);
			}
				//Catch general exceptions
			catch(Exception ex)
			{
				throw(ex);
			}
		}

		/// <summary>
		/// Default size protected property. Returns the default size for 
		/// this component. Used in the designer.
		/// </summary>
		protected override Size DefaultSize
		{
			get
			{
				return new System.Drawing.Size(DEFAULT_IMAGE_SIZE, DEFAULT_IMAGE_SIZE);
			}
		}
		#endregion

		//*********************************************************************//
		#region Public properties

		/// <summary>
		/// Indicates whether the component is in the Checked state or not.
		/// </summary>
		[Description ("Indicates whether the component is in the Checked state"), 
		Category ("TwoStateButton Properties"), DefaultValue(false), Browsable (true)]
		public bool Checked
		{
			get
			{
				return isChecked;
			}
			set
			{
				// This does nothing if the value is unchanged, so CheckedChanged fires only on a
				// real change. The images are swapped before the event, so handlers see a matching
				// appearance.
				if ( isChecked != value )
				{
					//Set the new Checked state.
					isChecked = value;

					//Update the state image list. This will force a re-paint also.
					UpdateStateImageList ();

					//Notify all listeners that the Checked state has changed.
					OnCheckedChanged();
				}
			}
		}

		/// <summary>
		/// Hide the StateImageListField. The user should not have access to this 
		/// variable since it is used internally.
		/// </summary>
		[Description ("A ImageListEx object that allows to set custom images for the Normal, Hot, Pressed and Disable"), 
		Category ("TwoStateButton Properties"), DefaultValue(null), Browsable (false), 
		Localizable(true)]
		public new ImageListEx StateImageList
		{
			// This hides the base property from the property grid but reads and writes the same
			// base storage. Any value set here is replaced on the next check-state change.
			get
			{
				return base.StateImageList;
			}
			set
			{
				base.StateImageList = value;
			}
		}

		/// <summary>
		/// The ImageListEx object to be used when the component is in the Checked state.
		/// </summary>
		[Description ("The ImageListEx object to be used when the component is in the Checked state"), 
		Category ("TwoStateButton Properties"), DefaultValue(null), Browsable (true)]
		public ImageListEx CheckedStateImageList
		{
			get
			{
				return checkedStateImageListField;
			}
			// There is no equality check, so every assignment updates the images. Setting null
			// restores the built-in checked images.
			set
			{
				//Set the new (customized) image list.
				checkedStateImageListField = value;

				//Update the state image list. This will force a re-paint also.
				UpdateStateImageList ();
			}
		}

		/// <summary>
		/// The ImageListEx object to be used when the component is in the Unchecked state.
		/// </summary>
		[Description ("The ImageListEx object to be used when the component is in the Unchecked state"), 
		Category ("TwoStateButton Properties"), DefaultValue(null), Browsable (true)]
		public ImageListEx UncheckedStateImageList
		{
			get
			{
				return uncheckedStateImageListField;
			}
			// Setting null restores the built-in unchecked images.
			set
			{
				//Set the new (customized) image list.
				uncheckedStateImageListField = value;

				//Update the state image list. This will force a re-paint also.
				UpdateStateImageList ();
			}
		}

		#endregion
		//*********************************************************************//
		#region Private methods and member functions

		/// <summary>
		/// Raises the CheckedChanged event. This event is fired every time the 
		/// underlying Checked property changes.
		/// </summary>
		protected void OnCheckedChanged()
		{
			// The event always passes EventArgs.Empty. Handlers read Checked from the sender to
			// get the new state.
			if (CheckedChanged != null)
			{
				CheckedChanged(this, EventArgs.Empty);
			}
		}
		/// <summary>
		/// Sets the base StateImageList to default or custom image list. Based
		/// on the Checked state and if a custom image list has been set or not.
		/// </summary>
		protected void UpdateStateImageList ()
		{
			try
			{
				// A custom list for the current state takes precedence. The built-in list is used
				// only when no custom list is set.
				if ( Checked == true )
				{
					if ( checkedStateImageListField == null )
						StateImageList = defaultCheckedStateImageList;
					else
					{
						StateImageList = checkedStateImageListField;
					}
				}
				else
				{
					if ( uncheckedStateImageListField == null )
						StateImageList = defaultUncheckedStateImageList;
					else
					{
						StateImageList = uncheckedStateImageListField;
					}
				}
			}
				//Catch general exceptions
			catch(Exception ex)
			{
				throw(ex);
			}
		}
		#endregion
	}
}
