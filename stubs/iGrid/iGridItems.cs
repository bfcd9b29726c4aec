// Stand-in for the TenTec iGrid for .NET (TenTec.Windows.iGridLib), which no registry serves: its columns,
// rows, cells and their collections. Columns and cells are found by index or by key, keys without regard
// to case. Only the members the project calls.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Xml.Linq;

namespace TenTec.Windows.iGridLib
{
	public class iGCol
	{
		internal readonly iGrid grid;
		internal int index;
		/// <summary>Set directly only while the grid lays itself out.</summary>
		internal int width = 100;
		private string text = "";
		private bool visible = true;

		internal iGCol(iGrid grid, int index, string key, string text)
		{
			this.grid = grid; this.index = index; Key = key; this.text = text ?? "";
		}

		/// <summary>The name cells are looked up by; compared without regard to case.</summary>
		public string Key { get; set; }
		public string Text { get { return text; } set { text = value ?? ""; grid.Repaint(); } }
		public bool Visible { get { return visible; } set { visible = value; grid.LayoutChanged(); } }
		public int Width { get { return width; } set { width = Math.Max(0, value); grid.LayoutChanged(); } }
		public int MinWidth { get; set; }
		/// <summary>0 sets no limit.</summary>
		public int MaxWidth { get; set; }
		public bool AllowSizing { get; set; } = true;
		public bool AllowMoving { get; set; } = true;
		public bool AllowGrouping { get; set; } = true;
		/// <summary>Whether the cells of this column are highlighted in selected rows.</summary>
		public bool IncludeInSelect { get; set; } = true;
		public iGSortType SortType { get; set; }
		public iGCellStyle CellStyle { get; set; } = new iGCellStyle();
		/// <summary>Fits the width to the header text and the text of every cell.</summary>
		public void AutoWidth() { grid.AutoWidth(this); }

		internal int Clamp(int w)
		{
			if (MaxWidth > 0 && w > MaxWidth) w = MaxWidth;
			return Math.Max(w, Math.Max(MinWidth, 4));
		}
	}

	public class iGCell
	{
		internal readonly iGRow row;
		internal readonly iGCol col;
		private object value;
		private iGContentAlignment? textAlign;

		internal iGCell(iGRow row, iGCol col) { this.row = row; this.col = col; }

		public object Value { get { return value; } set { this.value = value; row.grid.Repaint(); } }
		/// <summary>A second value of the caller's own; a ByValue column sorts by it where it is set.</summary>
		public object AuxValue { get; set; }
		public int ImageIndex { get; set; } = -1;
		public iGCellFlags Flags { get; set; } = iGCellFlags.DisplayText | iGCellFlags.DisplayImage;
		public iGContentAlignment TextAlign { get { return textAlign ?? Style.TextAlign; } set { textAlign = value; row.grid.Repaint(); } }

		/// <summary>The value as shown: formatted by the column's FormatString and FormatProvider, "" for Nothing and DBNull.</summary>
		public string Text
		{
			get
			{
				if (value == null || value is DBNull) return "";
				iGCellStyle s = Style;
				if (!string.IsNullOrEmpty(s.FormatString)) return string.Format(s.FormatProvider, s.FormatString, value);
				return Convert.ToString(value, CultureInfo.CurrentCulture);
			}
		}

		public string ColKey { get { return col == null ? null : col.Key; } }
		public int RowIndex { get { return row.index; } }
		public Font EffectiveFont { get { return row.grid.Font; } }
		/// <summary>Where the text is drawn, in the grid's client coordinates; empty while the cell is not shown.</summary>
		public Rectangle TextBounds { get { return row.grid.TextBounds(this); } }

		internal iGCellStyle Style { get { return col == null ? row.grid.RowTextCol.CellStyle : col.CellStyle; } }
		internal object SortValue { get { return AuxValue ?? value; } }
	}

	public class iGRow
	{
		internal readonly iGrid grid;
		internal int index;
		internal bool selected, expanded = true;
		internal readonly List<iGCell> cells = new List<iGCell>();
		private iGCell rowTextCell;
		private bool visible = true;
		private int height;

		internal iGRow(iGrid grid, iGRowType type, int height)
		{
			this.grid = grid; Type = type; this.height = height; Cells = new iGRowCellCollection(this);
		}

		public iGRowCellCollection Cells { get; }
		public iGRowType Type { get; internal set; }
		/// <summary>0 for the first grouping level; rows under n grouping columns have level n.</summary>
		public int Level { get; internal set; }
		public object Tag { get; set; }
		public int Index { get { return index; } }
		public int Height { get { return height; } set { height = value; grid.LayoutChanged(); } }
		public bool Visible { get { return visible; } set { if (visible != value) { visible = value; grid.RowsChanged(); } } }
		public bool Selected { get { return selected; } set { grid.SetSelected(this, value); } }
		/// <summary>The text of the row as a whole: the caption of a group row.</summary>
		public iGCell RowTextCell { get { return rowTextCell ?? (rowTextCell = new iGCell(this, null)); } }

		public void EnsureVisible() { grid.EnsureVisible(this); }

		internal iGCell GetCell(int colIndex)
		{
			while (cells.Count <= colIndex) cells.Add(new iGCell(this, grid.cols[cells.Count]));
			return cells[colIndex];
		}
	}

	public class iGRowCellCollection
	{
		private readonly iGRow row;
		internal iGRowCellCollection(iGRow row) { this.row = row; }
		public iGCell this[int colIndex] { get { return row.GetCell(colIndex); } }
		public iGCell this[string colKey] { get { return row.GetCell(row.grid.FindCol(colKey).index); } }
	}

