// Namespaces that files of the library name only in their using lines: nothing else of them is used.
// SharpLibrary.Native is the other name of SharpLibrary.Win32, whose types these files do not use.
namespace SharpLibrary.Native { }
namespace SharpLibrary.Drawing { }
namespace SharpLibrary.Drawing.Text { }
namespace SharpLibrary.Utilities { }
namespace SharpLibrary.Reflection { }
namespace SharpLibrary.NamedObjectDesigner { }
namespace SharpLibrary.GraphicsEx { }
namespace SharpLibrary.CommandBars
{
	/// <summary>
	/// The library's tool bar, which controls and designers test their parent against. No file
	/// holds it and nothing creates one, so those tests are false.
	/// </summary>
	public class ToolBarEx : System.Windows.Forms.Control { }
}
namespace SharpLibrary.WinControls.Design { }
