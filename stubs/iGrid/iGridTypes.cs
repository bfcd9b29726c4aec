// Stand-in for the TenTec iGrid for .NET (TenTec.Windows.iGridLib), which no registry serves: the enums,
// styles, settings objects and event arguments that the project's grids use. Only the members called.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace TenTec.Windows.iGridLib
{
	public enum iGActions { GoNextRow, GoPrevRow, GoNextPage, GoPrevPage, SelectAll, UserScrollFirstRow, GoFirstRow, SortColAscending, UserSelectRowOrToggleExpandCollapse }
	public enum iGRowType { Normal, AutoGroupRow }
	public enum iGSortType { ByText, ByValue, None }
	public enum iGBorderStyle { None, Flat, Flat3D, Sunken, Skinned3D }
	public enum iGControlPaintAppearance { Flat, Office2003, Office2007, StandardWithBorder, StyleXP2003 }
	public enum iGContentAlignment { MiddleLeft, MiddleCenter, MiddleRight }
	public enum iGRowResizeMode { None, Disabled }
	public enum iGSelectionMode { One, MultiExtended }
	public enum iGGridLinesMode { Both, Horizontal, None }
	public enum iGScrollBarVisibility { Automatic, Never }
	/// <summary>A three-state flag of a style; NotSet leaves the grid's own setting.</summary>
	public enum iGBool { True, False, NotSet }
	/// <summary>What a cell shows: its text, its image of the grid's ImageList, or both.</summary>
	[Flags]
	public enum iGCellFlags { DisplayText = 1, DisplayImage = 4 }

	/// <summary>How the cells of a column (or the row text) are shown and edited.</summary>
	public class iGCellStyle
	{
		internal iGCellStyle() { }
		public iGCellStyle(bool empty) { }

		/// <summary>Composite format for the cell text, e.g. "{0}", applied with FormatProvider.</summary>
		public string FormatString { get; set; }
		public IFormatProvider FormatProvider { get; set; }
		public iGContentAlignment TextAlign { get; set; }
		public iGContentAlignment ImageAlign { get; set; }
		public Color ForeColor { get; set; }
		public iGBool ReadOnly { get; set; } = iGBool.NotSet;
		public iGBool SingleClickEdit { get; set; } = iGBool.NotSet;
	}

	public class iGColHdrStyle
	{
		internal iGColHdrStyle() { }
		public iGColHdrStyle(bool empty) { }
	}

	/// <summary>The settings new columns start from.</summary>
	public class iGColPattern
	{
		public iGCellStyle CellStyle { get; set; } = new iGCellStyle();
		public iGColHdrStyle ColHdrStyle { get; set; } = new iGColHdrStyle();
	}

	/// <summary>The settings new rows start from.</summary>
	public class iGRowPattern
	{
		public int Height { get; set; } = 18;
	}

	/// <summary>The cell style of the row text shown in group rows.</summary>
	public class iGRowTextCol
	{
		public iGCellStyle CellStyle { get; set; } = new iGCellStyle();
	}

	public class iGHeader
	{
		private readonly iGrid grid;
		private int height = 20;
		private bool visible = true;

		internal iGHeader(iGrid grid) { this.grid = grid; }

		public int Height { get { return height; } set { height = value; grid.LayoutChanged(); } }
		public bool Visible { get { return visible; } set { visible = value; grid.LayoutChanged(); } }
		/// <summary>Whether a click on a column header sorts by that column.</summary>
		public bool AllowPress { get; set; } = true;
	}

	/// <summary>The band above the header where column headers are dropped to group the rows by them.</summary>
	public class iGGroupBox
	{
		private readonly iGrid grid;
		private bool visible;

		internal iGGroupBox(iGrid grid) { this.grid = grid; }

		public bool Visible { get { return visible; } set { visible = value; grid.LayoutChanged(); } }
		public int Height { get { return grid.Font.Height + 16; } }
	}

	public class iGPenStyle
	{
		public Color Color { get; set; } = SystemColors.ControlLight;
	}

	public class iGGridLines
	{
		public iGGridLinesMode Mode { get; set; }
		public iGPenStyle Horizontal { get; } = new iGPenStyle();
	}

	public class iGScrollBarSettings
	{
		public iGControlPaintAppearance Appearance { get; set; }
		public double Opacity { get; set; } = 1;
	}

	public class iGScrollBar
	{
		private readonly iGrid grid;
		private iGScrollBarVisibility visibility;

		internal iGScrollBar(iGrid grid) { this.grid = grid; }

		public iGScrollBarVisibility Visibility { get { return visibility; } set { visibility = value; grid.LayoutChanged(); } }
	}

	public class iGTreeLines
	{
		public Color Color { get; set; }
	}

	public class iGAfterCommitEditEventArgs : EventArgs
	{
		internal iGAfterCommitEditEventArgs(int rowIndex, int colIndex) { RowIndex = rowIndex; ColIndex = colIndex; }
		public int RowIndex { get; }
		public int ColIndex { get; }
	}

	public class iGRequestEditEventArgs : EventArgs
	{
		internal iGRequestEditEventArgs(int rowIndex, int colIndex) { RowIndex = rowIndex; ColIndex = colIndex; }
		public int RowIndex { get; }
		public int ColIndex { get; }
		/// <summary>Set False to keep the grid from opening its editor.</summary>
		public bool DoDefault { get; set; } = true;
	}

	public class iGColHdrMouseEnterLeaveEventArgs : EventArgs
	{
		internal iGColHdrMouseEnterLeaveEventArgs(int colIndex) { ColIndex = colIndex; }
		public int ColIndex { get; }
	}

	public class iGColHdrMouseUpEventArgs : EventArgs
	{
		internal iGColHdrMouseUpEventArgs(int colIndex, Rectangle bounds, MouseButtons button) { ColIndex = colIndex; Bounds = bounds; Button = button; }
		public int ColIndex { get; }
		/// <summary>The header's rectangle in the grid's client coordinates.</summary>
		public Rectangle Bounds { get; }
		public MouseButtons Button { get; }
	}

	/// <summary>Raised for each cell as it is drawn; the handler may change its colours and font.</summary>
	public class iGCellDynamicFormattingEventArgs : EventArgs
	{
		internal iGCellDynamicFormattingEventArgs(int rowIndex, int colIndex, Color backColor, Color foreColor, Font font)
		{
			RowIndex = rowIndex; ColIndex = colIndex; BackColor = backColor; ForeColor = foreColor; Font = font;
		}
		public int RowIndex { get; }
		public int ColIndex { get; }
		public Color BackColor { get; set; }
		public Color ForeColor { get; set; }
		public Font Font { get; set; }
	}

	public class iGCellMouseEnterLeaveEventArgs : EventArgs
	{
		internal iGCellMouseEnterLeaveEventArgs(int rowIndex, int colIndex) { RowIndex = rowIndex; ColIndex = colIndex; }
		public int RowIndex { get; }
		public int ColIndex { get; }
	}

	public class iGCellMouseDownEventArgs : EventArgs
	{
		internal iGCellMouseDownEventArgs(int rowIndex, int colIndex) { RowIndex = rowIndex; ColIndex = colIndex; }
		public int RowIndex { get; }
		public int ColIndex { get; }
		/// <summary>Set False to skip the grid's own handling of the press (current cell, selection).</summary>
		public bool DoDefault { get; set; } = true;
	}

	public class iGCellMouseMoveEventArgs : EventArgs
	{
		internal iGCellMouseMoveEventArgs(int rowIndex, int colIndex, Point mousePos) { RowIndex = rowIndex; ColIndex = colIndex; MousePos = mousePos; }
		public int RowIndex { get; }
		public int ColIndex { get; }
		/// <summary>The pointer in the grid's client coordinates.</summary>
		public Point MousePos { get; }
	}
}
