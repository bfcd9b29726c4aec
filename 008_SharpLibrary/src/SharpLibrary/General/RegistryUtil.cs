using Microsoft.Win32;

namespace SharpLibrary.General
{
	/// <summary>
	/// Keeps string values under a key (the category) of a registry hive.
	/// </summary>
	public class RegistryUtil
	{
		private RegistryUtil()
		{
		}

		/// <summary>
		/// The value, or defaultValue when the key or the value is missing.
		/// </summary>
		public static string ReadFromRegistry(RegistryKey hive, string category, string name, string defaultValue)
		{
			using (RegistryKey key = hive.OpenSubKey(category))
			{
				return key != null ? (string)key.GetValue(name, defaultValue) : defaultValue;
			}
		}

		public static void WriteToRegistry(RegistryKey hive, string category, string name, string value)
		{
			using (RegistryKey key = hive.CreateSubKey(category))
			{
				key.SetValue(name, value);
			}
		}
	}
}
