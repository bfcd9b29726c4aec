using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using SharpLibrary.WinControls;
using Xunit;

namespace SharpLibrary.Tests
{
	/// <summary>
	/// The entry controls built on the library's base classes, on a shown form, typed into and
	/// left the way a user does.
	/// </summary>
	public class EntryControlsTests : IDisposable
	{
		private readonly Form form = new Form { ClientSize = new Size(400, 200), StartPosition = FormStartPosition.Manual, Location = Point.Empty };

		public EntryControlsTests()
		{
			form.Show();
		}

		public void Dispose()
		{
			form.Dispose();
		}

		private static void Call(Control control, string method, params object[] args)
		{
			control.GetType().GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(control, args);
		}

		[Fact]
		public void NullableDateTimePickerShowsItsNullDateAndTheDeleteKeyClearsTheDate()
		{
			NullableDateTimePicker picker = new NullableDateTimePicker { NullDateString = "(no date)", Format = DateTimePickerFormat.Custom, CustomFormat = "yyyy-MM-dd" };
			form.Controls.Add(picker);
			int changes = 0;
			picker.ValueChange += (sender, e) => changes++;

			picker.Value = null;
			Assert.Null(picker.Value);
			Assert.Equal("(no date)", picker.Text);

			picker.Value = new DateTime(2024, 5, 17);
			Assert.Equal(new DateTime(2024, 5, 17), picker.Value);
			Assert.Equal("2024-05-17", picker.Text);

			Call(picker, "OnKeyDown", new KeyEventArgs(Keys.Delete));
			Assert.Null(picker.Value);
			Assert.Equal("(no date)", picker.Text);
			Assert.Equal(2, changes);

			picker.Value = DBNull.Value;
			picker.NullDateString = "none";
			Assert.Equal("none", picker.Text);

			picker.Value = new DateTime(2024, 5, 18);
			picker.AllowDeleteKeyToSetNullDate = false;
			Call(picker, "OnKeyDown", new KeyEventArgs(Keys.Delete));
			Assert.Equal(new DateTime(2024, 5, 18), picker.Value);
		}
	}
}
