// Stand-in for the TenTec iGrid for .NET (TenTec.Windows.iGridLib), which no registry serves: the grid
// control's data side (rows and columns, current row and selection, actions, sorting, grouping, filling
// from a query, layout). iGridView.cs draws it and takes the mouse and keys. Only the members called.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace TenTec.Windows.iGridLib
{
	public partial class iGrid : Control, ISupportInitialize
	{
		internal struct SortKey
		{
			public readonly iGCol Col;
			public readonly bool Descending;
			public SortKey(iGCol col, bool descending) { Col = col; Descending = descending; }
		}

		internal readonly List<iGRow> rows = new List<iGRow>();
		internal readonly List<iGCol> cols = new List<iGCol>();
		/// <summary>The columns in the order they are shown.</summary>
		internal readonly List<iGCol> order = new List<iGCol>();
		internal readonly List<SortKey> sortKeys = new List<SortKey>();
		private List<iGRow> selCache;
		private iGRow curRow, anchor;
		private iGCol curCol;
		private int updating;
		private bool autoResizeCols;

		public event EventHandler CurRowChanged;
		public event EventHandler SelectionChanged;
		public event EventHandler AfterContentsGrouped;
		public event EventHandler<iGAfterCommitEditEventArgs> AfterCommitEdit;
		public event EventHandler<iGRequestEditEventArgs> RequestEdit;
		public event EventHandler<iGColHdrMouseEnterLeaveEventArgs> ColHdrMouseEnter;
		public event EventHandler<iGColHdrMouseEnterLeaveEventArgs> ColHdrMouseLeave;
		public event EventHandler<iGColHdrMouseUpEventArgs> ColHdrMouseUp;
		public event EventHandler<iGCellDynamicFormattingEventArgs> CellDynamicFormatting;
		public event EventHandler<iGCellMouseEnterLeaveEventArgs> CellMouseEnter;
		public event EventHandler<iGCellMouseEnterLeaveEventArgs> CellMouseLeave;
		public event EventHandler<iGCellMouseDownEventArgs> CellMouseDown;
		public event EventHandler<iGCellMouseMoveEventArgs> CellMouseMove;

		public iGrid()
		{
			Rows = new iGRowCollection(this);
			Cols = new iGColCollection(this);
			Cells = new iGCellCollection(this);
			SelectedRows = new iGSelectedRowCollection(this);
			Header = new iGHeader(this);
			GroupBox = new iGGroupBox(this);
			LayoutObject = new iGLayoutObject(this);
			HScrollBar = new iGScrollBar(this);
			InitView();
		}

		public iGRowCollection Rows { get; }
		public iGColCollection Cols { get; }
		public iGCellCollection Cells { get; }
		public iGSelectedRowCollection SelectedRows { get; }
		public iGHeader Header { get; }
		public iGGroupBox GroupBox { get; }
		public iGGroupObject GroupObject { get; } = new iGGroupObject();
		public iGLayoutObject LayoutObject { get; }
		public iGScrollBar HScrollBar { get; }
		public iGColPattern DefaultCol { get; } = new iGColPattern();
		public iGRowPattern DefaultRow { get; } = new iGRowPattern();
		public iGRowPattern DefaultAutoGroupRow { get; } = new iGRowPattern();
		public iGRowTextCol RowTextCol { get; } = new iGRowTextCol();
		public iGGridLines GridLines { get; } = new iGGridLines();
		public iGScrollBarSettings ScrollBarSettings { get; } = new iGScrollBarSettings();
		public iGTreeLines TreeLines { get; } = new iGTreeLines();
		public iGCol TreeCol { get; set; }
		public iGControlPaintAppearance Appearance { get; set; }
		public bool UseXPStyles { get; set; }
		public iGRowResizeMode RowResizeMode { get; set; }
		public iGSelectionMode SelectionMode { get; set; }
		/// <summary>Whether a click selects and highlights the whole row rather than one cell.</summary>
		public bool RowMode { get; set; }
		public bool ReadOnly { get; set; }
		public ImageList ImageList { get; set; }
		public Color CellCtrlForeColor { get; set; }
		public Color SelCellsForeColorNoFocus { get; set; }

		/// <summary>While True, the visible columns share the grid's width; setting it fits them at once.</summary>
		public bool AutoResizeCols
		{
			get { return autoResizeCols; }
			set { autoResizeCols = value; LayoutChanged(); if (value) EnsureLayout(); }
		}

		/// <summary>The current row, Nothing when there is none. Setting it leaves the selection as it is.</summary>
		public iGRow CurRow
		{
			get { return curRow; }
			set { SetCurrent(value, curCol); }
		}

		public void SetCurCell(int rowIndex, int colIndex) { SetCurrent(rows[rowIndex], cols[colIndex]); }

		/// <summary>Holds off drawing until the matching EndUpdate.</summary>
		public void BeginUpdate() { updating++; }

		public void EndUpdate()
		{
			if (updating > 0) updating--;
			LayoutChanged();
		}

		void ISupportInitialize.BeginInit() { BeginUpdate(); }
		void ISupportInitialize.EndInit() { EndUpdate(); }

		/// <summary>The height a row needs for the grid's font and images.</summary>
		public int GetPreferredRowHeight(bool includeImages, bool includeText)
		{
			int h = Font.Height + 4;
			if (includeImages && ImageList != null) h = Math.Max(h, ImageList.ImageSize.Height + 2);
			return h;
		}

		internal iGCol FindColOrNull(string key)
		{
			foreach (iGCol c in cols)
				if (string.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase)) return c;
			return null;
		}

		internal iGCol FindCol(string key)
		{
			iGCol c = FindColOrNull(key);
			if (c == null) throw new ArgumentException("The grid has no column with the key \"" + key + "\".");
			return c;
		}

		internal iGCol AddCol(string key, string text)
		{
			iGCol c = new iGCol(this, cols.Count, key, text);
			cols.Add(c);
			order.Add(c);
			LayoutChanged();
			return c;
		}

		internal void ClearCols()
		{
			EndEdit(false);
			cols.Clear();
			order.Clear();
			sortKeys.Clear();
			GroupObject.Clear();
			foreach (iGRow r in rows) r.cells.Clear();
			curCol = null;
			ForgetHover();
			LayoutChanged();
		}

		internal iGRow InsertRow(int index, iGRowType type)
		{
			iGRow r = new iGRow(this, type, type == iGRowType.Normal ? DefaultRow.Height : DefaultAutoGroupRow.Height);
			rows.Insert(index, r);
			Renumber(index);
			RowsChanged();
			return r;
		}

		internal void RemoveRowAt(int index)
		{
			iGRow r = rows[index];
			if (editCell != null && editCell.row == r) EndEdit(false);
			rows.RemoveAt(index);
			Renumber(index);
			if (r == anchor) anchor = null;
			RowsChanged();
			if (r.selected)
			{
				r.selected = false;
				if (selCache != null) selCache.Remove(r);
				OnSelectionChanged();
			}
			if (r == curRow) SetCurrent(null, curCol);
		}

		internal void ClearRows()
		{
			EndEdit(false);
			bool hadSelection = rows.Any(r => r.selected);
			rows.Clear();
			selCache = null;
			anchor = null;
			top = 0;
			ForgetHover();
			RowsChanged();
			if (hadSelection) OnSelectionChanged();
			SetCurrent(null, curCol);
		}

		private void Renumber(int from)
		{
			for (int i = from; i < rows.Count; i++) rows[i].index = i;
		}

		internal void SetSelected(iGRow row, bool value)
		{
			if (row.selected == value) return;
			row.selected = value;
			selCache = null;
			Repaint();
			OnSelectionChanged();
		}

		/// <summary>Makes these rows the whole selection.</summary>
		private void SelectOnly(ICollection<iGRow> sel)
		{
			HashSet<iGRow> set = new HashSet<iGRow>(sel);
			bool changed = false;
			foreach (iGRow r in rows)
			{
				bool s = set.Contains(r);
				if (r.selected != s) { r.selected = s; changed = true; }
			}
			if (!changed) return;
			selCache = null;
			Repaint();
			OnSelectionChanged();
		}

		internal List<iGRow> SelectedList()
		{
			return selCache ?? (selCache = rows.Where(r => r.selected).ToList());
		}

		private void OnSelectionChanged()
		{
			if (SelectionChanged != null) SelectionChanged(this, EventArgs.Empty);
		}

		private void SetCurrent(iGRow row, iGCol col)
		{
			bool changed = row != curRow;
			curRow = row;
			curCol = col;
			Repaint();
			if (changed && CurRowChanged != null) CurRowChanged(this, EventArgs.Empty);
		}

		/// <summary>Makes a row current as a click or a key does: selects it (or extends or toggles the selection) and scrolls to it.</summary>
		private void MoveTo(iGRow row, iGCol col, bool extend, bool toggle)
		{
			bool multi = SelectionMode == iGSelectionMode.MultiExtended;
			List<iGRow> shown = Shown();
			int a = anchor == null ? -1 : shown.IndexOf(anchor), b = shown.IndexOf(row);
			if (multi && extend && a >= 0 && b >= 0)
				SelectOnly(shown.GetRange(Math.Min(a, b), Math.Abs(a - b) + 1));
			else
			{
				if (multi && toggle) SetSelected(row, !row.selected);
				else SelectOnly(new[] { row });
				anchor = row;
			}
			SetCurrent(row, col ?? curCol);
			EnsureVisible(row);
		}

		/// <summary>Moves the current row by a number of shown rows, or to a shown position when absolute.</summary>
		private void MoveBy(int step, bool absolute, bool extend)
		{
			List<iGRow> shown = Shown();
			if (shown.Count == 0) return;
			int pos = shown.IndexOf(curRow);
			pos = absolute || pos < 0 ? step : pos + step;
			MoveTo(shown[Math.Max(0, Math.Min(shown.Count - 1, pos))], null, extend, false);
		}

		public void PerformAction(iGActions action)
		{
			switch (action)
			{
				case iGActions.GoNextRow: MoveBy(1, false, false); break;
				case iGActions.GoPrevRow: MoveBy(curRow == null ? 0 : -1, false, false); break;
				case iGActions.GoNextPage: MoveBy(PageRows(), false, false); break;
				case iGActions.GoPrevPage: MoveBy(curRow == null ? 0 : -PageRows(), false, false); break;
				case iGActions.GoFirstRow: MoveBy(0, true, false); break;
				case iGActions.SelectAll: SelectOnly(Shown()); break;
				case iGActions.UserScrollFirstRow: SetTop(0); break;
				case iGActions.SortColAscending:
					iGCol c = curCol ?? order.FirstOrDefault(x => x.Visible);
					if (c == null) break;
					sortKeys.Clear();
					sortKeys.Add(new SortKey(c, false));
					Sort();
					break;
				case iGActions.UserSelectRowOrToggleExpandCollapse:
					// Acts on the row at the top of the view: a normal row is selected, a group row expanded or collapsed.
					EnsureLayout();
					List<iGRow> shown = Shown();
					iGRow r = top < shown.Count ? shown[top] : null;
					if (r == null) break;
					if (r.Type == iGRowType.AutoGroupRow) Toggle(r);
					else MoveTo(r, null, false, false);
					break;
			}
		}

		private void Toggle(iGRow groupRow)
		{
			groupRow.expanded = !groupRow.expanded;
			RowsChanged();
		}

		/// <summary>Compares two rows by one column: by text, or by AuxValue (else Value) for a ByValue column.</summary>
		private static int Compare(iGCol col, iGRow a, iGRow b)
		{
			iGCell x = a.GetCell(col.index), y = b.GetCell(col.index);
			if (col.SortType != iGSortType.ByValue) return string.Compare(x.Text, y.Text, StringComparison.CurrentCultureIgnoreCase);
			object u = x.SortValue, v = y.SortValue;
			bool nu = u == null || u is DBNull, nv = v == null || v is DBNull;
			if (nu || nv) return nu == nv ? 0 : nu ? -1 : 1;
			if (IsNumber(u) && IsNumber(v)) return Convert.ToDouble(u).CompareTo(Convert.ToDouble(v));
			if (u.GetType() == v.GetType() && u is IComparable) return ((IComparable)u).CompareTo(v);
			return string.Compare(Convert.ToString(u), Convert.ToString(v), StringComparison.CurrentCultureIgnoreCase);
		}

		private static bool IsNumber(object o)
		{
			TypeCode t = Type.GetTypeCode(o.GetType());
			return t >= TypeCode.SByte && t <= TypeCode.Decimal;
		}

		/// <summary>Orders rows by the grouping columns (ascending), then by the sort columns; equal rows keep their order.</summary>
		private List<iGRow> Ordered(IEnumerable<iGRow> list)
		{
			List<SortKey> keys = GroupObject.cols.Select(c => new SortKey(c, false)).Concat(sortKeys).ToList();
			if (keys.Count == 0) return list.ToList();
			return list.OrderBy(r => r, Comparer<iGRow>.Create((a, b) =>
			{
				foreach (SortKey k in keys)
				{
					int c = Compare(k.Col, a, b);
					if (c != 0) return k.Descending ? -c : c;
				}
				return 0;
			})).ToList();
		}

		/// <summary>Sorts the rows by the current sort columns; in a grouped grid, the rows of each group.</summary>
		public void Sort()
		{
			int start = 0;
			while (start < rows.Count)
			{
				if (rows[start].Type != iGRowType.Normal) { start++; continue; }
				int end = start;
				while (end < rows.Count && rows[end].Type == iGRowType.Normal) end++;
				List<iGRow> run = Ordered(rows.GetRange(start, end - start));
				for (int i = 0; i < run.Count; i++) rows[start + i] = run[i];
				start = end;
			}
			Renumber(0);
			selCache = null;
			RowsChanged();
		}

		/// <summary>Rebuilds the group rows from GroupObject: the rows are ordered by the grouping columns and a
		/// group row (Level 0 for the outermost column) heads each run of equal values.</summary>
		public void Group()
		{
			EndEdit(false);
			List<iGRow> normal = Ordered(rows.Where(r => r.Type == iGRowType.Normal));
			List<iGCol> by = GroupObject.cols;
			rows.Clear();
			iGRow prev = null;
			foreach (iGRow r in normal)
			{
				int level = 0;
				if (prev != null)
					while (level < by.Count && Compare(by[level], prev, r) == 0) level++;
				for (int l = level; l < by.Count; l++)
				{
					iGRow g = new iGRow(this, iGRowType.AutoGroupRow, DefaultAutoGroupRow.Height) { Level = l };
					g.RowTextCell.Value = by[l].Text + ": " + r.GetCell(by[l].index).Text;
					rows.Add(g);
				}
				r.Level = by.Count;
				rows.Add(r);
				prev = r;
			}
			Renumber(0);
			selCache = null;
			RowsChanged();
			if (curRow != null && curRow.Type == iGRowType.AutoGroupRow) SetCurrent(null, curCol);
			if (AfterContentsGrouped != null) AfterContentsGrouped(this, EventArgs.Empty);
		}

		/// <summary>Applies the grouping and sorting to the rows there are.</summary>
		internal void Regroup()
		{
			if (rows.Count == 0) return;
			if (GroupObject.Count > 0 || rows.Any(r => r.Type == iGRowType.AutoGroupRow)) Group();
			else Sort();
		}

		/// <summary>Replaces the rows with the records of the query. Fields go to the columns whose keys match their
		/// names; with addMissingCols, a field no column matches gets a new column.</summary>
		public void FillWithData(IDbCommand command, bool addMissingCols)
		{
			IDbConnection con = command.Connection;
			bool open = con != null && con.State == ConnectionState.Closed;
			if (open) con.Open();
			BeginUpdate();
			try
			{
				ClearRows();
				using (IDataReader reader = command.ExecuteReader())
				{
					iGCol[] map = new iGCol[reader.FieldCount];
					for (int i = 0; i < map.Length; i++)
					{
						string name = reader.GetName(i);
						map[i] = FindColOrNull(name) ?? (addMissingCols ? AddCol(name, name) : null);
					}
					object[] values = new object[map.Length];
					while (reader.Read())
					{
						reader.GetValues(values);
						iGRow r = new iGRow(this, iGRowType.Normal, DefaultRow.Height) { index = rows.Count };
						rows.Add(r);
						for (int i = 0; i < map.Length; i++)
							if (map[i] != null) r.GetCell(map[i].index).Value = values[i];
					}
				}
				RowsChanged();
			}
			finally
			{
				if (open) con.Close();
				EndUpdate();
			}
			Regroup();
		}
	}
}
