/*
 * Declares callbacks that return, through out parameters, the text or image index for a given item
 * and sub-item.
 */
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
    #region PromptListView Supporting Declarations

    public delegate void QueryItemTextHandler(int item, int subItem, out string text);

    public delegate void QueryItemImageHandler(int item, int subItem, out int imageIndex);
    #endregion //PromptListView Supporting Declarations

    #region PromptListView Class

    #endregion //PromptListView Class
}
