using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A bar that stacks its CollapsiblePanels from the top, each as wide as the bar; when they
	/// are taller than the bar, its vertical scroll bar scrolls them.
	/// </summary>
	[ToolboxItem(true), Designer("SharpLibrary.Designers.CollapsibleBarDesigner")]
	public class CollapsibleBar : ControlEx
	{
		private ArrayList panels = new ArrayList();
		private VScrollBarEx verticalScrollBar = new VScrollBarEx();
		private bool doingAnimation;

		public CollapsibleBar()
		{
			verticalScrollBar.Dock = DockStyle.Right;
			verticalScrollBar.Visible = false;
			verticalScrollBar.ValueChanged += new EventHandler(OnScrollValueChanged);
			Controls.Add(verticalScrollBar);
		}

		/// <summary>
		/// The panels of the bar, from the top.
		/// </summary>
		[Browsable(false)]
		public ICollection Panels
		{
			get { return panels; }
		}

		[Browsable(false)]
		public VScrollBarEx VerticalScrollBar
		{
			get { return verticalScrollBar; }
		}

		/// <summary>
		/// True while panels are being resized by the bar rather than by the user.
		/// </summary>
		[Browsable(false)]
		public bool DoingAnimation
		{
			get { return doingAnimation; }
		}

		protected override void OnControlAdded(ControlEventArgs e)
		{
			base.OnControlAdded(e);
			if (e.Control is CollapsiblePanel)
			{
				panels.Add(e.Control);
				e.Control.SizeChanged += new EventHandler(OnPanelSizeChanged);
				LayoutPanels();
			}
		}

		protected override void OnControlRemoved(ControlEventArgs e)
		{
			base.OnControlRemoved(e);
			if (panels.Contains(e.Control))
			{
				panels.Remove(e.Control);
				e.Control.SizeChanged -= new EventHandler(OnPanelSizeChanged);
				LayoutPanels();
			}
		}

		protected override void OnResize(EventArgs e)
		{
			base.OnResize(e);
			LayoutPanels();
		}

		internal void PassMsg(ref Message m)
		{
			WndProc(ref m);
		}

		private void LayoutPanels()
		{
			int total = 0;
			foreach (CollapsiblePanel panel in panels)
				total += panel.Height;

			verticalScrollBar.Visible = total > ClientSize.Height;
			verticalScrollBar.Maximum = Math.Max(0, total - 1);
			verticalScrollBar.LargeChange = Math.Max(1, ClientSize.Height);
			int width = ClientSize.Width - (verticalScrollBar.Visible ? verticalScrollBar.Width : 0);
			int top = verticalScrollBar.Visible ? -verticalScrollBar.Value : 0;

			doingAnimation = true;
			foreach (CollapsiblePanel panel in panels)
			{
				panel.Bounds = new Rectangle(0, top, width, panel.Height);
				top += panel.Height;
			}
			doingAnimation = false;
		}

		private void OnPanelSizeChanged(object sender, EventArgs e)
		{
			if (!doingAnimation)
				LayoutPanels();
		}

		private void OnScrollValueChanged(object sender, EventArgs e)
		{
			LayoutPanels();
		}
	}

	/// <summary>
	/// A panel of a CollapsibleBar.
	/// </summary>
	[ToolboxItem(false), Designer("SharpLibrary.Designers.CollapsiblePanelDesigner")]
	public class CollapsiblePanel : Panel
	{
	}
}
