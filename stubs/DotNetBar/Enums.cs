// Stand-in for the DotNetBar enums that the designer code sets (the DevComponents controls are not
// served by any registry). Only the members the project uses, beside each enum's default.
namespace DevComponents.DotNetBar
{
	public enum eDotNetBarStyle { OfficeXP, Office2007 }
	public enum eStyleTextAlignment { Near, Center, Far }
	public enum eColorSchemePart { None, PanelBorder }
	public enum eImagePosition { Left, Right, Top, Bottom }
	public enum eCheckBoxStyle { CheckBox, RadioButton }
}
