/*
 * Drives TabControlEx with TabPageEx pages on a shown form. Mouse presses and releases are sent
 * through reflection at the centres of tab and close-button rectangles, which are read from
 * non-public members. Every control built by the helper logs its TabChange and PropertyChanged
 * events into one shared list. Tests therefore check both the resulting selection and the exact
 * order of notifications, across selecting, cancelled validation, closing and multi-line rows.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using SharpLibrary.WinControls;
using Xunit;

namespace SharpLibrary.Tests
{
	/// <summary>
	/// TabControlEx with TabPageEx pages on a shown form, used by mouse as a user uses it.
	/// </summary>
	public class TabControlExTests : IDisposable
	{
		private readonly Form form = new Form { ClientSize = new Size(400, 200), StartPosition = FormStartPosition.Manual, Location = Point.Empty };
		private readonly List<string> events = new List<string>();

		public TabControlExTests()
		{
			form.Show();
		}

		public void Dispose()
		{
			form.Dispose();
		}

		private TabControlEx TabControl(TabsFitting fitting, params string[] titles)
		{
			TabControlEx tabs = new TabControlEx { Bounds = new Rectangle(10, 10, 300, 150), TabsFitting = fitting };
			form.Controls.Add(tabs);
			foreach (string title in titles)
				tabs.TabPages.Add(new TabPageEx(title));
			// The handlers are attached after the pages are added, so adding pages leaves no
			// entries and a test starts from an empty log.
			tabs.TabChange += delegate(TabPageEx page) { events.Add("TabChange " + (page == null ? "none" : page.Title)); };
			tabs.PropertyChanged += delegate(TabControlEx control, TabControlExProperty prop) { events.Add(prop.ToString()); };
			tabs.Refresh();
			return tabs;
		}

		private static Rectangle TabRectangle(TabPageEx page)
		{
			return (Rectangle)typeof(TabPageEx).GetProperty("TabRectangle", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(page, null);
		}

		private static void Click(Control control, Point pt)
		{
			MethodInfo down = control.GetType().GetMethod("OnMouseDown", BindingFlags.NonPublic | BindingFlags.Instance);
			MethodInfo up = control.GetType().GetMethod("OnMouseUp", BindingFlags.NonPublic | BindingFlags.Instance);
			down.Invoke(control, new object[] { new MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0) });
			up.Invoke(control, new object[] { new MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0) });
		}

		/// <summary>
		/// Uses integer halves, so a tab 75 pixels wide at left 10 gives x 47.
		/// </summary>
		private static Point Centre(Rectangle r)
		{
			return new Point(r.Left + r.Width / 2, r.Top + r.Height / 2);
		}

		[Fact]
		public void ClickingATabShowsItsPageAndRaisesTabChange()
		{
			TabControlEx tabs = TabControl(TabsFitting.ShrinkTabs, "Phone", "SMS", "IP");
			TabPageEx sms = tabs.TabPages[1];
			TabPageEx ip = tabs.TabPages[2];
			Assert.Same(tabs.TabPages[0], tabs.SelectedTab);

			Click(tabs, Centre(TabRectangle(ip)));
			Assert.Same(ip, tabs.SelectedTab);
			Assert.True(ip.Visible);
			Assert.False(tabs.TabPages[0].Visible);
			// Selecting raises PropertyChanged for SelectedTabIndex before TabChange.
			Assert.Equal(new[] { "SelectedTabIndex", "TabChange IP" }, events);

			// a page whose Validating cancels keeps the selection
			ip.Validating += delegate(object sender, System.ComponentModel.CancelEventArgs e) { e.Cancel = true; };
			Click(tabs, Centre(TabRectangle(sms)));
			Assert.Same(ip, tabs.SelectedTab);
			Assert.False(sms.Visible);
		}

		[Fact]
		public void TheCloseButtonClosesTheSelectedPageUnlessValidateTabClosingKeepsIt()
		{
			TabControlEx tabs = TabControl(TabsFitting.ShowArrows, "One", "Two", "Three");
			tabs.SelectedTabIndex = 1;
			TabPageEx two = tabs.SelectedTab;
			bool keep = true;
			tabs.ValidateTabClosing += delegate(TabControlEx control, TabPageEx page, TabClosingArgs args)
			{
				events.Add("ValidateTabClosing " + page.Title);
				args.CloseTab = !keep;
			};
			// closeRect is a private field read by reflection. The log is cleared so that setup
			// entries, such as the selection of page 1, are not counted.
			Rectangle close = (Rectangle)typeof(TabControlEx).GetField("closeRect", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(tabs);
			events.Clear();

			// With keep true, the handler sets CloseTab to false, so the page stays and only the
			// validation entry is logged.
			Click(tabs, Centre(close));
			Assert.Equal(3, tabs.TabPages.Count);
			Assert.Equal(new[] { "ValidateTabClosing Two" }, events);

			keep = false;
			events.Clear();
			Click(tabs, Centre(close));
			Assert.False(tabs.TabPages.Contains(two));
			Assert.False(tabs.Controls.Contains(two));
			Assert.Equal("One", tabs.SelectedTab.Title);
			Assert.True(tabs.SelectedTab.Visible);
			// Closing removes the page from both TabPages and Controls and selects One, the page
			// before it. The log then holds the validation, the selection, the TabChange and the
			// collection change, in that order.
			Assert.Equal(new[] { "ValidateTabClosing Two", "SelectedTabIndex", "TabChange One", "TabPagesCollection" }, events);
		}

		[Fact]
		public void MultiLineTabsFitTheirRowsAndTheSelectedRowMovesNextToThePages()
		{
			TabControlEx tabs = TabControl(TabsFitting.MultiLine, "First long title", "Second long title", "Third long title", "Fourth long title", "Fifth");
			foreach (TabPageEx page in tabs.TabPages)
			{
				Rectangle tab = TabRectangle(page);
				// Each tab must fit within the control's width, so the long titles have to wrap
				// into rows.
				Assert.True(tab.Left >= 0 && tab.Right <= tabs.Width, page.Title + " " + tab);
			}
			TabPageEx fifth = tabs.TabPages[4];
			// Before any selection, the fifth tab's row ends above the first tab's top, and the
			// first page starts below its tab.
			Assert.True(TabRectangle(fifth).Bottom <= TabRectangle(tabs.TabPages[0]).Top, "the fifth tab stands in a row behind the first");
			Assert.True(tabs.TabPages[0].Top >= TabRectangle(tabs.TabPages[0]).Bottom);

			Click(tabs, Centre(TabRectangle(fifth)));
			tabs.Refresh();
			Assert.Same(fifth, tabs.SelectedTab);
			// Selecting the fifth tab moves its row to the front, nearest the pages, ending within
			// 2 pixels of its page's top.
			Assert.True(TabRectangle(fifth).Bottom > TabRectangle(tabs.TabPages[0]).Bottom, "the fifth tab's row is in front");
			Assert.True(TabRectangle(fifth).Bottom <= fifth.Top + 2);
		}
	}
}
