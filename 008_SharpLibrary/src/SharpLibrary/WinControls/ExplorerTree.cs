using System;
using System.ComponentModel;
using System.IO;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// What an ExplorerTree node stands for: its folder, and the overlays the shell draws on its
	/// icon.
	/// </summary>
	public class TreeNodeData
	{
		private string path;
		private bool hasShareOverlay;
		private bool hasLinkOverlay;

		public TreeNodeData(string path, bool hasShareOverlay, bool hasLinkOverlay)
		{
			this.path = path;
			this.hasShareOverlay = hasShareOverlay;
			this.hasLinkOverlay = hasLinkOverlay;
		}

		/// <summary>
		/// The folder is shared.
		/// </summary>
		public bool HasShareOverlay
		{
			get { return hasShareOverlay; }
		}

		/// <summary>
		/// The folder is a link to another.
		/// </summary>
		public bool HasLinkOverlay
		{
			get { return hasLinkOverlay; }
		}

		public string GetPath()
		{
			return path;
		}
	}

	/// <summary>
	/// A tree of the machine's folders: its drives (the file system's root and the home folder
	/// off Windows) with the folders in them, read when a node is first expanded. Each node's Tag
	/// is its TreeNodeData; on Windows its ImageIndex is its icon in the shell's SystemImageList.
	/// </summary>
	[ToolboxItem(true)]
	public class ExplorerTree : TreeViewEx
	{
		#region Shell
		private const int SHGFI_SYSICONINDEX = 0x4000;
		private const int SHGFI_SMALLICON = 0x1;
		private const int SHGFI_ATTRIBUTES = 0x800;
		private const int SFGAO_LINK = 0x10000;
		private const int SFGAO_SHARE = 0x20000;

		[StructLayout(LayoutKind.Sequential, CharSet = CharSet.Auto)]
		private struct SHFILEINFO
		{
			public IntPtr hIcon;
			public int iIcon;
			public int dwAttributes;
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
			public string szDisplayName;
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 80)]
			public string szTypeName;
		}

		[DllImport("shell32.dll", CharSet = CharSet.Auto)]
		private static extern IntPtr SHGetFileInfo(string pszPath, int dwFileAttributes, ref SHFILEINFO psfi, int cbFileInfo, int uFlags);

		/// <summary>
		/// The shell's icon index and attributes of the path; off Windows there are none.
		/// </summary>
		private static IntPtr GetFileInfo(string path, int flags, out SHFILEINFO info)
		{
			info = new SHFILEINFO();
			if (!OSVersion.IsWindows())
				return IntPtr.Zero;
			return SHGetFileInfo(path, 0, ref info, Marshal.SizeOf(typeof(SHFILEINFO)), flags);
		}
		#endregion

		private const string PENDING = "...";

		public ExplorerTree()
		{
			HideSelection = false;
		}

		/// <summary>
		/// The shell's image list of small icons that the nodes' ImageIndex refer to; zero off
		/// Windows.
		/// </summary>
		[Browsable(false)]
		public IntPtr SystemImageList
		{
			get
			{
				SHFILEINFO info;
				return GetFileInfo(Path.GetPathRoot(Environment.SystemDirectory), SHGFI_SYSICONINDEX | SHGFI_SMALLICON, out info);
			}
		}

		/// <summary>
		/// Creates the window and the drive nodes before the tree is first shown.
		/// </summary>
		public void ForceCreateHandle()
		{
			if (!IsHandleCreated)
				CreateHandle();
		}

		protected override void OnHandleCreated(EventArgs e)
		{
			base.OnHandleCreated(e);
			if (Nodes.Count == 0 && !DesignMode)
			{
				if (OSVersion.IsWindows())
				{
					foreach (string drive in Directory.GetLogicalDrives())
						Nodes.Add(CreateNode(drive, drive));
				}
				else
				{
					Nodes.Add(CreateNode("/", "/"));
					string home = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
					Nodes.Add(CreateNode(home, Path.GetFileName(home)));
				}
			}
		}

		/// <summary>
		/// Reads the folders of a node the first time it opens.
		/// </summary>
		protected override void OnBeforeExpand(TreeViewCancelEventArgs e)
		{
			base.OnBeforeExpand(e);
			TreeNode node = e.Node;
			if (node.Nodes.Count != 1 || node.Nodes[0].Tag != null)
				return;

			node.Nodes.Clear();
			try
			{
				string[] folders = Directory.GetDirectories(((TreeNodeData)node.Tag).GetPath());
				Array.Sort(folders, StringComparer.CurrentCultureIgnoreCase);
				foreach (string folder in folders)
				{
					if ((File.GetAttributes(folder) & FileAttributes.Hidden) == 0)
						node.Nodes.Add(CreateNode(folder, Path.GetFileName(folder)));
				}
			}
			catch (IOException)
			{
			}
			catch (UnauthorizedAccessException)
			{
			}
		}

		/// <summary>
		/// A node for the folder, with a placeholder child until it is expanded.
		/// </summary>
		private TreeNode CreateNode(string path, string text)
		{
			SHFILEINFO info;
			GetFileInfo(path, SHGFI_SYSICONINDEX | SHGFI_SMALLICON | SHGFI_ATTRIBUTES, out info);
			TreeNode node = new TreeNode(text);
			node.Tag = new TreeNodeData(path, (info.dwAttributes & SFGAO_SHARE) != 0, (info.dwAttributes & SFGAO_LINK) != 0);
			node.ImageIndex = node.SelectedImageIndex = OSVersion.IsWindows() ? info.iIcon : -1;
			node.Nodes.Add(PENDING);
			return node;
		}
	}
}
