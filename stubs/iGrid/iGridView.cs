// Stand-in for the TenTec iGrid for .NET (TenTec.Windows.iGridLib), which no registry serves: how the grid
// control draws itself (group box, header, rows, group rows) and takes the mouse and keys (current row
// and selection, sorting by header click, sizing and moving columns, grouping by dragging a header to the
// group box, expanding group rows, scrolling, the cell editor), raising the grid's events.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace TenTec.Windows.iGridLib
{
	public partial class iGrid
	{
		private const int GlyphIndent = 16;
		private readonly VScrollBar vScroll = new VScrollBar();
		private readonly System.Windows.Forms.HScrollBar hScroll = new System.Windows.Forms.HScrollBar();
		private List<iGRow> shown;
		private List<iGCol> visCols = new List<iGCol>();
		private int[] colStart = new int[0];
		private Rectangle groupRect, headerRect, body;
		private int top, hOffset, totalWidth;
		private bool layoutDirty = true, syncing;
		private iGBorderStyle borderStyle = iGBorderStyle.Sunken;
		private Color backColorOddRows, backColorEvenRows;
		private Color selBack = SystemColors.Highlight, selFore = SystemColors.HighlightText;
		private Color selBackNoFocus = SystemColors.Control, selForeNoFocus = SystemColors.ControlText;
		private bool focusRect = true;
		// Pointer state: hovered header and cell, a header or group-box item being pressed or dragged, a column being sized.
		private iGCol hoverHdr, hoverCol, pressCol, sizeCol;
		private iGRow hoverRow;
		private bool pressFromGroupBox, dragging, sizerCursor;
		private Point pressPoint, dragPoint;
		private int sizeStartWidth;
		private TextBox editor;
		internal iGCell editCell;

		private enum Area { None, GroupBox, Header, GroupRow, Cell }

		private struct Hit
		{
			public Area Area;
			public iGRow Row;
			public iGCol Col;
			public bool OnSizer, OnGlyph;
		}

		private void InitView()
		{
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer |
				ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
			TabStop = true;
			BackColor = SystemColors.Window;
			ForeColor = SystemColors.WindowText;
			vScroll.Visible = hScroll.Visible = false;
			vScroll.ValueChanged += (s, e) => { if (!syncing) { EndEdit(true); top = vScroll.Value; Invalidate(); } };
			hScroll.ValueChanged += (s, e) => { if (!syncing) { EndEdit(true); hOffset = hScroll.Value; Invalidate(); } };
			Controls.Add(vScroll);
			Controls.Add(hScroll);
		}

		public iGBorderStyle BorderStyle { get { return borderStyle; } set { borderStyle = value; LayoutChanged(); } }
		public Color BackColorOddRows { get { return backColorOddRows; } set { backColorOddRows = value; Repaint(); } }
		public Color BackColorEvenRows { get { return backColorEvenRows; } set { backColorEvenRows = value; Repaint(); } }
		public Color SelRowsBackColor { get { return selBack; } set { selBack = value; Repaint(); } }
		public Color SelRowsForeColor { get { return selFore; } set { selFore = value; Repaint(); } }
		public Color SelRowsBackColorNoFocus { get { return selBackNoFocus; } set { selBackNoFocus = value; Repaint(); } }
		public Color SelRowsForeColorNoFocus { get { return selForeNoFocus; } set { selForeNoFocus = value; Repaint(); } }
		/// <summary>Whether a dotted rectangle marks the current row.</summary>
		public bool FocusRect { get { return focusRect; } set { focusRect = value; Repaint(); } }

		internal void Repaint()
		{
			if (updating == 0) Invalidate();
		}

		internal void LayoutChanged()
		{
			layoutDirty = true;
			Repaint();
		}

		/// <summary>Called when rows are added, removed, reordered, shown, hidden, expanded or collapsed.</summary>
		internal void RowsChanged()
		{
			shown = null;
			LayoutChanged();
		}

		/// <summary>The rows on screen in order: visible rows not inside a collapsed or hidden group.</summary>
		private List<iGRow> Shown()
		{
			if (shown != null) return shown;
			List<iGRow> list = new List<iGRow>();
			int hideBelow = int.MaxValue;
			foreach (iGRow r in rows)
			{
				if (r.Level > hideBelow) continue;
				hideBelow = int.MaxValue;
				if (r.Visible) list.Add(r);
				if (r.Type == iGRowType.AutoGroupRow && (!r.expanded || !r.Visible)) hideBelow = r.Level;
			}
			return shown = list;
		}

		private int BorderWidth
		{
			get { return borderStyle == iGBorderStyle.None ? 0 : borderStyle == iGBorderStyle.Flat ? 1 : 2; }
		}

		private int PageRows()
		{
			EnsureLayout();
			return Math.Max(1, body.Height / Math.Max(1, DefaultRow.Height));
		}

		/// <summary>Places the group box, header, body and scroll bars, and the columns.</summary>
		private void EnsureLayout()
		{
			if (!layoutDirty) return;
			layoutDirty = false;
			List<iGRow> list = Shown();
			Rectangle inner = Rectangle.Inflate(ClientRectangle, -BorderWidth, -BorderWidth);
			int y = inner.Top;
			groupRect = new Rectangle(inner.X, y, inner.Width, GroupBox.Visible ? GroupBox.Height : 0);
			y = groupRect.Bottom;
			headerRect = new Rectangle(inner.X, y, inner.Width, Header.Visible ? Header.Height : 0);
			y = headerRect.Bottom;
			int bodyHeight = Math.Max(0, inner.Bottom - y), contentHeight = 0;
			foreach (iGRow r in list) contentHeight += r.Height;
			bool needV = contentHeight > bodyHeight;
			int bodyWidth = Math.Max(0, inner.Width - (needV ? vScroll.Width : 0));
			if (autoResizeCols) FitColumns(bodyWidth);
			visCols = order.Where(c => c.Visible).ToList();
			colStart = new int[visCols.Count];
			totalWidth = 0;
			for (int i = 0; i < visCols.Count; i++) { colStart[i] = totalWidth; totalWidth += visCols[i].Width; }
			bool needH = HScrollBar.Visibility != iGScrollBarVisibility.Never && totalWidth > bodyWidth;
			if (needH)
			{
				bodyHeight = Math.Max(0, bodyHeight - hScroll.Height);
				if (!needV && contentHeight > bodyHeight) { needV = true; bodyWidth = Math.Max(0, bodyWidth - vScroll.Width); }
			}
			body = new Rectangle(inner.X, y, bodyWidth, bodyHeight);
			headerRect.Width = bodyWidth;

			// The last page: as many rows from the end as fit, so the top row never scrolls past them.
			int fit = 0, used = 0;
			for (int i = list.Count - 1; i >= 0 && used + list[i].Height <= bodyHeight; i--) { used += list[i].Height; fit++; }
			int maxTop = Math.Max(0, list.Count - Math.Max(fit, 1));
			top = Math.Max(0, Math.Min(top, maxTop));
			hOffset = needH ? Math.Max(0, Math.Min(hOffset, totalWidth - bodyWidth)) : 0;
			syncing = true;
			vScroll.Visible = needV;
			if (needV)
			{
				vScroll.SetBounds(body.Right, headerRect.Top, vScroll.Width, body.Bottom - headerRect.Top);
				vScroll.Maximum = Math.Max(0, list.Count - 1);
				vScroll.LargeChange = Math.Max(1, fit);
				vScroll.Value = top;
			}
			hScroll.Visible = needH;
			if (needH)
			{
				hScroll.SetBounds(body.X, body.Bottom, bodyWidth, hScroll.Height);
				hScroll.Maximum = Math.Max(0, totalWidth - 1);
				hScroll.LargeChange = Math.Max(1, bodyWidth);
				hScroll.SmallChange = 20;
				hScroll.Value = hOffset;
			}
			syncing = false;
		}

		/// <summary>Shares the width among the visible columns that may be sized, in proportion to their widths.</summary>
		private void FitColumns(int width)
		{
			List<iGCol> vis = order.Where(c => c.Visible).ToList();
			List<iGCol> sizable = vis.Where(c => c.AllowSizing).ToList();
			int free = width - vis.Where(c => !c.AllowSizing).Sum(c => c.Width);
			int sum = sizable.Sum(c => c.Width);
			if (sizable.Count == 0 || free <= 0) return;
			for (int i = 0; i < sizable.Count; i++)
			{
				iGCol c = sizable[i];
				int w = i == sizable.Count - 1 ? free : sum > 0 ? (int)((long)c.Width * free / sum) : free / sizable.Count;
				sum -= c.Width;
				c.width = c.Clamp(w);
				free -= c.width;
			}
		}

		internal void AutoWidth(iGCol col)
		{
			using (Bitmap b = new Bitmap(1, 1))
			using (Graphics g = Graphics.FromImage(b))
			{
				HashSet<string> texts = new HashSet<string> { col.Text };
				bool image = false;
				foreach (iGRow r in rows)
				{
					if (r.Type != iGRowType.Normal) continue;
					iGCell c = r.GetCell(col.index);
					texts.Add(c.Text);
					image |= c.ImageIndex >= 0 && ImageList != null;
				}
				float w = texts.Max(t => g.MeasureString(t, Font).Width);
				col.Width = col.Clamp((int)Math.Ceiling(w) + 8 + (image ? ImageList.ImageSize.Width + 2 : 0));
			}
		}

		private void SetTop(int value)
		{
			top = value;
			LayoutChanged();
			EnsureLayout();
		}

		internal void EnsureVisible(iGRow row)
		{
			EnsureLayout();
			List<iGRow> list = Shown();
			int pos = list.IndexOf(row);
			if (pos < 0) return;
			if (pos < top) { SetTop(pos); return; }
			int used = 0, first = pos;
			while (first >= top && used + list[first].Height <= body.Height) used += list[first--].Height;
			if (first >= top) SetTop(first + 1);
		}

		/// <summary>The top of a shown row in client coordinates, or -1 when it is scrolled out of the body.</summary>
		private int RowTop(iGRow row)
		{
			EnsureLayout();
			List<iGRow> list = Shown();
			int y = body.Top;
			for (int i = top; i < list.Count && y < body.Bottom; i++)
			{
				if (list[i] == row) return y;
				y += list[i].Height;
			}
			return -1;
		}

		private Rectangle CellBounds(iGRow row, iGCol col)
		{
			int y = RowTop(row), i = visCols.IndexOf(col);
			if (y < 0 || i < 0) return Rectangle.Empty;
			return new Rectangle(body.X + colStart[i] - hOffset, y, col.Width, row.Height);
		}

		internal Rectangle TextBounds(iGCell cell)
		{
			Rectangle r = ContentBounds(cell, CellBounds(cell.row, cell.col));
			if (r.IsEmpty) return r;
			Size s = TextRenderer.MeasureText(cell.Text, Font);
			int w = Math.Min(s.Width, r.Width);
			int x = cell.TextAlign == iGContentAlignment.MiddleRight ? r.Right - w : cell.TextAlign == iGContentAlignment.MiddleCenter ? r.X + (r.Width - w) / 2 : r.X;
			return new Rectangle(x, r.Y + (r.Height - s.Height) / 2, w, s.Height);
		}

		/// <summary>The part of a cell left for its text: inside a small margin, right of its image.</summary>
		private Rectangle ContentBounds(iGCell cell, Rectangle r)
		{
			if (r.IsEmpty) return r;
			r.Inflate(-3, 0);
			if (HasImage(cell) && cell.Style.ImageAlign == iGContentAlignment.MiddleLeft)
			{
				int w = ImageList.ImageSize.Width + 2;
				r.X += w; r.Width -= w;
			}
			return r;
		}

		private bool HasImage(iGCell cell)
		{
			return ImageList != null && cell.ImageIndex >= 0 && cell.ImageIndex < ImageList.Images.Count && (cell.Flags & iGCellFlags.DisplayImage) != 0;
		}

		/// <summary>The items of the group box, one per grouping column.</summary>
		private List<KeyValuePair<iGCol, Rectangle>> GroupItems()
		{
			List<KeyValuePair<iGCol, Rectangle>> items = new List<KeyValuePair<iGCol, Rectangle>>();
			int x = groupRect.X + 6;
			foreach (iGCol c in GroupObject.cols)
			{
				int w = TextRenderer.MeasureText(c.Text, Font).Width + 12;
				items.Add(new KeyValuePair<iGCol, Rectangle>(c, new Rectangle(x, groupRect.Y + 6, w, groupRect.Height - 12)));
				x += w + 10;
			}
			return items;
		}

		private Hit HitTest(Point p)
		{
			EnsureLayout();
			Hit h = new Hit();
			if (groupRect.Contains(p))
			{
				h.Area = Area.GroupBox;
				h.Col = GroupItems().Where(i => i.Value.Contains(p)).Select(i => i.Key).FirstOrDefault();
				return h;
			}
			int i0 = -1;
			for (int i = 0; i < visCols.Count; i++)
				if (p.X >= body.X + colStart[i] - hOffset && p.X < body.X + colStart[i] - hOffset + visCols[i].Width) i0 = i;
			if (i0 >= 0) h.Col = visCols[i0];
			if (headerRect.Contains(p))
			{
				h.Area = h.Col == null ? Area.None : Area.Header;
				// The sizer is the edge right of a column (the last few pixels of it, or the first of the next).
				for (int i = 0; i < visCols.Count; i++)
				{
					int edge = body.X + colStart[i] - hOffset + visCols[i].Width;
					if (Math.Abs(p.X - edge) <= 3 && visCols[i].AllowSizing) { h.Col = visCols[i]; h.OnSizer = true; h.Area = Area.Header; }
				}
				return h;
			}
			if (!body.Contains(p)) return h;
			List<iGRow> list = Shown();
			int y = body.Top;
			for (int i = top; i < list.Count && y < body.Bottom; i++)
			{
				iGRow r = list[i];
				if (p.Y < y + r.Height)
				{
					h.Row = r;
					if (r.Type == iGRowType.AutoGroupRow)
					{
						h.Area = Area.GroupRow;
						int gx = body.X + r.Level * GlyphIndent + 4 - hOffset;
						h.OnGlyph = p.X >= gx - 2 && p.X <= gx + 11;
					}
					else if (h.Col != null) h.Area = Area.Cell;
					return h;
				}
				y += r.Height;
			}
			return h;
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			EnsureLayout();
			Graphics g = e.Graphics;
			g.Clear(BackColor);
			bool focused = ContainsFocus;
			using (StringFormat sf = new StringFormat(StringFormatFlags.NoWrap) { LineAlignment = StringAlignment.Center, Trimming = StringTrimming.EllipsisCharacter })
			{
				if (groupRect.Height > 0) PaintGroupBox(g, sf);
				if (headerRect.Height > 0) PaintHeader(g, sf);
				g.SetClip(body);
				List<iGRow> list = Shown();
				int y = body.Top;
				for (int i = top; i < list.Count && y < body.Bottom; i++)
				{
					iGRow r = list[i];
					Rectangle rr = new Rectangle(body.X - hOffset, y, Math.Max(totalWidth, body.Width + hOffset), r.Height);
					Color back = i % 2 == 0 ? backColorOddRows : backColorEvenRows;
					if (back.IsEmpty) back = BackColor;
					if (r.Type == iGRowType.AutoGroupRow) PaintGroupRow(g, sf, r, rr, focused);
					else PaintRow(g, sf, r, rr, back, focused);
					if (GridLines.Mode != iGGridLinesMode.None)
						using (Pen p = new Pen(GridLines.Horizontal.Color)) g.DrawLine(p, rr.X, rr.Bottom - 1, rr.Right, rr.Bottom - 1);
					if (r == curRow && focusRect && focused) ControlPaint.DrawFocusRectangle(g, new Rectangle(rr.X, rr.Y, rr.Width, rr.Height - 1));
					y += r.Height;
				}
				g.ResetClip();
				if (dragging && pressCol != null)
				{
					Rectangle d = new Rectangle(dragPoint.X - 10, dragPoint.Y - 10, visCols.Contains(pressCol) ? Math.Min(pressCol.Width, 150) : 100, Math.Max(headerRect.Height, 18));
					using (Brush b = new SolidBrush(Color.FromArgb(160, SystemColors.ControlDark))) g.FillRectangle(b, d);
					g.DrawString(pressCol.Text, Font, SystemBrushes.ControlText, d, sf);
				}
			}
			if (borderStyle == iGBorderStyle.Flat) ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid);
			else if (borderStyle != iGBorderStyle.None) ControlPaint.DrawBorder3D(g, ClientRectangle, Border3DStyle.Sunken);
			base.OnPaint(e);
		}

		private void PaintGroupBox(Graphics g, StringFormat sf)
		{
			g.FillRectangle(SystemBrushes.ControlDark, groupRect);
			List<KeyValuePair<iGCol, Rectangle>> items = GroupItems();
			if (items.Count == 0)
				g.DrawString("Drag a column header here to group by that column", Font, SystemBrushes.ControlLightLight, Rectangle.Inflate(groupRect, -6, 0), sf);
			foreach (KeyValuePair<iGCol, Rectangle> i in items)
			{
				g.FillRectangle(SystemBrushes.Control, i.Value);
				g.DrawRectangle(SystemPens.ControlDarkDark, i.Value);
				g.DrawString(i.Key.Text, Font, SystemBrushes.ControlText, Rectangle.Inflate(i.Value, -6, 0), sf);
			}
		}

		private void PaintHeader(Graphics g, StringFormat sf)
		{
			g.SetClip(headerRect);
			g.FillRectangle(SystemBrushes.Control, headerRect);
			for (int i = 0; i < visCols.Count; i++)
			{
				iGCol c = visCols[i];
				Rectangle r = new Rectangle(body.X + colStart[i] - hOffset, headerRect.Y, c.Width, headerRect.Height);
				ControlPaint.DrawBorder3D(g, r, Border3DStyle.RaisedInner);
				g.DrawString(c.Text, Font, SystemBrushes.ControlText, Rectangle.Inflate(r, -4, 0), sf);
				int s = sortKeys.FindIndex(k => k.Col == c);
				if (s == 0)
				{
					int x = r.Right - 12, y = r.Y + r.Height / 2;
					Point[] tri = sortKeys[0].Descending ?
						new[] { new Point(x, y - 2), new Point(x + 8, y - 2), new Point(x + 4, y + 3) } :
						new[] { new Point(x, y + 3), new Point(x + 8, y + 3), new Point(x + 4, y - 2) };
					g.FillPolygon(SystemBrushes.ControlDark, tri);
				}
			}
			g.ResetClip();
		}

		private void PaintGroupRow(Graphics g, StringFormat sf, iGRow r, Rectangle rr, bool focused)
		{
			g.FillRectangle(SystemBrushes.Control, rr);
			bool sel = r.selected;
			if (sel) using (Brush b = new SolidBrush(focused ? selBack : selBackNoFocus)) g.FillRectangle(b, rr);
			int gx = body.X + r.Level * GlyphIndent + 4 - hOffset, gy = rr.Y + (rr.Height - 9) / 2;
			g.FillRectangle(SystemBrushes.Window, gx, gy, 8, 8);
			g.DrawRectangle(SystemPens.ControlDarkDark, gx, gy, 8, 8);
			g.DrawLine(SystemPens.ControlText, gx + 2, gy + 4, gx + 6, gy + 4);
			if (!r.expanded) g.DrawLine(SystemPens.ControlText, gx + 4, gy + 2, gx + 4, gy + 6);
			using (Font bold = new Font(Font, FontStyle.Bold))
			using (Brush fore = new SolidBrush(sel ? (focused ? selFore : selForeNoFocus) : ForeColor))
				g.DrawString(r.RowTextCell.Text, bold, fore, new Rectangle(gx + 14, rr.Y, body.Right + hOffset - gx, rr.Height), sf);
		}

		private void PaintRow(Graphics g, StringFormat sf, iGRow r, Rectangle rr, Color back, bool focused)
		{
			using (Brush b = new SolidBrush(back)) g.FillRectangle(b, rr);
			for (int i = 0; i < visCols.Count; i++)
			{
				iGCol c = visCols[i];
				iGCell cell = r.GetCell(c.index);
				Rectangle cr = new Rectangle(rr.X + colStart[i], rr.Y, c.Width, rr.Height);
				if (cr.Right < body.X || cr.X > body.Right) continue;
				Color fore = c.CellStyle.ForeColor.IsEmpty ? ForeColor : c.CellStyle.ForeColor;
				iGCellDynamicFormattingEventArgs f = new iGCellDynamicFormattingEventArgs(r.index, c.index, back, fore, Font);
				if (CellDynamicFormatting != null) CellDynamicFormatting(this, f);
				if (f.BackColor != back && !f.BackColor.IsEmpty) using (Brush b = new SolidBrush(f.BackColor)) g.FillRectangle(b, cr);
				if (r.selected && c.IncludeInSelect)
				{
					using (Brush b = new SolidBrush(focused ? selBack : selBackNoFocus)) g.FillRectangle(b, cr);
					f.ForeColor = focused ? selFore : selForeNoFocus;
				}
				if (HasImage(cell))
				{
					Image img = ImageList.Images[cell.ImageIndex];
					Size s = ImageList.ImageSize;
					int x = cell.Style.ImageAlign == iGContentAlignment.MiddleCenter ? cr.X + (cr.Width - s.Width) / 2 :
						cell.Style.ImageAlign == iGContentAlignment.MiddleRight ? cr.Right - s.Width - 3 : cr.X + 3;
					g.DrawImage(img, new Rectangle(x, cr.Y + (cr.Height - s.Height) / 2, s.Width, s.Height));
				}
				if ((cell.Flags & iGCellFlags.DisplayText) != 0)
				{
					sf.Alignment = cell.TextAlign == iGContentAlignment.MiddleRight ? StringAlignment.Far :
						cell.TextAlign == iGContentAlignment.MiddleCenter ? StringAlignment.Center : StringAlignment.Near;
					using (Brush b = new SolidBrush(f.ForeColor)) g.DrawString(cell.Text, f.Font ?? Font, b, ContentBounds(cell, cr), sf);
					sf.Alignment = StringAlignment.Near;
				}
				if (GridLines.Mode == iGGridLinesMode.Both)
					using (Pen p = new Pen(GridLines.Horizontal.Color)) g.DrawLine(p, cr.Right - 1, cr.Y, cr.Right - 1, cr.Bottom - 1);
			}
		}

		protected override void OnResize(EventArgs e)
		{
			base.OnResize(e);
			LayoutChanged();
		}

		protected override void OnFontChanged(EventArgs e)
		{
			base.OnFontChanged(e);
			LayoutChanged();
		}

		protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); Invalidate(); }
		protected override void OnLostFocus(EventArgs e) { base.OnLostFocus(e); Invalidate(); }

		private void ForgetHover()
		{
			hoverHdr = hoverCol = pressCol = sizeCol = null;
			hoverRow = null;
			dragging = false;
		}

		/// <summary>Raises the header and cell enter and leave events as the pointer moves between them.</summary>
		private void Track(Hit h)
		{
			iGCol hdr = h.Area == Area.Header ? h.Col : null;
			if (hdr != hoverHdr)
			{
				if (hoverHdr != null && ColHdrMouseLeave != null) ColHdrMouseLeave(this, new iGColHdrMouseEnterLeaveEventArgs(hoverHdr.index));
				hoverHdr = hdr;
				if (hdr != null && ColHdrMouseEnter != null) ColHdrMouseEnter(this, new iGColHdrMouseEnterLeaveEventArgs(hdr.index));
			}
			iGRow row = h.Area == Area.Cell ? h.Row : null;
			iGCol col = row == null ? null : h.Col;
			if (row != hoverRow || col != hoverCol)
			{
				if (hoverRow != null && hoverRow.grid == this && hoverRow.index < rows.Count && rows[hoverRow.index] == hoverRow && CellMouseLeave != null)
					CellMouseLeave(this, new iGCellMouseEnterLeaveEventArgs(hoverRow.index, hoverCol.index));
				hoverRow = row;
				hoverCol = col;
				if (row != null && CellMouseEnter != null) CellMouseEnter(this, new iGCellMouseEnterLeaveEventArgs(row.index, col.index));
			}
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			if (sizeCol != null)
			{
				sizeCol.Width = sizeCol.Clamp(sizeStartWidth + e.X - pressPoint.X);
				return;
			}
			if (pressCol != null)
			{
				if (!dragging && Math.Abs(e.X - pressPoint.X) + Math.Abs(e.Y - pressPoint.Y) > 4) dragging = true;
				if (dragging) { dragPoint = e.Location; Invalidate(); }
				return;
			}
			Hit h = HitTest(e.Location);
			Track(h);
			if (h.Area == Area.Cell && CellMouseMove != null) CellMouseMove(this, new iGCellMouseMoveEventArgs(h.Row.index, h.Col.index, e.Location));
			if (h.OnSizer != sizerCursor)
			{
				sizerCursor = h.OnSizer;
				Cursor = sizerCursor ? Cursors.VSplit : Cursors.Default;
			}
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			if (pressCol == null && sizeCol == null) Track(new Hit());
		}

		protected override void OnMouseWheel(MouseEventArgs e)
		{
			base.OnMouseWheel(e);
			EndEdit(true);
			SetTop(top - e.Delta / 120 * 3);
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			if (editCell != null) EndEdit(true);
			Focus();
			base.OnMouseDown(e);
			Hit h = HitTest(e.Location);
			bool left = e.Button == MouseButtons.Left;
			bool shift = (ModifierKeys & Keys.Shift) != 0, ctrl = (ModifierKeys & Keys.Control) != 0;
			pressPoint = e.Location;
			switch (h.Area)
			{
				case Area.Header:
					if (!left) break;
					if (h.OnSizer) { sizeCol = h.Col; sizeStartWidth = h.Col.Width; }
					else { pressCol = h.Col; pressFromGroupBox = false; }
					break;
				case Area.GroupBox:
					if (left && h.Col != null) { pressCol = h.Col; pressFromGroupBox = true; }
					break;
				case Area.GroupRow:
					if (left && h.OnGlyph) Toggle(h.Row);
					else if (left || !h.Row.selected) MoveTo(h.Row, null, left && shift, left && ctrl);
					break;
				case Area.Cell:
					iGCellMouseDownEventArgs a = new iGCellMouseDownEventArgs(h.Row.index, h.Col.index);
					if (CellMouseDown != null) CellMouseDown(this, a);
					if (!a.DoDefault) break;
					if (left || !h.Row.selected) MoveTo(h.Row, h.Col, left && shift, left && ctrl);
					if (left && h.Col.CellStyle.SingleClickEdit == iGBool.True) BeginEdit(h.Row, h.Col);
					break;
			}
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			Hit h = HitTest(e.Location);
			if (sizeCol != null) { sizeCol = null; return; }
			if (pressCol != null)
			{
				iGCol c = pressCol;
				bool dragged = dragging;
				pressCol = null;
				dragging = false;
				Invalidate();
				if (pressFromGroupBox)
				{
					if (dragged && h.Area != Area.GroupBox) { GroupObject.cols.Remove(c); Group(); }
				}
				else if (dragged && h.Area == Area.GroupBox)
				{
					if (c.AllowGrouping && !GroupObject.cols.Contains(c)) { GroupObject.cols.Add(c); Group(); }
				}
				else if (dragged && h.Area == Area.Header && h.Col != c && c.AllowMoving)
				{
					order.Remove(c);
					order.Insert(order.IndexOf(h.Col) + (e.X > pressPoint.X ? 1 : 0), c);
					LayoutChanged();
				}
				else if (!dragged && h.Col == c && Header.AllowPress && c.SortType != iGSortType.None)
				{
					bool desc = sortKeys.Count > 0 && sortKeys[0].Col == c && !sortKeys[0].Descending;
					sortKeys.Clear();
					sortKeys.Add(new SortKey(c, desc));
					Sort();
				}
			}
			if (h.Area == Area.Header && ColHdrMouseUp != null)
			{
				int i = visCols.IndexOf(h.Col);
				ColHdrMouseUp(this, new iGColHdrMouseUpEventArgs(h.Col.index, new Rectangle(body.X + colStart[i] - hOffset, headerRect.Y, h.Col.Width, headerRect.Height), e.Button));
			}
		}

		protected override void OnDoubleClick(EventArgs e)
		{
			base.OnDoubleClick(e);
			Hit h = HitTest(PointToClient(MousePosition));
			if (h.Area == Area.GroupRow && !h.OnGlyph) Toggle(h.Row);
			else if (h.Area == Area.Cell) BeginEdit(h.Row, h.Col);
		}

		protected override bool IsInputKey(Keys keyData)
		{
			switch (keyData & Keys.KeyCode)
			{
				case Keys.Up: case Keys.Down: case Keys.Left: case Keys.Right:
				case Keys.PageUp: case Keys.PageDown: case Keys.Home: case Keys.End:
					return true;
			}
			return base.IsInputKey(keyData);
		}

		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown(e);
			if (e.Handled) return;
			bool group = curRow != null && curRow.Type == iGRowType.AutoGroupRow;
			switch (e.KeyCode)
			{
				case Keys.Up: MoveBy(-1, false, e.Shift); break;
				case Keys.Down: MoveBy(1, false, e.Shift); break;
				case Keys.PageUp: MoveBy(-PageRows(), false, e.Shift); break;
				case Keys.PageDown: MoveBy(PageRows(), false, e.Shift); break;
				case Keys.Home: MoveBy(0, true, e.Shift); break;
				case Keys.End: MoveBy(Shown().Count - 1, true, e.Shift); break;
				case Keys.Left:
				case Keys.Right:
					bool right = e.KeyCode == Keys.Right;
					if (group) { if (curRow.expanded != right) Toggle(curRow); }
					else if (!RowMode && curCol != null)
					{
						int i = visCols.IndexOf(curCol) + (right ? 1 : -1);
						if (i >= 0 && i < visCols.Count) SetCurrent(curRow, visCols[i]);
					}
					break;
				case Keys.Space: if (group) Toggle(curRow); break;
				case Keys.A:
					if (!e.Control || SelectionMode != iGSelectionMode.MultiExtended) return;
					PerformAction(iGActions.SelectAll);
					break;
				case Keys.F2:
				case Keys.Enter:
					if (curRow != null && !group) BeginEdit(curRow, curCol ?? visCols.FirstOrDefault());
					break;
				default: return;
			}
			e.Handled = true;
		}

		/// <summary>Opens the text editor on a cell, unless the grid, the column or a RequestEdit handler forbids it.</summary>
		private void BeginEdit(iGRow row, iGCol col)
		{
			if (ReadOnly || col == null || row.Type != iGRowType.Normal || col.CellStyle.ReadOnly == iGBool.True) return;
			iGRequestEditEventArgs a = new iGRequestEditEventArgs(row.index, col.index);
			if (RequestEdit != null) RequestEdit(this, a);
			if (!a.DoDefault) return;
			EnsureVisible(row);
			Rectangle r = CellBounds(row, col);
			if (r.IsEmpty) return;
			if (editor == null)
			{
				editor = new TextBox { BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle, Visible = false };
				editor.KeyDown += (s, e) =>
				{
					if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Escape) { EndEdit(e.KeyCode == Keys.Enter); e.Handled = e.SuppressKeyPress = true; }
				};
				editor.Leave += (s, e) => EndEdit(true);
				Controls.Add(editor);
			}
			editCell = row.GetCell(col.index);
			editor.Font = Font;
			editor.Text = editCell.Text;
			editor.Bounds = r;
			editor.Visible = true;
			editor.Focus();
			editor.SelectAll();
		}

		private void EndEdit(bool commit)
		{
			if (editCell == null) return;
			iGCell cell = editCell;
			editCell = null;
			bool hadFocus = editor.Focused;
			editor.Visible = false;
			if (hadFocus) Focus();
			if (!commit) return;
			cell.Value = editor.Text;
			if (AfterCommitEdit != null) AfterCommitEdit(this, new iGAfterCommitEditEventArgs(cell.row.index, cell.col.index));
		}
	}
}
