// Stand-in for Janus.Windows.GridEX.GridEX: a read-only grid over a DataGridView that shows the
// rows of its DataSource once RetrieveStructure has made a column for each field, and hands those
// rows back through GetRows.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Janus.Windows.GridEX
{
	public enum InheritableBoolean { Default, False, True }
	public enum FilterMode { None, Automatic }

	public class GridEX : DataGridView
	{
		public GridEX()
		{
			AutoGenerateColumns = false;
			ReadOnly = true;
			AllowUserToAddRows = false;
			AllowUserToDeleteRows = false;
		}

		public FilterMode FilterMode { get; set; }
		public bool GroupByBoxVisible { get; set; }

		public InheritableBoolean RowHeaders
		{
			get { return RowHeadersVisible ? InheritableBoolean.True : InheritableBoolean.False; }
			set { RowHeadersVisible = value != InheritableBoolean.False; }
		}

		/// <summary>The root table; its columns are the grid's.</summary>
		public GridEXTable[] Tables
		{
			get
			{
				var columns = new List<GridEXColumn>();
				foreach (DataGridViewColumn c in Columns) columns.Add(new GridEXColumn(c));
				return new[] { new GridEXTable(columns) };
			}
		}

		/// <summary>Makes one column for each field of the data source, captioned with the field's name.</summary>
		public void RetrieveStructure()
		{
			Columns.Clear();
			foreach (PropertyDescriptor field in BindingContext[DataSource, DataMember].GetItemProperties())
				Columns.Add(new DataGridViewTextBoxColumn { Name = field.Name, HeaderText = field.Name, DataPropertyName = field.Name });
		}

		public void ClearStructure()
		{
			Columns.Clear();
		}

		public void AutoSizeColumns()
		{
			AutoResizeColumns();
		}

		public GridEXRow[] GetRows()
		{
			var rows = new List<GridEXRow>();
			foreach (DataGridViewRow r in Rows) rows.Add(new GridEXRow(r));
			return rows.ToArray();
		}
	}

	public class GridEXTable
	{
		internal GridEXTable(List<GridEXColumn> columns) { Columns = columns; }

		public List<GridEXColumn> Columns { get; private set; }
	}

	public class GridEXColumn
	{
		private readonly DataGridViewColumn column;

		internal GridEXColumn(DataGridViewColumn column) { this.column = column; }

		public string Caption { get { return column.HeaderText; } set { column.HeaderText = value; } }
	}

	public class GridEXRow
	{
		private readonly DataGridViewRow row;

		internal GridEXRow(DataGridViewRow row) { this.row = row; }

		/// <summary>The row's cells, by column name.</summary>
		public Dictionary<string, GridEXCell> Cells
		{
			get
			{
				var cells = new Dictionary<string, GridEXCell>();
				foreach (DataGridViewCell c in row.Cells) cells[c.OwningColumn.Name] = new GridEXCell(c);
				return cells;
			}
		}
	}

	public class GridEXCell
	{
		private readonly DataGridViewCell cell;

		internal GridEXCell(DataGridViewCell cell) { this.cell = cell; }

		public object Value { get { return cell.Value; } }
	}
}
