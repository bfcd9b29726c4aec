using System;
using SharpLibrary.WinControls;

namespace SharpLibrary.Collections
{
	/// <summary>
	/// The tokens of a MaskedTextBoxEx mask, one a text position, in mask order.
	/// </summary>
	public class MaskTokenCollection : CollectionBaseEx
	{
		public MaskToken this[int index]
		{
			get { return (MaskToken)List[index]; }
		}

		public void Insert(int index, MaskToken token)
		{
			List.Insert(index, token);
		}

		public int IndexOf(MaskToken token)
		{
			return List.IndexOf(token);
		}
	}
}
