/*
 * Gives Windows Forms controls a Tooltip property backed by a native window of the
 * tooltips_class32 class, with balloon shape, a title and icon, colours, a width limit and delays.
 * Texts set per control are kept in tools. A control is registered with the native window, and
 * recorded in createdTools, only once both it and the tooltip window have handles; HandleCreated
 * and HandleDestroyed hooks catch up when handles appear or go. Property setters store the value
 * and, when a window exists, send the matching TTM_ message; settings that are window styles make
 * RecreateHandle delete every tool, rebuild the window and add the tools back. The window's
 * procedure answers TTM_WINDOWFROMPOINT with the registered control under the pointer, and on
 * systems other than Windows turns TTM_ messages into calls on a managed ToolTip.
 */
namespace SharpLibrary.WinControls
{
	using System;
	using System.Collections;
	using System.ComponentModel;
	using System.Drawing;
	using System.Runtime.InteropServices;
	using System.Windows.Forms;
	using SharpLibrary.Win32;
	using SharpLibrary.General;

	[ProvideProperty("Tooltip", typeof(Control))]
	[DefaultEvent("PropertyChange")]
	public class ToolTipEx : System.ComponentModel.Component, IExtenderProvider
	{
			
		/// <summary>
		/// Base delay in milliseconds; with the ratios below it gives the starting values 500
		/// initial, 100 reshow and 5000 auto-pop.
		/// </summary>
		private const int DEFAULT_DELAY = 500;
		private const int AUTO_POP_DELAY_RATIO = 10;
		private const int RESHOW_DELAY_RATIO = 5;

		/// <summary>
		/// Holds every PropertyChange subscriber; the custom add and remove combine delegates into
		/// this one field.
		/// </summary>
		private TooTipExPropertyChangeEventHandler propertyChangeEvent;
		private NativeTooltipWindow tooltipWindow;
		private ToolTip managedTooltip;
		/// <summary>
		/// Screen point from the last TTM_TRACKPOSITION, kept only for the managed path, which
		/// shows the tip when TTM_TRACKACTIVATE arrives later.
		/// </summary>
		private Point trackPosition;
		/// <summary>
		/// Maps each control given a non-empty text to its ToolHelper (text and tracking flag); a
		/// control is in here whether or not it has a handle yet.
		/// </summary>
		private Hashtable tools;
		/// <summary>
		/// Maps each control that has been added to the native window with TTM_ADDTOOLW to its
		/// text; AddTool uses it to avoid adding the same control twice.
		/// </summary>
		private Hashtable createdTools;
		
		private TooltipIcon tooltipIcon = TooltipIcon.None;
		
		private bool centerTip = false;

		/// <summary>
		/// Shared by every instance; it is read only when a window's CreateParams are built, so
		/// setting it changes no window that already exists.
		/// </summary>
		private static bool alwaysBalloon;

		/// <summary>
		/// Cached root of the registered controls, filled lazily by TopLevelControl and followed
		/// through re-parenting by OnTopLevelControlParentChanged.
		/// </summary>
		private Control topLevelControl = null;

		private bool showAlways = false;
		private bool balloon = false;

		[Category("ToolTipEx Events")]
		[Description("Raised when a TooTipExProperty changes")]
		public event TooTipExPropertyChangeEventHandler PropertyChange
		{
			add
			{
				propertyChangeEvent = (TooTipExPropertyChangeEventHandler) Delegate.Combine(propertyChangeEvent, value);
			}
			remove
			{
				propertyChangeEvent = (TooTipExPropertyChangeEventHandler) Delegate.Remove(propertyChangeEvent, value);
			}
		}

		#region Private Fields

		/// <summary>
		/// -1 means no width was chosen, so CreateHandle leaves the width derived from the screen's
		/// maximum track size.
		/// </summary>
		private int maximumTooltipWidth = -1;
		private string title = string.Empty;

		private bool active = true;
		/// <summary>
		/// When true, CreateHandle sends one automatic delay and lets the control derive the rest;
		/// when false it sends the three delays one by one.
		/// </summary>
		private bool auto = true;

		private Color foreColor = SystemColors.InfoText;
		private Color backColor = SystemColors.Info;

		private int automaticDelay = DEFAULT_DELAY;
		private int initialDelay = DEFAULT_DELAY;
		private int reshowDelay = DEFAULT_DELAY/5;
		private int autoPopDelay = DEFAULT_DELAY*AUTO_POP_DELAY_RATIO;

		#endregion

		#region ToolTipEx Public Methods

		public ToolTipEx()
		{
			this.InternalConstructor();
		}

		public ToolTipEx(System.ComponentModel.IContainer container)
		{
			this.InternalConstructor();
			// The container disposes this component together with the form that owns the
			// container.
			container.Add(this);
		}

		#region Private Methods

		private void InternalConstructor()
		{
			tools = new Hashtable();
			createdTools = new Hashtable();
			this.tooltipWindow = new NativeTooltipWindow(this);
		}

		#endregion

		#endregion

		protected override void Dispose(bool disposing)
		{
			// Runs on both the Dispose and the finalizer path, so the native window is released
			// even when Dispose is never called.
			this.DestroyHandle();
			if (disposing && managedTooltip != null)
				managedTooltip.Dispose();
			base.Dispose(disposing);
		}

		~ToolTipEx()
		{
			this.Dispose(false);
		}

		public override string ToString()
		{
			return base.ToString() + " InitialDelay: " + this.InitialDelay + ", ShowAlways: " + this.ShowAlways;
		}

		/// <summary>
		/// Raised by every property setter only after the stored value really changed, so equal
		/// assignments send no event.
		/// </summary>
		protected virtual void OnPropertyChanged(TooTipExProperty property)
		{
			if(propertyChangeEvent != null)
			{
				propertyChangeEvent(this, property);
			}
		}

		#region ToolTipEx Public Properties 

		[Category("TooltipEx Properties"), DefaultValue(false), Localizable(true)]
		[Description("Static boolean flag. It forces all TooltipEx instances to always have a Balloon shape")]
		public static bool AlwaysBalloon
		{
			get
			{
				return alwaysBalloon;
			}
			set
			{
				alwaysBalloon = value;
			}
		}


