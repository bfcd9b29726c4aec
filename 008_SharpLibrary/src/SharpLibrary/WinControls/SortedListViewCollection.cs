namespace SharpLibrary.WinControls
{
  public enum SortArrowStyle { Sunken, Flat }

  public enum SortedListViewSortDirection { Ascending, Descending }

  /// <summary>
  /// How column text is compared when sorting; Custom defers to caller-supplied logic.
  /// </summary>
  public enum SortedListViewFormatType { String, Numeric, Date, Custom }
}
