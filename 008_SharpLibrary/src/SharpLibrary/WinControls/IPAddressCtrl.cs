using System;
using System.Drawing.Design;
using System.Windows.Forms;
using System.ComponentModel.Design;
using System.Security.Permissions;

#region AdvancedIPAddressControl namespace

namespace SharpLibrary.WinControls
{
    #region Supporting Declarations

    // Enumeration containing the different properties of IPAddressCtrl that
    // raise a PropertyChanged event when changed
    public enum IPAddressCtrlProperty
    {
        // Properties of FieldRange struct > FirstField
        FirstFieldRange,
        // Properties of FieldRange struct > SecondField
        SecondFieldRange,
        // Properties of FieldRange struct > ThirdField
        ThirdFieldRange,
        // Properties of FieldRange struct > FourthField
        FourthFieldRange,
        // Properties of IPAddress struct > Address
        AddressString,
    }

    /// Delegate implementation for IPAddressCtrl class
    /// <remarks> ipAddressCtrl used to refer the class (IPAddressCtrl) that raised the event 
    /// (this is used to access the properties of IPAddressCtrl class) </remarks>
    /// <remarks> prop used to store a value which determines the corresponding property of the class 
    /// that raised the event </remarks>
    public delegate void IPAddressCtrlPropertyChangeEventHandler(IPAddressCtrl ipAddressCtrl, IPAddressCtrlProperty prop);

    /// <summary>
    /// The four fields of an IP address, as AddressChangeEventArgs names the one that changed.
    /// </summary>
    public enum AddressField
    {
        First,
        Second,
        Third,
        Fourth
    }
    #endregion //Supporting Declarations

    /// <summary>
    /// A control for entering an IP address. Its property enum and delegate name it; no file
    /// uses more of it.
    /// </summary>
    [System.ComponentModel.ToolboxItem(true)]
    public class IPAddressCtrl : ControlEx
    {
    }
}
#endregion AdvancedIPAddressControl namespace