		[Localizable(true), DefaultValue(false), Category("TooltipEx Properties")]
		[Description("When this property is set to true, the tip of the stem is centered")]
		public bool CenterTip
		{
			get
			{
				return centerTip;
			}
			set
			{
				if (centerTip != value)
				{
					centerTip = value;
					this.OnPropertyChanged(TooTipExProperty.CenterTip);
					// Centring is a per-tool flag built in GetToolInfo, so the tools must be
					// re-added; RecreateHandle does that by rebuilding the window and adding every
					// tool again.
					if(this.GetHandleCreated())
					{
						this.RecreateHandle();
					}
				}					
			}
		}

		[Category("TooltipEx Properties")]
		[DefaultValue(TooltipIcon.None)]
		[Localizable(true)]
		[Description("The tooltip icon")]
		public TooltipIcon TooltipIcon
		{
			get
			{
				return tooltipIcon;
			}
			set
			{
				if (tooltipIcon != value)
				{
					tooltipIcon = value;
					this.OnPropertyChanged(TooTipExProperty.TooltipIcon);
					if(!this.DesignMode && this.GetHandleCreated())
					{
						// The title and icon go out together in one TTM_SETTITLEW, so changing
						// either resends both.
						this.SetTooltipTitle();
					}
				}
			}
		}

		[Category("TooltipEx Properties")]
		[Localizable(true)]
		[Description("The title for the balloon style tooltip")]
		public string Title
		{
			get
			{
				return this.title;
			}
			set
			{
				if (title != value)
				{
					title = value;
					this.OnPropertyChanged(TooTipExProperty.Title);
					if(!this.DesignMode && this.GetHandleCreated())
					{
						this.SetTooltipTitle();
					}

				}
			}
		}

		/// <summary>
		/// Designer pattern: Title is written to generated code only when it is not empty, and
		/// ResetTitle restores that state.
		/// </summary>
		private bool ShouldSerializeTitle()
		{
			return title != String.Empty;
		}

		private void ResetTitle()
		{
			title = String.Empty;
		}

		[Category("TooltipEx Properties"), DefaultValue(-1), Localizable(true)]
		[Description("The maximum width that will be used for the tooltip")]
		public int MaximumTooltipWidth
		{
			get
			{
				return this.maximumTooltipWidth;
			}
			set
			{
				if (maximumTooltipWidth != value)
				{
					maximumTooltipWidth = value;
					this.OnPropertyChanged(TooTipExProperty.MaximumTooltipWidth);
					if(!this.DesignMode && this.GetHandleCreated()) 
						WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_SETMAXTIPWIDTH, 0, maximumTooltipWidth);				
				}
			}
		}

