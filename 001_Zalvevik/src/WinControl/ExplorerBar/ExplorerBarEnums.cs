/*
 * Settings of the explorer bar: its look preset, its layout, the drawn expand arrows and the
 * hover feedback.
 */
namespace Zalvevik.WinControl.ExplorerBar
{
	/// <summary>
	/// Preset looks, applied when ControlStyle is assigned: three task-pane looks (blue, olive, a
	/// tool box) and two Outlook looks (the navigation pane and the older side bar).
	/// </summary>
	public enum enumControlStyle { Blue, Olive, Toolbox, Navigation, Sidebar }

	/// <summary>
	/// Explorer: collapsible lists, one under the other. Outlook: the selected list fills the top,
	/// the lists are bars below it. MultiColumn: collapsible lists whose items stand in columns.
	/// </summary>
	public enum enumControlType { Explorer, Outlook, MultiColumn }

	/// <summary>
	/// Drawn expand arrow: a thin chevron (Light) or a bold one (Dark).
	/// </summary>
	public enum enumArrowStyle { Light, Dark }

	/// <summary>
	/// Hover feedback: the Over colours (Colors), or the item's image drawn at full strength
	/// (Image).
	/// </summary>
	public enum enumHighlightType { Colors, Image }
}
