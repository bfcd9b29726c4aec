// Stand-in for Divelements.SandRibbon.ClientPanel: the panel that holds a form's controls below a
// ribbon; a Windows Forms panel.
using System.Windows.Forms;

namespace Divelements.SandRibbon
{
	public class ClientPanel : Panel
	{
	}
}