		[Category("TooltipEx Properties"), Localizable(true)]
		[Description("ToolTip text color")]
		public Color ForeColor
		{
			get
			{
				return this.foreColor;
			}
			set
			{
				if (foreColor != value)
				{
					foreColor = value;
					this.OnPropertyChanged(TooTipExProperty.ForeColor);
					if(!this.DesignMode && this.GetHandleCreated()) 
					{
						// The native control takes colours as a COLORREF in wParam, so the Color
						// is converted first.
						int ColorRef = ColorUtil.GetCOLORREF(this.foreColor);
						WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_SETTIPTEXTCOLOR, ColorRef, 0);
					}
				}
			}
		}

		/// <summary>
		/// Designer pattern: the colour is serialised only when it differs from the system tooltip
		/// text colour, and ResetForeColor goes through the setter so a live window follows.
		/// </summary>
		private bool ShouldSerializeForeColor()
		{
			return this.foreColor != SystemColors.InfoText;
		}

		private void ResetForeColor()
		{
			this.ForeColor = SystemColors.InfoText;
		}

		[Description("ToolTip background color")]
		[Category("TooltipEx Properties"), Localizable(true)]
		public Color BackColor
		{
			get
			{
				return this.backColor;
			}
			set
			{
				if (backColor != value)
				{
					backColor = value;
					this.OnPropertyChanged(TooTipExProperty.BackColor);
					if(!this.DesignMode && this.GetHandleCreated()) 
					{
						int ColorRef = ColorUtil.GetCOLORREF(this.backColor);
						WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_SETTIPBKCOLOR, ColorRef, 0);
					}
				}
			}
		}

		private bool ShouldSerializeBackColor()
		{
			return this.backColor != SystemColors.Info;
		}

		private void ResetBackColor()
		{
			this.BackColor = SystemColors.Info;
		}

		[Category("TooltipEx Properties")]
		[DefaultValue(true), Localizable(true)]
		[Description("This flag allows the user to set on and off the displaying of the tooltip")]
		public bool Active
		{
			get
			{
				return active;
			}
			set
			{
				if (active != value)
				{
					active = value;
					this.OnPropertyChanged(TooTipExProperty.Active);
					if(!this.DesignMode && this.GetHandleCreated())
					{
						// TTM_ACTIVATE takes 1 to enable and 0 to disable display for all tools of
						// this window.
						WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_ACTIVATE, (value ? 1 : 0), 0);
					}
				}
			}
		}

		#region ShowAlways property - show a tooltip, even if control not is an active Window

		[Localizable(true), DefaultValue(false), Category("TooltipEx Properties")]
		[Description("Allows to show a tooltip even when the tool is inactive.")]
		public bool ShowAlways
		{
			get
			{
				return showAlways;
			}
			set
			{
				if (showAlways != value)
				{
					showAlways = value;
					if(this.GetHandleCreated())
					{
						// TTS_ALWAYSTIP is a window style fixed at creation, so the window is
						// rebuilt; the event is raised after the new window exists.
						this.RecreateHandle();
					}
					this.OnPropertyChanged(TooTipExProperty.ShowAlways);
				}
			}
		}

		#endregion

		#region Balloon Property - show a tooltip as a balloon

		[DefaultValue(false), Category ("TooltipEx Properties"), Localizable(true)]
		[Description("Shows the tooltip shaped as a balloon")]
		public bool Balloon
		{
			get
			{
				return balloon;
			}
			set
			{
				if (balloon != value)
				{
					balloon = value;
					if(this.GetHandleCreated())
					{
						// TTS_BALLOON is a creation style too, so a live window is rebuilt to
						// change shape.
						this.RecreateHandle();
					}
					this.OnPropertyChanged(TooTipExProperty.Balloon);
				}
			}
		}

		#endregion

		[RefreshPropertiesAttribute(RefreshProperties.All)]
		[Category("TooltipEx Properties")]
		[DefaultValue(DEFAULT_DELAY), Localizable(true)]
		[Description("The AutomaticDelay property enables you to set a single delay value which is then used to set the values of the AutoPopDelay, InitialDelay, and ReshowDelay properties")]
		public int AutomaticDelay
		{
			get
			{
				return automaticDelay;
			}
			set
			{
				// Negative values and unchanged values are ignored, and neither raises an event.
				if (automaticDelay != value && value >= 0)
				{
					// Without a window, SetDelayTime runs AdjustAutomaticDelays, whose property
					// setters clear auto again, so the derived values are later sent one by one.
					// Example: 1000 gives reshow 200, auto-pop 10000 and initial 1000.
					auto = true;
					automaticDelay = value;
					this.SetDelayTime(ToolTipDelays.TTDT_AUTOMATIC, value);
					this.OnPropertyChanged(TooTipExProperty.AutomaticDelay);
				}
			}
		}
	
		[Category("TooltipEx Properties")]
		[DefaultValue(DEFAULT_DELAY), Localizable(true)]
		[Description("This property enables you to shorten or lengthen the time that the ToolTip waits before displaying a ToolTip window")]
		public int InitialDelay
		{
			get
			{
				return initialDelay;
			}
			set
			{
				if (initialDelay != value && value >= 0)
				{
					// Clearing auto makes CreateHandle send the three delays one by one instead of
					// the automatic value. A live window gets the new value at once.
					auto = false;
					initialDelay = value;
					this.SetDelayTime(ToolTipDelays.TTDT_INITIAL, value);
					this.OnPropertyChanged(TooTipExProperty.InitialDelay);
				}
			}
		}
	
		[Category("TooltipEx Properties")]
		[DefaultValue(DEFAULT_DELAY/5), Localizable(true)]
		[Description("This property enables you to shorten or lengthen the time thatthe ToolTip waits before displaying a ToolTip window after a previous ToolTip window is displayed")]
		public int ReshowDelay
		{
			get
			{
				return reshowDelay;
			}
			set
			{
				if (reshowDelay != value && value >= 0)
				{
					// Same rule as InitialDelay: an explicit reshow value stops CreateHandle from
					// sending the automatic delay.
					auto = false;
					reshowDelay = value;
					this.SetDelayTime(ToolTipDelays.TTDT_RESHOW, value);
					this.OnPropertyChanged(TooTipExProperty.ReshowDelay);
				}
			}
		}

		[Category("TooltipEx Properties")]
		[DefaultValue(DEFAULT_DELAY*AUTO_POP_DELAY_RATIO), Localizable(true)]
		[Description("This property enables you to shorten or lengthen the time that the ToolTip window is displayed when the mouse pointer is over a control")]
		public int AutoPopDelay
		{
			get
			{
				return autoPopDelay;
			}
			set
			{
				if (autoPopDelay != value && value >= 0)
				{
					auto = false;
					autoPopDelay = value;
					this.SetDelayTime(ToolTipDelays.TTDT_AUTOPOP, value);
					this.OnPropertyChanged(TooTipExProperty.AutoPopDelay);
				}
			}
		}
	
		#endregion

		#region Properties ReadOnly
	
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public IntPtr Handle
		{
			get
			{
				// Reading Handle creates the native window on first use, so any setter or method
				// that sends a message through Handle can build it.
				if (!this.GetHandleCreated())
				{
					this.CreateHandle();
				}
				// Returns zero only if the window object was dropped, which CreateHandle always
				// replaces before use.
				if (tooltipWindow != null)
				{
					return this.tooltipWindow.Handle;
				}
				return IntPtr.Zero;
			}
		}

		private CreateParams CreateParams
		{
			get
			{
				CreateParams parms = new CreateParams();
				if (TopLevelControl != null)
				{
					// The tooltip is owned by the top-level window of its tools; with no tools it
					// has no parent.
					parms.Parent = this.TopLevelControl.Handle;
				}
				parms.ClassName = "tooltips_class32";
				// Mono creates no window without a caption.
				parms.Caption = string.Empty;

				// Styles are assembled here and only here, which is why the style properties need
				// a rebuilt window to take effect.
				if(showAlways) parms.Style |= TOOLTIP_STYLE.TTS_ALWAYSTIP;

				// The static AlwaysBalloon wins over the instance's Balloon flag; either one alone
				// gives the balloon style.
				if(AlwaysBalloon)
				{
					parms.Style |= TOOLTIP_STYLE.TTS_BALLOON;
				}
				else if(balloon)
				{
					parms.Style |= TOOLTIP_STYLE.TTS_BALLOON;
				}
				
				return parms;
			}
		}

		/// <summary>
		/// Finds the root window the tools live in: the cached value if any, else the first
		/// registered control that is a top-level Form, else the outermost parent of the first
		/// registered control that has a parent. Controls with no parent that are not top-level
		/// forms are skipped, and null is returned when none qualifies.
		/// </summary>
		private Control TopLevelControl
		{
			get
			{
				if (topLevelControl != null)
				{
					return topLevelControl; 
				}
				Control[] arrControls=new Control[tools.Keys.Count];
				tools.Keys.CopyTo(arrControls,0);
				if (arrControls != null && arrControls.Length > 0)
				{
					for (int i=0; i<arrControls.Length; i++)
					{
						Control control = arrControls[i];
						if (control != null && control is Form)
						{
							Form form = (Form) control;
							if (form.TopLevel)
							{
								topLevelControl = form;
								// Subscribing lets the cache follow the form if it is later placed
								// inside another control.
								topLevelControl.ParentChanged += new EventHandler(this.OnTopLevelControlParentChanged);
								return topLevelControl;
							}
						}
					
						if (control != null && control.Parent != null)
						{
							while (control.Parent != null)
							{
								control = control.Parent;
							}
							if (control != null)
							{
								topLevelControl = control;
								topLevelControl.ParentChanged += new EventHandler(this.OnTopLevelControlParentChanged);
								return topLevelControl;
							}
						}
					}
				}
				return null;
			}
		}

	#endregion

		#region IExtenderProvider Members
		
		/// <summary>
		/// Extender getter used by the designer; returns an empty string both for controls never
		/// registered and for a null text.
		/// </summary>
		public string GetTooltip(Control target)
		{
			ToolHelper toolMonitor = (ToolHelper) tools[target];
			string result = (toolMonitor == null ? "" : toolMonitor.ToolTip);
			return (result == null ? "" : result);
		}
	
		public void SetTooltip(Control target, string tooltip)
		{
			DoSetToolTip(target, tooltip, false);
		}

		public void SetTrackingTooltip(Control target, string tooltip)
		{
			DoSetToolTip(target, tooltip, true);
		}

		/// <summary>
		/// Shows a tracking tip at a point in the control's client coordinates. The point is made a
		/// screen point and packed by MAKELONG with x in the low and y in the high word, because
		/// TTF_ABSOLUTE tools are placed in screen coordinates. Returns false when the control is
		/// unregistered or was registered with SetTooltip.
		/// </summary>
		public bool DisplayTrackingToolTip(Control control, Point clientPos)
		{
			if (tools.Contains(control))
			{
				if (IsTrackingToolTip(control))
				{
					clientPos = control.PointToScreen(clientPos);
					POINT ptTrack = new POINT();
					ptTrack.x = clientPos.X;
					ptTrack.y = clientPos.Y;
					int coords = WindowsAPI.MAKELONG(ptTrack.x, ptTrack.y);
					// Send the message to move the tooltip 
					WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_TRACKPOSITION, 0, coords);
					TOOLINFO toolInfo = GetToolInfo(control);

					// Activation uses the same TOOLINFO flags and id as when the tool was added,
					// so the native control finds the tool by its handle.
					WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_TRACKACTIVATE, 1, ref toolInfo);
					WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_TRACKPOSITION, 0, coords);

					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// Hides a tip shown by DisplayTrackingToolTip; returns false under the same conditions.
		/// </summary>
		public bool HideTrackingToolTip(Control control)
		{
			if (tools.Contains(control))
			{
				if( this.IsTrackingToolTip(control))
				{
					TOOLINFO toolInfo = this.GetToolInfo(control);
					WindowsAPI.SendMessage(Handle, ToolTipMessages.TTM_TRACKACTIVATE, 0, ref toolInfo);
					return true;
				}
			}
			return false;
		}


		/// <summary>
		/// Controls without a handle were never added to the window, so only those with one are
		/// deleted before the registrations are cleared.
		/// </summary>
		public void RemoveAll()
		{
			Control[] controls=new Control[tools.Keys.Count];
			tools.Keys.CopyTo(controls,0);

			for (int i=0; i<controls.Length; i++)
			{
				if (controls[i].IsHandleCreated)
				{
					this.DeleteTool(controls[i]);
				}
			}
			tools.Clear();
		}

		/// <summary>
		/// Keeps the control's tracking flag and only swaps the text; GetToolInfo then carries the
		/// new text in lpszText for TTM_UPDATETIPTEXTW. Returns false for a control that was never
		/// registered.
		/// </summary>
		public bool UpdateToolTipText(Control target, string tooltip)
		{
			if (tools.Contains(target))
			{
				ToolHelper toolMonitor = (ToolHelper) tools[target];
				tools[target] = new ToolHelper(target, tooltip, toolMonitor.TrackingToolTip);
				TOOLINFO toolInfo = this.GetToolInfo(target);
				WindowsAPI.SendMessage(Handle, ToolTipMessages.TTM_UPDATETIPTEXTW, 0, ref toolInfo);
				return true;
			}
			return false;
		}

		/// <summary>
		/// Decides which components the designer offers the Tooltip property on: any control except
		/// other tooltip components.
		/// </summary>
		public bool CanExtend(object target)
		{
			if (target is System.Windows.Forms.Control && !(target is ToolTipEx) && !(target is ToolTip))
			{
				return true;
			}
			return false;
		}
	
		#endregion

		#region Private Methods


		/// <summary>
		/// Derives the three delays from automaticDelay by the fixed ratios and stores them through
		/// the public setters, which also raise their change events. Example: 500 gives 100, 5000
		/// and 500.
		/// </summary>
		private void AdjustAutomaticDelays()
		{
			this.ReshowDelay = this.automaticDelay/RESHOW_DELAY_RATIO;
			this.AutoPopDelay = this.automaticDelay*AUTO_POP_DELAY_RATIO;
			this.InitialDelay = this.automaticDelay;
		}

		/// <summary>
		/// On Windows the native window is destroyed; elsewhere the handle is only released from
		/// the wrapper. Setting the field to null makes the next CreateHandle build a new wrapper.
		/// </summary>
		private void DestroyHandle()
		{
			if (tooltipWindow != null)
			{
				// Mono destroys only the windows of controls: this one goes with its parent.
				if (this.GetHandleCreated() && OSVersion.IsWindows())
				{
					this.tooltipWindow.DestroyHandle();
				}
				else if (this.GetHandleCreated())
				{
					this.tooltipWindow.ReleaseHandle();
				}
				this.tooltipWindow = null;
			}
		}

		/// <summary>
		/// True only while a wrapper exists and holds a real window handle; every setter checks it
		/// before sending messages.
		/// </summary>
		private bool GetHandleCreated()
		{
			return (tooltipWindow != null && tooltipWindow.Handle != IntPtr.Zero); 
		}

		/// <summary>
		/// Builds the native window and pushes the whole stored state into it. A missing wrapper is
		/// recreated first; if a wrapper already exists its old window is destroyed so there is
		/// never more than one.
		/// </summary>
		private void CreateHandle()
		{
			bool recreate = false;

			if (this.tooltipWindow == null)
			{
				recreate = true;
				this.tooltipWindow = new NativeTooltipWindow(this);
			}
			if (!this.GetHandleCreated())
			{
				INITCOMMONCONTROLSEX icex = new INITCOMMONCONTROLSEX();
				icex.dwSize = Marshal.SizeOf(typeof( INITCOMMONCONTROLSEX ));
				icex.dwICC =  CommonControlInitFlags.ICC_BAR_CLASSES | CommonControlInitFlags.ICC_COOL_CLASSES;
				// Registers the common control classes so that tooltips_class32 exists before the
				// window is created.
				WindowsAPI.InitCommonControlsEx(icex);
			}
			// A failure to create the window is passed on to the caller.
			if (!recreate)
			{	
				this.tooltipWindow.DestroyHandle();
			}
			this.tooltipWindow.CreateHandle(CreateParams);
			// Makes the tip topmost without moving, sizing or activating it, so it is not hidden
			// behind the owning form.
			WindowsAPI.SetWindowPos(Handle, new IntPtr(HWND.HWND_TOPMOST), 0, 0, 0, 0, SetWindowPosFlags.SWP_NOACTIVATE | SetWindowPosFlags.SWP_NOMOVE | SetWindowPosFlags.SWP_NOSIZE);
			Size size = SystemInformation.MaxWindowTrackSize;
			// Setting any maximum width lets the native tooltip break text on line feeds; the
			// screen's maximum track width is used unless MaximumTooltipWidth overrides it below.
			WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_SETMAXTIPWIDTH, 0, size.Width);
			if (this.auto)
			{
				// SetAutomaticDelays also reads back the three derived delays into the fields.
				this.SetAutomaticDelays(this.automaticDelay);
			}
			else
			{
				// Values below 1 are not sent, leaving the native control's own value for that
				// delay.
				if(this.reshowDelay >= 1)
				{
					this.SetDelayTime(ToolTipDelays.TTDT_RESHOW, this.reshowDelay);
				}
				if(this.autoPopDelay >= 1)
				{
					this.SetDelayTime(ToolTipDelays.TTDT_AUTOPOP, this.autoPopDelay);
				}
				if(this.initialDelay >= 1)
				{
					this.SetDelayTime(ToolTipDelays.TTDT_INITIAL, this.initialDelay);
				}
			}

			int ColorRef = ColorUtil.GetCOLORREF(foreColor);
			WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_SETTIPTEXTCOLOR, ColorRef, 0);
			
			ColorRef = ColorUtil.GetCOLORREF(backColor);
			WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_SETTIPBKCOLOR , ColorRef, 0);

			if(maximumTooltipWidth != -1)
				WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_SETMAXTIPWIDTH, 0, maximumTooltipWidth);  

			// Sent for every new window; the managed path also uses this message to copy the style
			// flags.
			WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_ACTIVATE, (this.active ? 1 : 0), 0);

			// set the title of the tooltip balloon
			this.SetTooltipTitle();
		}

		/// <summary>
		/// Does nothing in design mode. Tools are removed from the old window, createdTools is
		/// emptied so AddTool does not skip any control, and then every registered control is
		/// offered to the new window.
		/// </summary>
		private void RecreateHandle()
		{
			if(!this.DesignMode)
			{
				if (this.GetHandleCreated())
				{
					this.DeleteToolsToRecreate();
					this.DestroyHandle();
				}
				createdTools.Clear();
				this.CreateHandle();
				this.AddAllTools();
			}
		}
	
		/// <summary>
		/// Hooked on each registered control, so a tool is added as soon as its control gets a
		/// window.
		/// </summary>
		private void OnToolHandleCreated(object sender, EventArgs e)
		{
			AddTool((Control) sender);
		}

		private void OnToolHandleDestroyed(object sender, EventArgs e)
		{
			// IsWindow guards against sending TTM_DELTOOLW to a tooltip window that is already
			// gone, as can happen while a form closes.
			if (this.tooltipWindow != null && this.tooltipWindow.Handle  != IntPtr.Zero && WindowsAPI.IsWindow(this.tooltipWindow.Handle) != 0)
			{
				DeleteTool((Control)sender);
			}
		}

		private void AddAllTools()
		{
			Control[] arrControls=new Control[tools.Keys.Count];
			tools.Keys.CopyTo(arrControls,0);

			for (int i=0; i<arrControls.Length; i++)
			{
				AddTool(arrControls[i]);
			}
		}
		

		/// <summary>
		/// Adds one control to the native window when its text is not empty, it is not in
		/// createdTools yet, and this is not design mode. A control without a handle is left to the
		/// HandleCreated hook. A failed TTM_ADDTOOLW throws.
		/// </summary>
		private void AddTool(Control control)
		{
			string text = GetTooltip(control);
			bool senseless = (text != null && text != string.Empty);

			if (senseless && !createdTools.Contains(control) && !DesignMode)
			{
				if (control.IsHandleCreated)
				{
					TOOLINFO toolInfo = this.GetToolInfo(control);
					
					// Reading Handle here can build the tooltip window, so a first tool added
					// creates it.
					int retval = WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_ADDTOOLW, 0, ref toolInfo);
					if (retval == 0)
					{
						throw new Exception("Failed to add Tooltip info.");
					}
					if (!createdTools.Contains(control))
					{
						createdTools.Add(control, text);
					}
				}
				else
				{
					control.HandleCreated += new EventHandler(this.OnToolHandleCreated);
					control.HandleDestroyed += new EventHandler(this.OnToolHandleDestroyed);
				}
			}
			// With no known top-level control the tooltip has no owner yet; the mouse hook retries
			// adding the tool later. Removing before adding keeps only one subscription.
			if (control.IsHandleCreated && this.TopLevelControl == null)
			{
				control.MouseMove -= new MouseEventHandler(this.OnToolMouseMove);
				control.MouseMove += new MouseEventHandler(this.OnToolMouseMove);
			}
		}

		/// <summary>
		/// Sends TTM_DELTOOLW only for controls actually added, and drops them from createdTools so
		/// they can be added again.
		/// </summary>
		private void DeleteTool(Control control)
		{
			if (createdTools.Contains(control) && !DesignMode)
			{
				TOOLINFO toolInfo = this.GetToolInfo(control);
					
				WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_DELTOOLW, 0, ref toolInfo);
				if (createdTools.Contains(control))
				{
					createdTools.Remove(control);
				}
			}
		}

		/// <summary>
		/// Removes every tools from tooltip window without clean createdTools collection.
		/// </summary>
		private void DeleteToolsToRecreate()
		{
			Control[] arrControls=new Control[tools.Keys.Count];
			tools.Keys.CopyTo(arrControls,0);

			for (int i=0; i<arrControls.Length; i++)
			{
				TOOLINFO toolInfo = this.GetToolInfo(arrControls[i]);				
				WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_DELTOOLW, 0, ref toolInfo);
			}
		}

		/// <summary>
		/// Builds the TOOLINFO that identifies a tool by the control's window handle
		/// (TTF_IDISHWND). TTF_TRANSPARENT lets mouse messages pass through the tip to the window
		/// beneath. Non-tracking tools use TTF_SUBCLASS so the native control watches the control's
		/// mouse messages itself; tracking tools use TTF_TRACK and TTF_ABSOLUTE and appear only
		/// when activated at a screen point.
		/// </summary>
		private TOOLINFO GetToolInfo(Control control)
		{
			TOOLINFO toolInfo = new TOOLINFO();
			toolInfo.cbSize = Marshal.SizeOf(typeof (TOOLINFO));
			toolInfo.uFlags = TooltipFlags.TTF_IDISHWND | TooltipFlags.TTF_TRANSPARENT;
			if (this.centerTip)
			{
				toolInfo.uFlags |= TooltipFlags.TTF_CENTERTIP;
			}
			if (TopLevelControl != null && TopLevelControl.RightToLeft == RightToLeft.Yes)
			{
				// Right-to-left reading follows the top-level control, not the tool itself.
				toolInfo.uFlags |= TooltipFlags.TTF_RTLREADING;
			}
			ToolHelper toolMonitor = (ToolHelper) tools[control];
			if (toolMonitor != null && toolMonitor.TrackingToolTip)
			{
				toolInfo.uFlags |= TooltipFlags.TTF_TRACK|TooltipFlags.TTF_ABSOLUTE;
			}
			else
			{
				toolInfo.uFlags |= TooltipFlags.TTF_SUBCLASS;
			}
			toolInfo.uId = control.Handle;
			if (toolMonitor != null)
			{
				toolInfo.lpszText = toolMonitor.ToolTip;
			}
			else
			{
				toolInfo.lpszText = string.Empty;
			}
			return toolInfo;
		}

		/// <summary>
		/// Expects a registered control; callers check tools.Contains first.
		/// </summary>
		private bool IsTrackingToolTip(Control control)
		{
			ToolHelper toolMonitor = (ToolHelper) tools[control];
			return toolMonitor.TrackingToolTip;
		}

		/// <summary>
		/// A live window is asked for the current value; otherwise the stored field is returned,
		/// with any value outside the three named delays falling back to the initial delay.
		/// </summary>
		private int GetDelayTime(ToolTipDelays td)
		{
			if(this.GetHandleCreated())
			{
				return WindowsAPI.SendMessage(Handle, ToolTipMessages.TTM_GETDELAYTIME, (int) td, 0);
			}
			else
			{
				if(td == ToolTipDelays.TTDT_AUTOMATIC)
					return this.automaticDelay;
				else if(td == ToolTipDelays.TTDT_RESHOW)
					return this.reshowDelay;
				else if(td == ToolTipDelays.TTDT_AUTOPOP)
					return this.autoPopDelay;
				else
					return this.initialDelay;
			}
		}

		/// <summary>
		/// With a live window the value is sent now; the automatic delay goes through
		/// SetAutomaticDelays so the fields are refreshed. Without a window only the automatic case
		/// does work here, deriving the others locally; the other delays wait in their fields for
		/// CreateHandle.
		/// </summary>
		private void SetDelayTime(ToolTipDelays td, int time)
		{
			if (time >= 0 && this.GetHandleCreated())
			{
				if (td == ToolTipDelays.TTDT_AUTOMATIC)
				{
					this.SetAutomaticDelays(time);
				}
				else
				{
					WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_SETDELAYTIME, (int) td, time);
				}
			}
			else
			{
				if (td == ToolTipDelays.TTDT_AUTOMATIC)
				{
					this.AdjustAutomaticDelays();
				}
			}
		}

		/// <summary>
		/// wParam 0 is the automatic delay (TTDT_AUTOMATIC); the native control derives the other
		/// three from it, and reading them back keeps the fields equal to what the window uses.
		/// </summary>
		private void SetAutomaticDelays(int time)
		{
			WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_SETDELAYTIME, 0, time);

			this.reshowDelay = this.GetDelayTime(ToolTipDelays.TTDT_RESHOW);
			this.autoPopDelay = this.GetDelayTime(ToolTipDelays.TTDT_AUTOPOP);
			this.initialDelay = this.GetDelayTime(ToolTipDelays.TTDT_INITIAL);
		}


		/// <summary>
		/// The native control sends TTM_WINDOWFROMPOINT with a screen POINT in lParam; the handle
		/// put in Result is the window it then treats as under the pointer.
		/// </summary>
		private void WindowFromPoint(ref Message m)
		{	
			POINT pt = (POINT) m.GetLParam(typeof(POINT));
			Point sp = new Point(pt.x, pt.y);
			bool success = false;
			m.Result = this.GetWindowFromPoint(sp, ref success);
		}

		/// <summary>
		/// Finds the registered control under a screen point. First, when the window under the
		/// point belongs to a managed control whose root is a Form other than the known top level,
		/// that form's child under the point is used and becomes the cached top level. Otherwise
		/// the search walks down from the top level with ChildWindowFromPointEx, one level per
		/// pass, until the window returns itself, nothing, or a window not wrapped by a control.
		/// </summary>
		private IntPtr GetWindowFromPoint(Point screenPoint, ref bool success)
		{
			IntPtr baseHandle = IntPtr.Zero;
			IntPtr windowUnderCursor = IntPtr.Zero;
			Control localtopLevelControl = this.TopLevelControl;
			if (localtopLevelControl != null)
			{
				baseHandle = localtopLevelControl.Handle;
			}
	
			// First get the window located on the main screen
			IntPtr originalWindowHandle = WindowsAPI.WindowFromPoint(new POINT(screenPoint.X, screenPoint.Y));
			Control originalControl;
			Control parentControl;
			if (originalWindowHandle != IntPtr.Zero)
			{
				originalControl = Control.FromHandle(originalWindowHandle);
				if (originalControl != null)
				{
					parentControl = originalControl;
					while (parentControl.Parent != null)
					{
						parentControl = parentControl.Parent;
					}
					if (parentControl != null && parentControl is Form && localtopLevelControl != null && parentControl.Handle != localtopLevelControl.Handle)
					{
						success = true;
						IntPtr child = GetChildHandle(originalControl, screenPoint, originalControl.Handle);
						if (child != IntPtr.Zero)
						{
							originalControl = Control.FromChildHandle(child);
							topLevelControl = parentControl;
						}
						// The result is mapped onto a registered control, or its registered
						// parent, before it goes back to the native control.
						return this.VerifyTooltipOwner(child, originalControl);
					}
				}
			}

			// Then Trace this handle until the windows is located
			bool finished = false;
			while (!finished)
			{
				windowUnderCursor = GetChildHandle(localtopLevelControl, screenPoint, baseHandle);
	
				// A window that reports itself as the child at the point is the deepest one, so
				// the walk stops.
				if (windowUnderCursor == baseHandle)
				{
					finished = true;
				}
				else if (windowUnderCursor == IntPtr.Zero)
				{
					finished = true;
					// Nothing under the point at this level means the point lies on the current
					// window itself.
					if (baseHandle != IntPtr.Zero)
					{
						windowUnderCursor = baseHandle;
					}
				}
				else
				{
					localtopLevelControl = Control.FromHandle(windowUnderCursor);
					if (localtopLevelControl == null)
					{
						// A native child without its own Control, such as the inner parts of a
						// composite control, is replaced by the nearest control that owns it.
						localtopLevelControl = Control.FromChildHandle(windowUnderCursor);
						if (localtopLevelControl != null)
						{
							windowUnderCursor = localtopLevelControl.Handle;
						}
						finished = true;
					}
					else
					{
						// These two controls are answered as one window at once, without
						// descending into their parts and without VerifyTooltipOwner.
						if (localtopLevelControl is DomainUpDownEx || localtopLevelControl is NumericUpDownEx)
						{
							finished=true;
							windowUnderCursor=localtopLevelControl.Handle;
							success = true;
							return windowUnderCursor;
						}
					}
					baseHandle = windowUnderCursor;
				}
			}	
			Control control = null;
			if (windowUnderCursor != IntPtr.Zero)
			{
				control = Control.FromChildHandle(windowUnderCursor);
				if (control != null)
				{
					Control c = control;
					while (c != null && (control.Visible && control.Enabled))
					{
						c = c.Parent;
					}
					if (c != null)
					{
						windowUnderCursor = IntPtr.Zero;
					}
					success = true;
				}
			}
			if (success && control != null)
			{
				windowUnderCursor = this.VerifyTooltipOwner(windowUnderCursor, control);
			}
			return windowUnderCursor;
		}

		/// <summary>
		/// ChildWindowFromPointEx expects a point in the parent's client coordinates, so the screen
		/// point is converted when a control is given; invisible children are skipped.
		/// </summary>
		private static IntPtr GetChildHandle(Control localtopLevelControl, Point screenPoint, IntPtr topLevelHandle)
		{
			IntPtr result;
		
			Point clientPoint = screenPoint;
			if (localtopLevelControl != null)
			{
				clientPoint = localtopLevelControl.PointToClient(screenPoint);
			}
			POINT pp = new POINT();
			pp.x = clientPoint.X;
			pp.y = clientPoint.Y;

			result = WindowsAPI.ChildWindowFromPointEx(topLevelHandle, pp, ChildFromPointFlags.CWP_SKIPINVISIBLE);
		
			return result;
		}
	
		/// <summary>
		/// Returns the handle of the control itself when it is registered, else the handle of its
		/// parent when the parent is registered. A control with no parent gives its native parent
		/// window, or its own handle when there is none.
		/// </summary>
		private IntPtr VerifyTooltipOwner(IntPtr childHandle, Control childControl)
		{
			IntPtr result;
			if (tools.Contains(childControl))
			{
				result = childHandle;
			}
			else if (childControl.Parent != null && tools.Contains(childControl.Parent))
			{
				result = childControl.Parent.Handle;
			}
			else if (childControl.Parent == null)
			{
				IntPtr additionalParent = WindowsAPI.GetParent(childHandle);
				if (additionalParent != IntPtr.Zero)
				{
					result = additionalParent;
				}
				else
				{
					result = childHandle;
				}
			}
			else
			{ 
				result = childHandle;
			}
			return result;
		}
	

		/// <summary>
		/// Used only while no top-level control is known: once one appears the tool is added, and
		/// the handler removes itself after the control is in createdTools.
		/// </summary>
		private void OnToolMouseMove(object sender, MouseEventArgs me)
		{
			Control control = (Control) sender;
			if (!createdTools.ContainsKey(control) && control.IsHandleCreated && this.TopLevelControl != null)
			{
				this.AddTool(control);
			}
			if (createdTools.ContainsKey(control))
			{
				control.MouseMove -= new MouseEventHandler(this.OnToolMouseMove);
			}
		}

		/// <summary>
		/// Shared by SetTooltip and SetTrackingTooltip; a null target throws.
		/// </summary>
		private void DoSetToolTip(Control target, string tooltip, bool trackingToolTip)
		{
			if (target == null)
			{
				throw new ArgumentException("Invalidate Argument", "target");
			}
			bool contained = tools.ContainsKey(target);
			// True when the text is null or empty, which means the control is to be unregistered.
			bool setTooltip = tooltip == null || tooltip == string.Empty;
			if (contained && setTooltip == true)
			{
				// Removing the registration and both hooks, then running the destroy handler,
				// takes the tool off a live window as well.
				tools.Remove(target);
				target.HandleCreated -= new EventHandler(this.OnToolHandleCreated);
				target.HandleDestroyed -= new EventHandler(this.OnToolHandleDestroyed);
				if (target.IsHandleCreated)
				{
					this.OnToolHandleDestroyed(target, EventArgs.Empty);
				}
			}
			else if (!setTooltip)
			{
				// A tool already in the window is deleted and re-added, because the tracking flag
				// decides the TOOLINFO flags and only TTM_ADDTOOLW applies them.
				bool created = contained && createdTools.Contains(target);
				if (created)
				{
					this.DeleteTool(target);
				}
				tools[target] = new ToolHelper(target, tooltip, trackingToolTip);
				if (created)
				{
					this.AddTool(target);
				}
			}
			
			// A new registration hooks handle creation and destruction; if the control already has
			// a window it is added at once.
			if (!contained && !setTooltip)
			{
				target.HandleCreated += new EventHandler(this.OnToolHandleCreated);
				target.HandleDestroyed += new EventHandler(this.OnToolHandleDestroyed);
				if (!target.IsHandleCreated)
				{
					return;
				}
				this.OnToolHandleCreated(target, EventArgs.Empty);
			}
		}
	
		/// <summary>
		/// An empty title sends nothing. The title is copied to unmanaged memory because
		/// TTM_SETTITLEW takes a string pointer in lParam, with the icon number in wParam;
		/// SendMessage returns after the window has read it, so the memory is freed right away.
		/// </summary>
		private void SetTooltipTitle()
		{
			if( this.title != String.Empty)
			{
				IntPtr	pDisk = Marshal.StringToHGlobalAuto(this.title);
				WindowsAPI.SendMessage(this.Handle, ToolTipMessages.TTM_SETTITLEW, (int) this.tooltipIcon, pDisk);
				Marshal.FreeHGlobal(pDisk);	
			}
		}
		
		/// <summary>
		/// Follows the cached top level to its new parent and hooks that parent too; a null parent
		/// clears the cache, so the next read of TopLevelControl searches again.
		/// </summary>
		private void OnTopLevelControlParentChanged(object sender, EventArgs e)
		{
			Control control = (Control) sender;
			topLevelControl = control.Parent;
			if (topLevelControl != null)
			{
				topLevelControl.ParentChanged += new EventHandler(this.OnTopLevelControlParentChanged);
			}
		}
	
		#endregion

		#region Friend/Public Internal Methods

		/// <summary>
		/// Called for every message of the tooltip window: TTM_WINDOWFROMPOINT is answered here,
		/// other systems hand messages to the managed ToolTip first, and all remaining messages go
		/// to the default procedure.
		/// </summary>
		internal void WndProc(ref Message m)
		{
			if (m.Msg == ToolTipMessages.TTM_WINDOWFROMPOINT)
			{
				this.WindowFromPoint(ref m);
				return;
			}
			if (!OSVersion.IsWindows() && this.ManagedTooltipMessage(ref m))
			{
				return;
			}

			if (this.tooltipWindow != null)
			{
				this.tooltipWindow.DefWndProc(ref m);
			}
		}

		/// <summary>
		/// Other systems have no tooltip window class: the window created for the tooltip only
		/// receives the TTM_ messages, and a managed ToolTip shows the tips they describe.
		/// </summary>
		private bool ManagedTooltipMessage(ref Message m)
		{
			if (managedTooltip == null)
			{
				// Created on the first message, so only the managed path ever allocates it.
				managedTooltip = new ToolTip();
			}
			// lParam as a number; the delay and track messages carry their value there.
			int value = m.LParam.ToInt32();
			switch (m.Msg)
			{
				case ToolTipMessages.TTM_ADDTOOLW:
				case ToolTipMessages.TTM_UPDATETIPTEXTW:
				case ToolTipMessages.TTM_DELTOOLW:
					TOOLINFO toolInfo = (TOOLINFO) m.GetLParam(typeof(TOOLINFO));
					// A tracking tool shows only when it is activated.
					if ((toolInfo.uFlags & TooltipFlags.TTF_TRACK) == 0)
					{
						// Deleting clears the text by passing null, which removes the control from
						// the managed ToolTip.
						managedTooltip.SetToolTip(Control.FromHandle(toolInfo.uId), m.Msg == ToolTipMessages.TTM_DELTOOLW ? null : toolInfo.lpszText);
					}
					// Result 1 reports success, so the zero check in AddTool passes.
					m.Result = new IntPtr(1);
					return true;
				case ToolTipMessages.TTM_TRACKPOSITION:
					// Undoes MAKELONG: the cast to short gives the signed x from the low word, and
					// the arithmetic shift gives the signed y. Example: x 100 and y 200 pack to
					// 13107300, which gives back 100 and 200.
					trackPosition = new Point((short) value, value >> 16);
					return true;
				case ToolTipMessages.TTM_TRACKACTIVATE:
					toolInfo = (TOOLINFO) m.GetLParam(typeof(TOOLINFO));
					Control tool = Control.FromHandle(toolInfo.uId);
					// wParam 0 is deactivation, sent by HideTrackingToolTip.
					if (m.WParam == IntPtr.Zero)
					{
						managedTooltip.Hide(tool);
						return true;
					}
					// The tip of Windows lets the mouse through to the tool; a managed tip under the
					// pointer would take it from the tool, so it goes below the pointer.
					Point position = trackPosition;
					// Estimates the tip's area from the text in the status font plus 10 pixels of
					// padding each way.
					Rectangle tip = new Rectangle(position, TextRenderer.MeasureText(toolInfo.lpszText, SystemFonts.StatusFont) + new Size(10, 10));
					if (tip.Contains(Cursor.Position))
					{
						position.Y = Cursor.Position.Y + SystemInformation.CursorSize.Height;
					}
					// The managed ToolTip places the tip relative to the tool, so the screen
					// position is made client-relative.
					managedTooltip.Show(toolInfo.lpszText, tool, tool.PointToClient(position));
					return true;
				case ToolTipMessages.TTM_SETTIPTEXTCOLOR:
					// The colour arrives as the COLORREF sent from the setters and CreateHandle,
					// and FromWin32 turns it back into a Color.
					managedTooltip.ForeColor = ColorTranslator.FromWin32(m.WParam.ToInt32());
					return true;
				case ToolTipMessages.TTM_SETTIPBKCOLOR:
					managedTooltip.BackColor = ColorTranslator.FromWin32(m.WParam.ToInt32());
					return true;
				case ToolTipMessages.TTM_ACTIVATE:
					// Sent to every new window, whose styles these are.
					managedTooltip.Active = m.WParam != IntPtr.Zero;
					managedTooltip.ShowAlways = showAlways;
					managedTooltip.IsBalloon = balloon || AlwaysBalloon;
					return true;
				case ToolTipMessages.TTM_SETDELAYTIME:
					switch ((ToolTipDelays) m.WParam.ToInt32())
					{
						// On the managed ToolTip, setting AutomaticDelay also resets the other
						// three delays from it.
						case ToolTipDelays.TTDT_AUTOMATIC: managedTooltip.AutomaticDelay = value; break;
						case ToolTipDelays.TTDT_RESHOW: managedTooltip.ReshowDelay = value; break;
						case ToolTipDelays.TTDT_AUTOPOP: managedTooltip.AutoPopDelay = value; break;
						default: managedTooltip.InitialDelay = value; break;
					}
					return true;
				case ToolTipMessages.TTM_GETDELAYTIME:
					switch ((ToolTipDelays) m.WParam.ToInt32())
					{
						case ToolTipDelays.TTDT_RESHOW: value = managedTooltip.ReshowDelay; break;
						case ToolTipDelays.TTDT_AUTOPOP: value = managedTooltip.AutoPopDelay; break;
						// Any other delay kind, including the automatic one, answers with the
						// initial delay.
						default: value = managedTooltip.InitialDelay; break;
					}
					m.Result = new IntPtr(value);
					return true;
				case ToolTipMessages.TTM_SETTITLEW:
					managedTooltip.ToolTipTitle = Marshal.PtrToStringAuto(m.LParam);
					// The icon number sent in wParam is used as the managed ToolTipIcon value.
					managedTooltip.ToolTipIcon = (ToolTipIcon) m.WParam.ToInt32();
					return true;
			}
			// Messages not handled here return false and go on to the default window procedure.
			return false;
		}
	#endregion
	}
}
