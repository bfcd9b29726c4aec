namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Built-in glyphs; None means no image.
  /// </summary>
  public enum StockImage
  {
    ArrowDown, ArrowUp, ArrowLeft, ArrowRight, Close, Ellipse, Check, Plus, Minus, None
  }
}
