/*
 * Sets an object's property by name through TypeDescriptor. This means properties added by type
 * description providers count too, not only those found by plain reflection.
 */
using System.ComponentModel.Design;
using System.ComponentModel;

namespace SharpLibrary.General
{
	public class DesignUtil
	{
		private DesignUtil() { }

		public static void SetProperty( object obj, string propertyName, object newValue )
		{
			PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties( obj );
			// The indexer returns null for an unknown name, so SetValue below then throws
			// NullReferenceException.
			PropertyDescriptor descriptor = pdc[propertyName];

			descriptor.SetValue( obj, newValue );
		}

		public static void SetIntegerProperty( object obj, string propertyName, int newValue )
		{
			PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties( obj );
			PropertyDescriptor descriptor = pdc[propertyName];

			// The int is boxed to object here, so this behaves like SetProperty.
			descriptor.SetValue( obj, newValue );
		}
	}
}
