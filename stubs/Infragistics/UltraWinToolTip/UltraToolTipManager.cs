// Stand-in for Infragistics.Win.UltraWinToolTip (UltraToolTipManager, UltraToolTipInfo): a Windows
// Forms tool tip that shows each control's ToolTipText while the manager is enabled.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolTip
{
	/// <summary>
	/// Passes each control's tip text to one Windows Forms ToolTip while enabled; unlike
	/// Infragistics, the image and title given are ignored.
	/// </summary>
	public class UltraToolTipInfo
	{
		public UltraToolTipInfo() { }

		public UltraToolTipInfo(string toolTipText, ToolTipImage toolTipImage, object toolTipTitle, DefaultableBoolean enabled)
		{
			ToolTipText = toolTipText;
			Enabled = enabled;
		}

		public string ToolTipText { get; set; }
		internal DefaultableBoolean Enabled;
	}

	public class UltraToolTipManager : Component
	{
		private readonly ToolTip toolTip = new ToolTip();

		public UltraToolTipManager(IContainer container)
		{
			if (container != null) container.Add(this);
		}

		public ContainerControl ContainingControl { get; set; }
		public int DisplayStyle { get; set; }

		public bool Enabled
		{
			get { return toolTip.Active; }
			set { toolTip.Active = value; }
		}

		public void SetUltraToolTip(Control control, UltraToolTipInfo info)
		{
			bool shown = info != null && info.Enabled != DefaultableBoolean.False;
			toolTip.SetToolTip(control, shown ? info.ToolTipText : null);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing) toolTip.Dispose();
			base.Dispose(disposing);
		}
	}
}