	public class iGCellCollection
	{
		private readonly iGrid grid;
		internal iGCellCollection(iGrid grid) { this.grid = grid; }
		public iGCell this[int rowIndex, int colIndex] { get { return grid.rows[rowIndex].Cells[colIndex]; } }
		public iGCell this[int rowIndex, string colKey] { get { return grid.rows[rowIndex].Cells[colKey]; } }
	}

	public class iGRowCollection : IEnumerable<iGRow>
	{
		private readonly iGrid grid;
		internal iGRowCollection(iGrid grid) { this.grid = grid; }

		public int Count { get { return grid.rows.Count; } }
		public iGRow this[int index] { get { return grid.rows[index]; } }
		public iGRow Add() { return grid.InsertRow(grid.rows.Count, iGRowType.Normal); }
		public void AddRange(int count) { for (int i = 0; i < count; i++) Add(); }
		public iGRow Insert(int index) { return grid.InsertRow(index, iGRowType.Normal); }
		public void RemoveAt(int index) { grid.RemoveRowAt(index); }
		public void Clear() { grid.ClearRows(); }
		public IEnumerator<iGRow> GetEnumerator() { return grid.rows.GetEnumerator(); }
		IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
	}

	public class iGColCollection : IEnumerable<iGCol>
	{
		private readonly iGrid grid;
		internal iGColCollection(iGrid grid) { this.grid = grid; }

		public int Count { get { return grid.cols.Count; } }
		public iGCol this[int index] { get { return grid.cols[index]; } }
		public iGCol this[string key] { get { return grid.FindCol(key); } }
		public iGCol Add() { return grid.AddCol(null, null); }
		public iGCol Add(string key, string text) { return grid.AddCol(key, text); }
		public void AddRange(int count) { for (int i = 0; i < count; i++) Add(); }
		public void Clear() { grid.ClearCols(); }
		public IEnumerator<iGCol> GetEnumerator() { return grid.cols.GetEnumerator(); }
		IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
	}

	/// <summary>The selected rows in row order.</summary>
	public class iGSelectedRowCollection : IEnumerable<iGRow>
	{
		private readonly iGrid grid;
		internal iGSelectedRowCollection(iGrid grid) { this.grid = grid; }

		public int Count { get { return grid.SelectedList().Count; } }
		public iGRow this[int index] { get { return grid.SelectedList()[index]; } }
		public IEnumerator<iGRow> GetEnumerator() { return new List<iGRow>(grid.SelectedList()).GetEnumerator(); }
		IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
	}

	/// <summary>The columns the rows are grouped by, outermost first; Group() applies them.</summary>
	public class iGGroupObject
	{
		internal readonly List<iGCol> cols = new List<iGCol>();
		public int Count { get { return cols.Count; } }
		public void Clear() { cols.Clear(); }
	}

	/// <summary>The column layout (order, widths, visibility, sorting, grouping) as text, to save and restore.</summary>
	public class iGLayoutObject
	{
		private readonly iGrid grid;
		internal iGLayoutObject(iGrid grid) { this.grid = grid; }

		public string Text
		{
			get
			{
				XElement x = new XElement("Layout");
				foreach (iGCol c in grid.order)
					x.Add(new XElement("Col", new XAttribute("Key", KeyOf(c)), new XAttribute("Width", c.Width), new XAttribute("Visible", c.Visible)));
				foreach (iGrid.SortKey s in grid.sortKeys)
					x.Add(new XElement("Sort", new XAttribute("Key", KeyOf(s.Col)), new XAttribute("Descending", s.Descending)));
				foreach (iGCol c in grid.GroupObject.cols)
					x.Add(new XElement("Group", new XAttribute("Key", KeyOf(c))));
				return x.ToString(SaveOptions.DisableFormatting);
			}
			set
			{
				XElement x = XElement.Parse(value);
				List<iGCol> order = new List<iGCol>();
				foreach (XElement e in x.Elements("Col"))
				{
					iGCol c = ColOf((string)e.Attribute("Key"));
					if (c == null || order.Contains(c)) continue;
					c.Width = (int)e.Attribute("Width");
					c.Visible = (bool)e.Attribute("Visible");
					order.Add(c);
				}
				foreach (iGCol c in grid.order) if (!order.Contains(c)) order.Add(c);
				grid.order.Clear();
				grid.order.AddRange(order);
				grid.sortKeys.Clear();
				foreach (XElement e in x.Elements("Sort"))
				{
					iGCol c = ColOf((string)e.Attribute("Key"));
					if (c != null) grid.sortKeys.Add(new iGrid.SortKey(c, (bool)e.Attribute("Descending")));
				}
				grid.GroupObject.Clear();
				foreach (XElement e in x.Elements("Group"))
				{
					iGCol c = ColOf((string)e.Attribute("Key"));
					if (c != null) grid.GroupObject.cols.Add(c);
				}
				grid.LayoutChanged();
				grid.Regroup();
			}
		}

		private static string KeyOf(iGCol c) { return string.IsNullOrEmpty(c.Key) ? "#" + c.index : c.Key; }

		private iGCol ColOf(string key)
		{
			int i;
			if (key.StartsWith("#") && int.TryParse(key.Substring(1), out i)) return i < grid.cols.Count ? grid.cols[i] : null;
			return grid.FindColOrNull(key);
		}
	}
}
