// Stand-in for Infragistics.Win.UltraWinTabControl (UltraTabControl, UltraTab, UltraTabPageControl,
// UltraTabSharedControlsPage): a Windows Forms tab control whose tabs each show one page control.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Infragistics.Win.UltraWinTabs;

namespace Infragistics.Win.UltraWinTabs
{
	public enum TabOrientation { Default, TopLeft, TopRight, BottomLeft, BottomRight, LeftTop, RightTop }
}

namespace Infragistics.Win.UltraWinTabControl
{
	public enum ViewStyle { Default, Standard, Office2003, Office2007 }

	/// <summary>The controls of one tab; shown only once an UltraTab names it as its TabPage.</summary>
	public class UltraTabPageControl : Panel
	{
	}

	/// <summary>Holds the controls common to all tabs (the designer files put none in it).</summary>
	public class UltraTabSharedControlsPage : Panel
	{
	}

	public class UltraTab
	{
		private string text = "";
		internal TabPage Page = new TabPage();

		public UltraTabPageControl TabPage { get; set; }

		public string Text
		{
			get { return text; }
			set { text = value; Page.Text = value; }
		}
	}

	public class UltraTabsCollection : IEnumerable
	{
		private readonly UltraTabControl owner;
		private readonly List<UltraTab> tabs = new List<UltraTab>();

		internal UltraTabsCollection(UltraTabControl owner) { this.owner = owner; }

		public int Count { get { return tabs.Count; } }
		public UltraTab this[int index] { get { return tabs[index]; } }

		/// <summary>Each tab gets a Windows Forms page that holds the tab's page control, filling it.</summary>
		public void AddRange(UltraTab[] range)
		{
			foreach (UltraTab tab in range)
			{
				tabs.Add(tab);
				if (tab.TabPage != null)
				{
					tab.TabPage.Dock = DockStyle.Fill;
					tab.Page.Controls.Add(tab.TabPage);
				}
				owner.TabPages.Add(tab.Page);
			}
		}

		public IEnumerator GetEnumerator() { return tabs.GetEnumerator(); }
	}

	public class UltraTabControl : TabControl, ISupportInitialize
	{
		private TabOrientation tabOrientation;
		private DefaultableBoolean useHotTracking;

		public UltraTabControl()
		{
			Tabs = new UltraTabsCollection(this);
		}

		public new Appearance Appearance { get; set; }
		public Appearance TabHeaderAreaAppearance { get; set; }
		public UltraTabSharedControlsPage SharedControlsPage { get; set; }
		public UltraTabsCollection Tabs { get; private set; }
		public DefaultableBoolean UseMnemonics { get; set; }
		public DefaultableBoolean UseOsThemes { get; set; }
		public ViewStyle ViewStyle { get; set; }

		public DefaultableBoolean UseHotTracking
		{
			get { return useHotTracking; }
			set { useHotTracking = value; HotTrack = Appearance.IsTrue(value); }
		}

		/// <summary>Top and bottom orientations put the tabs above or below the pages.</summary>
		public TabOrientation TabOrientation
		{
			get { return tabOrientation; }
			set
			{
				tabOrientation = value;
				Alignment = value == TabOrientation.BottomLeft || value == TabOrientation.BottomRight ? TabAlignment.Bottom
					: value == TabOrientation.LeftTop ? TabAlignment.Left
					: value == TabOrientation.RightTop ? TabAlignment.Right : TabAlignment.Top;
			}
		}

		protected override Control.ControlCollection CreateControlsInstance()
		{
			return new PageCollection(this);
		}

		/// <summary>Takes the designer's page controls, which are not tab pages, without showing them.</summary>
		private class PageCollection : TabControl.ControlCollection
		{
			public PageCollection(UltraTabControl owner) : base(owner) { }

			public override void Add(Control value)
			{
				if (value is TabPage) base.Add(value);
			}
		}

		void ISupportInitialize.BeginInit() { }
		void ISupportInitialize.EndInit() { }
	}
}
