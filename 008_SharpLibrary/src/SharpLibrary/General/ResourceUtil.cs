using System;
using System.Drawing;
using System.Resources;

namespace SharpLibrary.General
{
	/// <summary>
	/// Reads the bitmaps embedded in the library's resources.
	/// </summary>
	public class ResourceUtil
	{
		private ResourceUtil()
		{
		}

		/// <summary>
		/// The bitmap named name in the resources baseName of the type's assembly.
		/// </summary>
		public static Bitmap LoadBitmapResource(Type assemblyType, string baseName, string name)
		{
			return (Bitmap)new ResourceManager(baseName, assemblyType.Assembly).GetObject(name);
		}
	}
}
