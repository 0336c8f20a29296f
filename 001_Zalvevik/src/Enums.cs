/*
 * The enumerations the library's controls, painters, converters and printing classes share. Where
 * the code names one value in several ways, the later names are aliases of the first, so every
 * painter and hit test that tests one of the names agrees with the others.
 */
namespace Zalvevik
{
	/// <summary>
	/// Background pattern painted by ZalvevikControlPaint.DrawBackground. The three gradient names
	/// are the ExplorerBar's names for the patterns the painter already draws.
	/// </summary>
	public enum enumFillType
	{
		Default, None, Solid, Horizontal, Vertical, Diagonal, ReverseDiagonal, HorizontalBump,
		VerticalBump, Diamond, Pyramid, Circle, Ellipse, HorizontalEdge, VerticalEdge,
		HorizontalGradient = Horizontal, VerticalGradient = Vertical, VerticalCenterGradient = VerticalBump
	}

	/// <summary>
	/// Border drawn by ZalvevikControlPaint.DrawBorder. Solid is the one-pixel line of Regular, and
	/// the two 3D names are the one-pixel raised border.
	/// </summary>
	public enum enumBorderType
	{
		Default, None, Regular, RoundedEdge, Raised, Lowered, RaisedThin, LoweredThin,
		Solid = Regular, Thin3D = RaisedThin, SolidAndFlat3D = RaisedThin
	}

	/// <summary>
	/// Cell and column alignment; Default (also None) means the caller's default alignment.
	/// </summary>
	public enum enumAlignment
	{
		Default, TopLeft, TopCenter, TopRight, MiddleLeft, MiddleCenter, MiddleRight,
		BottomLeft, BottomCenter, BottomRight, None = Default
	}

	public enum enumCheckBox { None, Flat, Standard, System, Custom }

	public enum enumDataType { Text, Integer, Real, Boolean, DateTime, Image }

	public enum enumArrowAlign { Left, Right }

	public enum enumArrowDirection { Up, Down, Left, Right }

	public enum enumArrowType { Solid, LineType1, LineType2, LineType3 }

	public enum enumImageStyle { TopLeft, TopRight, BottomLeft, BottomRight, Centered, Tiled, Scaled, ScaledKeepRatio }

	public enum enumDragStatus { None, Header, LineItem }

	public enum enumHostControl { None, Schedule }

	public enum enumItemHeightType { Fixed, Variable }

	public enum enumLineType { None, Dotted }

	public enum enumPreColumnType { None, Arrow, Number0, Number1, Picture }

	public enum enumSelDirection { None, Up, Down }

	public enum enumStyle { Standard, XP }

	public enum enumPrintUnit { Inch, Cm, Mm }

	/// <summary>
	/// Acending and Forward name Ascend, Descending names Descend.
	/// </summary>
	public enum enumSortDirection
	{
		Ascend, Descend, Acending = Ascend, Descending = Descend, Forward = Ascend
	}

	/// <summary>
	/// Indent reads the horizontal scroll value as a count of columns to skip, Scroll as pixels.
	/// </summary>
	public enum enumHorzScrollType
	{
		Indent, Scroll, Width = Indent, AutoSize = Scroll, Columns = Scroll
	}

	/// <summary>
	/// Highlight colours the whole selected row; TextOnly colours only the text of its first cell.
	/// </summary>
	public enum enumSelectedStyle
	{
		Highlight, TextOnly, All = Highlight, Regular = Highlight, Row = Highlight
	}

	/// <summary>
	/// TreeView is the outline look. The other names are the list look, where top-level rows get no
	/// indent and only rows with children get a marker.
	/// </summary>
	public enum enumListType
	{
		TreeView, List, Default = List, Flat = List, Items = List, Tree = List, Standard = List,
		ListView = List, Explorer = List
	}
}
