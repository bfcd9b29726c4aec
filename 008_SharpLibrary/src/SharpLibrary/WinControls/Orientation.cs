namespace SharpLibrary.WinControls
{
    /// <summary>
    /// Describes the orientation of a control
    /// </summary>
    public enum Orientation
    {
        /// <summary>
        /// Inside SharpLibrary.WinControls this Orientation hides System.Windows.Forms.Orientation.
        /// Code in this namespace that needs the framework type must qualify it. Vertical is the
        /// zero value, so an unset field of this type is Vertical.
        /// </summary>
        Vertical,

        /// <summary>
        /// Horizontal is 1. Converting between this enum and another orientation enum by number,
        /// rather than by name, would give the wrong member.
        /// </summary>
        Horizontal,
    }
}
