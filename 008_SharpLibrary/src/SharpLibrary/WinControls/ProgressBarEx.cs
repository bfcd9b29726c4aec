using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using SharpLibrary.Reflection;
using SharpLibrary.Native;

namespace SharpLibrary.WinControls
{
	#region Public Declarations
	/// <summary>
	/// Defines the ProgressBarEx control properties that raise a PropertyChange event when changed
	/// </summary>
	public enum ProgressBarExProperty
	{
		/// <summary>
		/// Members take implicit values in declaration order, so new members belong at the end,
		/// after DrawGDIPlusSeparatorLines.
		/// </summary>
		ProgressBarType,

		BackgroundColor,

		ForegroundColor,

		BorderColor,

		BackgroundBitmap,

		ForegroundBitmap,

		GradientStartColor,

		GradientMiddleColor,

		GradientEndColor,

		GradientTubeColor,

		WaitingGradientBackColor,

		WaitingGradientForeColor,

		WaitingGradientTubeColor,

		/// <summary>
		/// The Waiting members (colors, size, speed and step) apply to the waiting bar types in
		/// ProgressBarType.
		/// </summary>
		WaitingGradientSize,

		WaitingSpeed,

		WaitingStep,

		Smooth,

		Enable3DBorder,

		Border3DStyle,

		Step,

		/// <summary>
		/// Minimun and Maximun are spelled this way in the enum. Renaming them changes the public
		/// names that handlers compare against.
		/// </summary>
		Minimun,

		Maximun,

		ShowProgressText,

		ProgressText,

		ProgressTextHiglightColor,

		ProgressTextColor,

		Orientation,
        
        /// <summary>
        /// GradientTubeBackColor and DrawGDIPlusSeparatorLines come after Orientation, so their
        /// values stay above all the earlier members.
        /// </summary>
        GradientTubeBackColor,

        DrawGDIPlusSeparatorLines,
	}

	/// <summary>
	/// ProgressBarEx Delegate for PropertyChange event
	/// </summary>
	public delegate void ProgressBarExPropertyChangeEventHandler(ProgressBarEx progressBar, ProgressBarExProperty prop);

	/// <summary>
	/// ProgressBarEx Delegate for ValueChange event
	/// </summary>
	public delegate void ProgressBarExValueChangeEventHandler(ProgressBarEx progressBar, int value);

	/// <summary>
	/// Enumerates the different progress bar types
	/// </summary>
	public enum ProgressBarType
	{
		/// <summary>
		/// Standard is the zero value and so the default bar type.
		/// </summary>
		Standard,

		Bitmap,

		TwoColorGradient,

		ThreeColorGradient,

		WaitingGradient,

		GradientTube,

		WaitingGradientTube,

		XPTheme,

        /// <summary>
        /// GDIPlusGradient is the last type; a new type added after it keeps the existing values.
        /// </summary>
        GDIPlusGradient,
	}
	#endregion //Public Declarations

	#region ProgressBarEx Class
	/// <summary>
	/// The library's progress bar. Its property enum and delegates name it, and the tool bar
	/// item editor tests a control against it; no file uses more of it.
	/// </summary>
	[ToolboxItem(true)]
	public class ProgressBarEx : ProgressBar
	{
	}
	#endregion //ProgressBarEx Class
}
