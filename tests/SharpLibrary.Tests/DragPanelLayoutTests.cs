using System.Drawing;
using System.Windows.Forms;
using System.Xml;
using Dundas.Charting.WinControl;
using SharpLibrary.WinControls;
using Xunit;

namespace SharpLibrary.Tests
{
	/// <summary>
	/// DragPanelLayout lays its panels out in columns and saves and loads that layout, with the
	/// charts on its panels.
	/// </summary>
	public class DragPanelLayoutTests
	{
		[Fact]
		public void ALoadedLayoutGivesThePanelsAndTheirChartsTheSavedSizesColumnsAndLooks()
		{
			using (Form form = new Form { ClientSize = new Size(600, 400) })
			{
				DragPanelLayout layout = new DragPanelLayout { Dock = DockStyle.Fill };
				form.Controls.Add(layout);
				DragPanel calls = new DragPanel { Name = "Calls", Size = new Size(150, 100) };
				Chart chart = new Chart { Name = "CallsChart", Dock = DockStyle.Fill, BackColor = Color.Pink };
				calls.Controls.Add(chart);
				DragPanel notes = new DragPanel { Name = "Notes", Size = new Size(180, 80) };
				DragPanel tasks = new DragPanel { Name = "Tasks", Size = new Size(120, 60) };
				layout.AddDragPanel(calls, 0);
				layout.AddDragPanel(notes, 1);
				layout.AddDragPanel(tasks, 0);
				form.Show();

				// column 0 holds Calls over Tasks, column 1 starts 10 pixels right of it
				Assert.Equal(new Rectangle(10, 10, 150, 100), calls.Bounds);
				Assert.Equal(new Rectangle(10, 120, 120, 60), tasks.Bounds);
				Assert.Equal(new Rectangle(170, 10, 180, 80), notes.Bounds);

				XmlDocument saved = layout.SaveLayout();
				notes.Size = new Size(300, 50);
				notes.cindex = 0;
				chart.BackColor = Color.Red;
				layout.LoadLayout(saved);

				Assert.Equal(new Rectangle(170, 10, 180, 80), notes.Bounds);
				Assert.Equal(1, notes.cindex);
				Assert.Equal(Color.Pink.ToArgb(), chart.BackColor.ToArgb());
			}
		}
	}
}
