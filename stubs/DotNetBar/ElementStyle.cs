// Stand-in for DevComponents.DotNetBar.ElementStyle: the style settings the designer code sets on
// a ribbon's title and a list view's border. They are kept; the stand-in controls draw plainly.
namespace DevComponents.DotNetBar
{
	public class ElementStyle
	{
		public string Class { get; set; }
		public int PaddingBottom { get; set; }
		public int PaddingTop { get; set; }
		public eStyleTextAlignment TextAlignment { get; set; }
		public eColorSchemePart TextShadowColorSchemePart { get; set; }
	}
}
