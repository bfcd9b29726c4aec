using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using System.Security.Permissions;

using SharpLibrary.Win32;
using System.Security;

namespace SharpLibrary.WinControls
{   
    /// <summary>
    /// Designer class to represent a combo box item
    /// </summary>
    public class FontItem : IComparable
    {
        #region Fields
        /// <summary>
        /// Starts empty rather than null so ToString and CompareTo have a string when the
        /// parameterless constructor is used.
        /// </summary>
        private string fontFamily = string.Empty;
        private FontType fontType;
        private bool symbol;
        #endregion
       

        #region Constructors
        /// <summary>
        /// Class constructor
        /// </summary>
        public FontItem()
        {
        }

        /// <summary>
        /// Class constructor
        /// </summary>
        /// <param name="fontFamily"></param>
        /// <param name="fontType"></param>
        /// <param name="symbol"></param>
        public FontItem(string fontFamily, FontType fontType, bool symbol)
        {
            this.fontFamily = fontFamily;
            this.fontType = fontType;
            this.symbol = symbol;
        }
        #endregion

        #region Override ToString
        /// <summary>
        /// Return the value as its string
        /// </summary>
        /// <returns></returns>
        public override string ToString () 
        {
            // The family name is what a combo box shows for this item.
            return fontFamily;
        }
        #endregion

        #region Properties
        /// <summary>
        /// The name of the font family
        /// </summary>
        public string FontFamily
        {
            get
            {
                return fontFamily;
            }
            set
            {
                fontFamily = value;
            }
        }

        /// <summary>
        /// The type of the font
        /// </summary>
        public FontType FontType
        {
            get
            {
                return fontType;
            }
            set
            {
                fontType = value;
            }
        }

        /// <summary>
        /// Symbol fonts have this be true
        /// </summary>
        public bool Symbol
        {
            get
            {
                return symbol;
            }
            set
            {
                symbol = value;
            }
        }
        #endregion

        #region IComparable Members

        /// <summary>
        /// Compare one value to another
        /// </summary>
        /// <param name="obj"></param>
        /// <returns></returns>
        public int CompareTo(object obj)
        {
            // Orders items by family name against the other object's ToString, so it can be
            // compared with plain strings as well as other FontItem objects; a null argument
            // throws.
            return string.Compare(this.fontFamily, obj.ToString());
        }

        #endregion
    }

   
}
