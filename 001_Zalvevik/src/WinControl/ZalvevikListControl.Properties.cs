/*
 * Holds the appearance and behaviour settings of a list and tree control as designer-visible
 * properties, each backed by an m_-prefixed field of the partial class. Nearly every setter stores
 * the value and then calls Invalidate, which queues a repaint so the next paint pass reads the new
 * setting; some setters first return early when the value is unchanged, and others repaint on
 * every assignment. Fonts are stored as null until assigned and resolved to a default in the
 * getter, and paired ShouldSerialize and Reset methods let the Windows Forms designer persist only
 * explicitly assigned fonts and image lists. A few setters clamp or substitute the incoming value,
 * so reading a property back can differ from what was assigned. Some behaviour and sorting
 * settings are stored without any repaint.
 */
namespace Zalvevik.WinControl
{
	using System;
	using System.Drawing;
	using System.Drawing.Text;
	using System.ComponentModel;
	using System.Drawing.Printing;
	using System.Windows.Forms;

	/// <summary>	
	/// Provides a user control that displays line items with customizable borders, images, headers, a title and a pre-column section.
	/// </summary>
	public partial class ZalvevikListControl :  zalvevikControl
	{
		#region Properties

		/// <summary>
		/// Determines how the position of text and image relative to each other.
		/// </summary>
		/// <value>
		/// One of the <see cref="System.Windows.Forms.TextImageRelation"/> values. The default is Overlay.
		/// </value>
		[Category("Header")]
		[Description("Determines how the position of text and image relative to each other.")]
		[DefaultValue(TextImageRelation.Overlay)]
		public TextImageRelation HeaderTextImageRelation
		{
			get
			{
				// Returns the stored relation as is; unlike the font properties there is no
				// fallback value to resolve.
				return m_enumTextImageRelation;
			}
			set
			{
				// The comparison makes assigning the current relation a no-op, so repeated
				// assignments with the same value cause no extra repaint.
				if(value != m_enumTextImageRelation)
				{
					// The field is updated before Invalidate so that the queued paint already sees
					// the new relation.
					m_enumTextImageRelation = value;
					// Invalidate marks the whole control for repainting rather than only the
					// header, so header changes cost a full redraw on the next paint.
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// Determines the pattern used to paint the background of the column headers.
		/// </summary>
		/// <value>
		/// A <see cref="enumFillType"/> representing the fill pattern. The default is enumFillType.Solid.
		/// </value>
		[Category("Header")]
		[Description("Determines the pattern used to paint the background of the column headers.")]
		[DefaultValue(enumFillType.Solid)]
		public enumFillType HeaderFillType
		{
			get
			{
				// Returns the stored fill pattern directly; any value of the enum, including ones
				// outside its named members, comes back unchanged.
				return m_enumHeaderFillType;
			}
			set
			{
				// No equality check guards this setter, so every assignment repaints, even one
				// that repeats the current fill type.
				m_enumHeaderFillType = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the font used for the text in the column headers of the control.
		/// </summary>
		/// <value>
		/// A <see cref="System.Drawing.Font"/> representing the font used for the text. The default is DefaultFont.
		/// </value>
		[Category("Header")]
		[Description("Determines the font used for the text in the column headers of the control.")]
		public Font HeaderFont
		{
			get
			{
				// An unassigned font is held as null and resolved on each read, so callers always
				// get a Font object. Until one is set, the result is Control.DefaultFont.
				return (m_fntHeader == null) ? Control.DefaultFont : m_fntHeader;
			}
			set
			{
				// Null is accepted and stored, which restores the Control.DefaultFont fallback on
				// the next read; ResetHeaderFont relies on this.
				m_fntHeader = value;
				this.Invalidate();
			}
		}
		/// <summary>
		///  Determines a value indicating whether the <see cref="HeaderFont"/> property should be persisted.
		/// </summary>
		/// <returns>true if the property should be persisted; otherwise, false.</returns>
		protected bool ShouldSerializeHeaderFont()
		{
			// The designer finds this method by its name; a null field means the fallback is in
			// effect, so no font assignment is written into the form's generated code.
			return m_fntHeader != null;
		}
		/// <summary>
		/// Resets the <see cref="HeaderFont"/> property to its default value.
		/// </summary>
		[
		EditorBrowsable(EditorBrowsableState.Never),
		Browsable(false),
		Bindable(false),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		Localizable(true)
		]
		public void ResetHeaderFont()
		{
			// Goes through the property rather than the field so the control also repaints;
			// afterwards HeaderFont reads as Control.DefaultFont and ShouldSerializeHeaderFont
			// returns false.
			this.HeaderFont = null;
		}
		/// <summary>
		/// Gets the font of the text displayed in the column headers.
		/// </summary>
		/// <returns>
		/// The <see cref="Font"/> explicitly assigned to the column headers, or null if none was assigned.
		/// </returns>
		[
		Localizable(true),
		Bindable(false),
		Browsable(false),
		EditorBrowsable(EditorBrowsableState.Never),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		]
		public Font GetHeaderFont()
		{
			// Unlike HeaderFont, this returns the raw field, so a caller can tell an explicit font
			// from the fallback: null means none was assigned, not that the control has no font.
			return m_fntHeader;
		}

		/// <summary>
		/// Determines the foreground color of the column headers.
		/// </summary>
		/// <value>
		/// A <see cref="System.Drawing.Color"/> representing the foreground color of the column headers. The default is Color.ControlText.
		/// </value>
		[Category("Header")]
		[Description("Determines the foreground color of the column headers.")]
		[DefaultValue(typeof(Color), "ControlText")]
		public virtual Color HeaderForeColor
		{
			get
			{
				// The colour is returned as stored, with no system-colour fallback applied here.
				return m_clrHeaderForeColor;
			}
			set
			{
				// Color is a value type, so the header keeps its own copy of the colour; there is
				// no equality check, so each assignment repaints.
				m_clrHeaderForeColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the height of the column headers.
		/// </summary>
		/// <value>
		/// An <see cref="Int32"/> representing the height of the column headers. The default is 40.
		/// </value>
		[Category("Header")]
		[DefaultValue(40)]
		[Description("Determines the height of the column headers.")]
		public int HeaderHeight
		{
			get
			{
				// Always zero or more, because the setter below clamps negative input.
				return m_nHeaderHeight;
			}
			set
			{
				// Negative heights are clamped to zero: -10 stores 0, while 25 stores 25
				// unchanged. There is no upper bound, so a height larger than the control is kept
				// as given.
				m_nHeaderHeight = Math.Max(0,value);
				// The repaint follows the clamp, so the paint pass only ever sees a non-negative
				// header height.
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the value used to calculate the horizontal and vertical position of the images within the column headers.
		/// </summary>
		/// <value>
		/// A <see cref="System.Drawing.Point"/> representing the offset from the headers where images will be drawn. The default is 0, 0.
		/// </value>
		[Category("Header")]
		[Description("Determines the value used to calculate the horizontal and vertical position of the images within the column headers.")]
		[DefaultValue(typeof(Point),"0,0")]
		public Point HeaderImageOffset
		{
			get
			{
				// Returns the stored offset, which may contain negative coordinates.
				return m_ptHeaderImageOffset;
			}
			set
			{
				// The point is kept as given, with no clamping; a negative X or Y is stored as is.
				m_ptHeaderImageOffset = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the value used to calculate the horizontal and vertical position of the text within the column headers.
		/// </summary>
		/// <value>
		/// A <see cref="System.Drawing.Point"/> representing the offset from the headers where text will be drawn. The default is 0, 0.
		/// </value>
		[Category("Header")]
		[Description("Determines the value used to calculate the horizontal and vertical position of the text within the column headers.")]
		[DefaultValue(typeof(Point),"0,0")]
		public Point HeaderTextOffset
		{
			get
			{
				// Returns the stored text offset unchanged.
				return m_ptHeaderTextOffset;
			}
			set
			{
				// Like the image offset, the text offset is stored without validation, so a
				// negative X or Y is kept.
				m_ptHeaderTextOffset = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the style of the header.
		/// </summary>
		/// <value>
		/// One of the <see cref="enumStyle"/> values. The default is enumStyle.Standard.
		/// </value>
		[Category("Header")]
		[Description("Determines the style of the header.")]
		[DefaultValue(enumStyle.Standard)]
		public enumStyle HeaderStyle
		{
			get
			{
				// Returns the stored style without checking it against the enum's named members.
				return m_enumHeaderStyle;
			}
			set
			{
				// Any enum value is accepted and stored, followed by an unconditional repaint.
				m_enumHeaderStyle = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the color of the horizontal grid lines.
		/// </summary>
		/// <value>
		/// A <see cref="System.Drawing.Color"/> representing the color of the horizontal grid lines. The default is Color.ControlDark.
		/// </value>
		[DefaultValue(typeof(Color),"ControlDark")]
		[Category("List")]
		[Description("Determines the color of the horizontal grid lines.")]
		public Color HorzGridColor
		{
			get
			{
				// Returns the stored grid colour.
				return m_clrHorzGridColor;
			}
			set
			{
				// Repaints on every assignment, unlike HorzGridLines below, which skips unchanged
				// values.
				m_clrHorzGridColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines whether or not horizontal grid lines will be drawn between the items.
		/// </summary>
		/// <value>
		/// true if horizontal grid lines will be drawn between the lines; otherwise, false. The default is false.
		/// </value>
		[Category("List")]
		[Description("Determines whether or not horizontal grid lines will be drawn between the items.")]
		[DefaultValue(false)]
		public bool HorzGridLines
		{
			get
			{
				// Returns the stored flag directly.
				return m_bHorzGridLines;
			}
			set
			{
				// Returning early when the flag already matches avoids a needless repaint of the
				// whole list.
				if (m_bHorzGridLines == value)
				{
					return;
				}
				// The field is only written when the value really changes, so the repaint below
				// always reflects a new setting.
				m_bHorzGridLines = value;

				// Invalidate follows the field update so the next paint either draws or omits the
				// lines between items.
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the width of the horizontal grid lines.
		/// </summary>
		/// <value>
		/// An <see cref="Int32"/> representing the pixel width of the horizontal grid lines, The default is 1.
		/// </value>
		[DefaultValue(1)]
		[Category("List")]
		[Description("Determines the width of the horizontal grid lines.")]
		public int HorzGridWidth
		{
			get
			{
				// Returns the stored width, which is not guaranteed to be positive.
				return m_nHorzGridWidth;
			}
			set
			{
				// The only guard is this equality check; zero and negative widths pass through and
				// are stored as given.
				if (m_nHorzGridWidth == value)
				{
					return;
				}
				m_nHorzGridWidth = value;
				// Reached only for a changed width, so an identical assignment never causes a
				// repaint.
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the horizontal scrolling action for the list.
		/// </summary>
		/// <value>
		/// An <see cref="enumHorzScrollType"/> representing the scrolling action for the list. The default is enumHorzScrollType.Width.
		/// </value>
		[Category("List")]
		[Description("Determines the horizontal scrolling action for the list.")]
		[DefaultValue(enumHorzScrollType.Width)]
		public enumHorzScrollType HorzScrollType
		{
			get
			{
				// Returns the stored scrolling action.
				return m_enumHorzScrollType;
			}
			set
			{
				// Stored without an equality check or range check.
				m_enumHorzScrollType = value;
				// Repaints on every assignment, even when the scroll type is unchanged.
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the user control parent's host for the list.
		/// </summary>
		/// <value>
		/// An <see cref="enumHostControl"/> representing the control host. The default is enumHostControl.None.
		/// </value>
		[Bindable(false)]
		[DefaultValue(enumHostControl.None)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		protected enumHostControl HostControl
		{
			get
			{
				// Returns the stored host kind; the attributes keep this value out of the property
				// grid.
				return m_enumHostControl;
			}
			set
			{
				// Being protected, only this class and classes derived from it can set the host;
				// the hidden serialization attribute means the value is never written into
				// designer code.
				m_enumHostControl = value;
				// A change of host repaints the control on the next paint pass.
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the image used to replace the stock close node image.
		/// </summary>
		/// <value>
		/// An <see cref="System.Drawing.Image"/> representing the image to be used for the close node image. The default is null.
		/// </value>
		[Category("List")]
		[DefaultValue(null)]
		[Description("Determines the image used to replace the stock close node image.")]
		public Image ImageMinus
		{
			get
			{
				// Note that ImageMinus reads the m_imgClose field; the property name and field
				// name are paired as they stand.
				return m_imgClose;
			}
			set
			{
				// The setter keeps the reference it is given and accepts null, with no equality
				// check.
				m_imgClose = value;
				// Every assignment repaints, even when the same image is passed again.
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the image list containing status images.
		/// </summary>
		/// <value>
		/// An <see cref="System.Windows.Forms.ImageList"/> representing the image list that contains all of the possible state images.
		/// </value>
		[Category("Collections")]
		[Description("The image list for the contol.")]
		public virtual ImageList ImageList
		{
			get
			{
				// Returns the stored image list, which is null until one is assigned.
				return m_ImageList;
			}
			set
			{
				// This is a reference comparison: assigning the same ImageList instance skips the
				// repaint, while a different instance with identical images still repaints.
				if (m_ImageList == value)
				{
					return;
				}
				// The control holds the reference as given; null clears the list.
				m_ImageList = value;
				// Reached only when the reference actually changes.
				this.Invalidate();
			}
		}
		/// <summary>
		/// Determines a value indicating whether the <see cref="ImageList"/> property should be persisted.
		/// </summary>
		/// <returns>A value indicating whether this property should be persisted. true if it should be persisted; otherwise, false.</returns>
		[
		Localizable(true),
		Bindable(false),
		Browsable(false),
		EditorBrowsable(EditorBrowsableState.Never),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		]
		public bool ShouldSerializeImageList()
		{
			// Lets the designer persist the image list only when one is assigned; a null list
			// writes nothing.
			return (m_ImageList != null);
		}
		/// <summary>
		/// Resets the <see cref="ImageList"/> property to its default value.
		/// </summary>
		[
		Localizable(true),
		Bindable(false),
		Browsable(false),
		EditorBrowsable(EditorBrowsableState.Never),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		]
		public void ResetImageList()
		{
			// Goes through the property, so a non-null list is cleared with a repaint, while
			// resetting an already null list returns early.
			this.ImageList = null;
		}

		/// <summary>
		/// Determines the color used to paint the background of a selected item when the control no longer has focus.
		/// </summary>
		/// <value>
		/// A <see cref="System.Drawing.Color"/> representing the background color. The default is Color.InactiveCaption.
		/// </value>
		[Category("List")]
		[Description("Determines the color used to paint the background of a selected item when the control no longer has focus.")]
		[DefaultValue(typeof(Color), "InactiveCaption")]
		public Color InactiveBackColor
		{
			get
			{
				// Returns the stored inactive background colour.
				return m_clrInactiveBackColor;
			}
			set
			{
				// An unchanged colour returns early, so setting the current value causes no
				// repaint.
				if (m_clrInactiveBackColor == value)
				{
					return;
				}
				// The field is written only after the equality check passes.
				m_clrInactiveBackColor = value;
				// Repaint requested only for a real change of colour.
				this.Invalidate();
			}
		}
		
		/// <summary>
		/// Determines the color used to paint the text of a selected item when the control no longer has focus.
		/// </summary>
		/// <value>
		/// A <see cref="System.Drawing.Color"/> representing the text color. The default is Color.InactiveCaptionText.
		/// </value>
		[Category("List")]
		[Description("Determines the color used to paint the text of a selected item when the control no longer has focus.")]
		[DefaultValue(typeof(Color), "InactiveCaptionText")]
		public Color InactiveForeColor
		{
			get
			{
				// Returns the stored inactive text colour.
				return m_clrInactiveForeColor;
			}
			set
			{
				// Same early-return guard as InactiveBackColor, so identical assignments skip the
				// repaint.
				if (m_clrInactiveForeColor == value)
				{
					return;
				}
				// Stored only when it differs from the current colour.
				m_clrInactiveForeColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the image used to replace the stock open node image.
		/// </summary>
		/// <value>
		/// An <see cref="System.Drawing.Image"/> representing the image to be used for the open node image. The default is null.
		/// </value>
		[Category("List")]
		[DefaultValue(null)]
		[Description("Determines the image used to replace the stock open node image.")]
		public Image ImagePlus
		{
			get
			{
				// ImagePlus reads the m_imgOpen field, the counterpart of ImageMinus and
				// m_imgClose.
				return m_imgOpen;
			}
			set
			{
				// Accepts null and any image reference, with no equality check.
				m_imgOpen = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the image used to replace the stock check up state item image.
		/// </summary>
		/// <value>
		/// An <see cref="System.Drawing.Image"/> representing the up state image of the check box. The default is null.
		/// </value>
		[Category("List")]
		[DefaultValue(null)]
		[Description("Determines the image used to replace the stock check up state item image.")]
		public Image ImageCheckUp
		{
			get
			{
				// Returns the stored up-state image or null.
				return m_imgCheckUp;
			}
			set
			{
				// Stored as given, null included; each assignment repaints.
				m_imgCheckUp = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the image used to replace the stock check down state item image.
		/// </summary>
		/// <value>
		/// An <see cref="System.Drawing.Image"/> representing the down state image of the check box. The default is null.
		/// </value>
		[Category("List")]
		[DefaultValue(null)]
		[Description("Determines the image used to replace the stock check down state item image.")]
		public Image ImageCheckDown
		{
			get
			{
				// Returns the stored down-state image or null.
				return m_imgCheckDown;
			}
			set
			{
				// Stored as given, null included; each assignment repaints.
				m_imgCheckDown = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the image used to replace the stock check disabled state item image.
		/// </summary>
		/// <value>
		/// An <see cref="System.Drawing.Image"/> representing the disabled state image of the check box. The default is null.
		/// </value>
		[Category("List")]
		[DefaultValue(null)]
		[Description("Determines the image used to replace the stock check disabled state item image.")]
		public Image ImageCheckDisabled
		{
			get
			{
				// Returns the stored disabled-state image or null.
				return m_imgCheckDisabled;
			}
			set
			{
				// Stored as given, null included; each assignment repaints.
				m_imgCheckDisabled = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the border type for the node items.
		/// </summary>
		/// <value>
		/// One of the enumBorderType values. The default is enumBorderType.None.
		/// </value>
		[Category("List")]
		[Description("Determines the border type for the node items.")]
		[DefaultValue(enumBorderType.None)]
		public enumBorderType ItemBorder
		{
			get
			{
				// Returns the stored item border type.
				return m_enumItemBorder;
			}
			set
			{
				// Any enum value is stored; the repaint below always follows.
				m_enumItemBorder = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the background color of the item header.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the header color. The default Color.Empty.
		/// </value>
		[Category("List")]
		[Description("Determines the background color of the item header.")]
		[DefaultValue(typeof(Color), "")]
		public Color ItemHeaderColor
		{
			get
			{
				// Returns the stored colour, which may be Color.Empty.
				return m_clrItemHeaderColor;
			}
			set
			{
				// Color.Empty is accepted and stored like any other colour; this setter does not
				// treat it specially.
				m_clrItemHeaderColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the offset value used to calculate the height of the line items.
		/// </summary>
		/// <value>
		/// An <see cref="int"/> representing the distance to add or subtract from the default height of item line. The default is 0.
		/// </value>
		[Category("List")]
		[Description("Determines the offset value used to calculate the height of the line items.")]
		[DefaultValue(0)]
		public virtual int ItemHeightOffset
		{
			get
			{
				// Returns the stored offset, which may be negative.
				return m_nItemHeightOffset;
			}
			set
			{
				// No range check: negative offsets are kept as given, and the value is stored even
				// when it matches the current one.
				m_nItemHeightOffset = value;
				// Each assignment repaints so the line heights are re-evaluated with the new
				// offset on the next paint.
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines how the line item heights are calculated.
		/// </summary>
		/// <value>
		/// One of the ItemHeightType values. The default is ItemHeightType.Fixed.
		/// </value>
		[Category("List")]
		[Description("Determines how the line item heights are calculated.")]
		[DefaultValue(enumItemHeightType.Fixed)]
		public virtual enumItemHeightType ItemHeightType
		{
			get
			{
				// Returns the stored height calculation type.
				return m_enumItemHeightType;
			}
			set
			{
				// Stored without an equality check, so every assignment repaints.
				m_enumItemHeightType = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines whether or not the text within a selected node can be placed into edit mode when it is clicked on for a second time.
		/// </summary>
		/// <value>
		/// true if the text of a selected node can be edited; otherwise, false. The default is false.
		/// </value>
		[Category("Behavior")]
		[Description("Determines whether or not the text within a selected node can be placed into edit mode when it is clicked on for a second time.")]
		[DefaultValue(false)]
		private bool LabelEdit
		{
			get
			{
				// Returns the stored flag; being private, this property is only reachable from
				// inside this class.
				return m_bLabelEdit;
			}
			set
			{
				// The flag is stored without a repaint, because it is not tied to anything drawn
				// by this setter.
				m_bLabelEdit = value;
			}
		}

		/// <summary>
		/// Determines the color used to paint the lines in the tree.
		/// </summary>
		/// <value>
		/// LineColor - LineColor representing the color used to paint the lines. The default is Color.ControlDarkDark.
		/// </value>
		[Category("List")]
		[Description("Determines the color used to paint the lines in the tree.")]
		[DefaultValue(typeof(Color), "ControlDarkDark")]
		public Color LineColor
		{
			get
			{
				// Returns the stored tree line colour.
				return m_clrLineColor;
			}
			set
			{
				// Stored without an equality check, so every assignment repaints.
				m_clrLineColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines whether or not the lines in the tree will be solid or dotted.
		/// </summary>
		/// <value>
		/// One of the LineType values. The default is enumLineType.None.
		/// </value>
		[Category("List")]
		[Description("Determines whether or not the lines in the tree will be solid or dotted.")]
		[DefaultValue(enumLineType.None)]
		public enumLineType LineType
		{
			get
			{
				// Returns the stored line type.
				return m_enumLineType;
			}
			set
			{
				// Skips both the store and the repaint when the line type is unchanged.
				if (m_enumLineType == value){
					return;
				}
				// Written only for a new value.
				m_enumLineType = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines how the node items will be drawn in the control.
		/// </summary>
		/// <value>
		/// One of the <see cref="enumListType"/> values. The default is <see cref="enumListType.TreeView"/>.
		/// </value>
		[DefaultValue(enumListType.TreeView)]
		[Category("Behavior")]
		[Description("Determines how the node items will be drawn in the control.")]
		public enumListType ListType
		{
			get
			{
				// Returns the stored list type.
				return m_enumListType;
			}
			set
			{
				// No equality check: assigning the current list type still triggers a full
				// repaint.
				m_enumListType = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines whether the line items can be resized with the mouse.
		/// </summary>
		/// <value>
		/// true if the items in the control can be resized with the mouse; otherwise, false. The default is true.
		/// </value>
		[Category("Behavior")]
		[Description("Determines whether the line items can be resized with the mouse.")]
		[DefaultValue(true)]
		public virtual bool LockLineHeight
		{
			get
			{
				// Returns the stored flag directly.
				return m_bLockLineHeight;
			}
			set
			{
				// Stored without calling Invalidate, so changing it has no visible effect until
				// some other change repaints the control.
				m_bLockLineHeight = value;
			}
		}

		/// <summary>
		/// Determines a value indicating whether the user is allowed to select more than one item at a time.
		/// </summary>
		/// <value>
		/// true if you can select multiple items in the list control; otherwise, false. The default is false.
		/// </value>
		[Category("Behavior")]
		[Description("Determines a value indicating whether the user is allowed to select more than one item at a time.")]
		[DefaultValue(false)]
		public bool MultiSelect
		{
			get
			{
				// Returns the stored flag.
				return m_bMultiSelect;
			}
			set
			{
				// An unchanged flag returns early, so no repaint is requested.
				if (m_bMultiSelect == value)
				{
					return;
				}
				// Written only when the flag actually changes.
				m_bMultiSelect = value;
				// Repaints so the selection display matches the new mode on the next paint.
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the collection of <see cref="NodeItemCollection"/>s assigned to the list control.
		/// </summary>
		/// <value>
		/// A <see cref="NodeItemCollection"/> representing the collection of the <see cref="ZalvevikListControl"/> node records.
		/// </value>
		[Bindable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		[Localizable(true)]
		public NodeItemCollection Nodes
		{
			get
			{
				// There is no setter, so callers change the list by adding or removing nodes
				// through the returned collection; the hidden attributes keep the designer from
				// serializing it.
				return m_arrNodeItems;
			}
		}

		/// <summary>
		/// Determines the background color of the pre-column section of a non-selected item.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the background color of the prefix column section of a non-selected item. The default is Color.Control.
		/// </value>
		[Category("List")]
		[Description("Determines the background color of the pre-column section of a non-selected item.")]
		[DefaultValue(typeof(Color),"Control")]
		public virtual Color PreColumnBackColor
		{
			get
			{
				// Returns the stored pre-column background colour.
				return m_clrPreColumnBackColor;
			}
			set
			{
				// Stored without an equality check; each assignment repaints.
				m_clrPreColumnBackColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the secondary background color of the pre-column section of a non-selected item.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the secondary background color used when creating a gradient fill
		/// for the background of the pre-column portion of the item. The default is Color.White.
		/// </value>
		[Category("List")]
		[Description("Determines the secondary background color of the pre-column section of a non-selected item.")]
		[DefaultValue(typeof(Color),"White")]
		public virtual Color PreColumnBackColorTo
		{
			get
			{
				// Returns the secondary colour used with PreColumnBackColor for the gradient.
				return m_clrPreColumnBackColorTo;
			}
			set
			{
				// Stored without an equality check; each assignment repaints.
				m_clrPreColumnBackColorTo = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the type of border to place around the pre-column section of a non-selected item.
		/// </summary>
		/// <value>
		/// One of the <see cref="enumBorderType"/> values. The default is enumBorderType.RaisedThin.
		/// </value>
		[Category("List")]
		[Description("Determines the type of border to place around the pre-column section of a non-selected item.")]
		[DefaultValue(enumBorderType.RaisedThin)]
		public enumBorderType PreColumnBorder
		{
			get
			{
				// Returns the stored border type for non-selected items.
				return m_enumPreColumnBorder;
			}
			set
			{
				// Any enum value is stored and followed by a repaint.
				m_enumPreColumnBorder = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the pattern used to paint the background of the pre-column section.
		/// </summary>
		/// <value>
		/// A <see cref="enumFillType"/> representing the fill pattern used to paint the background of the pre-column section. The default is enumFillType.Solid.
		/// </value>
		[Category("List")]
		[Description("Determines the pattern used to paint the background of the pre-column section.")]
		[DefaultValue(enumFillType.Solid)]
		public enumFillType PreColumnFillType
		{
			get
			{
				// Returns the stored fill pattern.
				return m_enumPreColumnFillType;
			}
			set
			{
				// Stored without an equality check; each assignment repaints.
				m_enumPreColumnFillType = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the font used for the text in the pre-column section.
		/// </summary>
		/// <value>
		/// A <see cref="Font"/> class representing the font used for the pre-column section text. The default is Control.DefaultFont.
		/// </value>
		[Category("List")]
		[Description("Determines the font used for the text in the pre-column section.")]
		public Font PreColumnFont
		{
			get
			{
				// Same null-fallback pattern as HeaderFont: the getter never returns null,
				// yielding Control.DefaultFont until a font is assigned.
				return (m_fntPreColumn == null) ? Control.DefaultFont : m_fntPreColumn;
			}
			set
			{
				// Null is accepted and restores the fallback on the next read.
				m_fntPreColumn = value;
				this.Invalidate();
			}
		}
		/// <summary>
		///  Determines a value indicating whether the <see cref="PreColumnFont"/> property should be persisted.
		/// </summary>
		/// <returns>true if the property should be persisted; otherwise, false.</returns>
		protected bool ShouldSerializePreColumnFont()
		{
			// A null field means the fallback is in use, so the designer writes no font
			// assignment.
			return m_fntPreColumn != null;
		}
		/// <summary>
		/// Resets the <see cref="PreColumnFont"/> property to its default value.
		/// </summary>
		[
		Localizable(true),
		Bindable(false),
		Browsable(false),
		EditorBrowsable(EditorBrowsableState.Never),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		]
		public void ResetPreColumnFont()
		{
			// Goes through the property so the control repaints; afterwards PreColumnFont reads as
			// Control.DefaultFont.
			this.PreColumnFont = null;
		}
		/// <summary>
		/// Gets the font of the text displayed in the pre-column section.
		/// </summary>
		/// <returns>
		/// The <see cref="Font"/> explicitly assigned to the pre-column section, or null if none was assigned.
		/// </returns>
		[
		Localizable(true),
		Bindable(false),
		Browsable(false),
		EditorBrowsable(EditorBrowsableState.Never),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		]
		public Font GetPreColumnFont()
		{
			// Returns the raw field, so null means no explicit font was assigned, even though
			// PreColumnFont would report a font.
			return m_fntPreColumn;
		}

		/// <summary>
		/// Determines the text color of the pre-column section of a non-selected item.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the text color of the prefix section of a non-selected line item. The default is Color.ControlText.
		/// </value>
		[Category("List")]
		[Description("Determines the text color of the pre-column section of a non-selected item.")]
		[DefaultValue(typeof(Color), "ControlText")]
		public virtual Color PreColumnForeColor
		{
			get
			{
				// Returns the stored text colour.
				return m_clrPreColumnForeColor;
			}
			set
			{
				// Stored without an equality check; each assignment repaints.
				m_clrPreColumnForeColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the picture clip within the pre-column section.
		/// </summary>
		/// <value>
		/// A <see cref="Image"/> representing the picture clip within the pre-column section. The default is null.
		/// </value>
		[Category("List")]
		[Description("Determines the picture clip within the pre-column section.")]
		[DefaultValue(null)]
		public Image PreColumnPicture
		{
			get
			{
				// Returns the stored picture or null.
				return m_imgPreColumn;
			}
			set
			{
				// The reference is stored as given, null included, and the control repaints.
				m_imgPreColumn = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the pre-column to be used on the list part of the control.
		/// </summary>
		/// <value>
		/// One of the PreColumnType values. The default is enumPreColumnType.None.
		/// </value>
		[Category("List")]
		[Description("Determines the pre-column to be used on the list part of the control.")]
		[DefaultValue(enumPreColumnType.None)]
		public enumPreColumnType PreColumnType
		{
			get
			{
				// Returns the stored pre-column type.
				return m_enumPreColumnType;
			}
			set
			{
				// Stored without an equality check; each assignment repaints.
				m_enumPreColumnType = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the width of the pre-column in the list.
		/// </summary>
		/// <value>
		/// An <see cref="Int32"/> representing the pre-column width in the list. The default is 30.
		/// </value>
		[Category("List")]
		[Description("Determines the width of the pre-column in the list.")]
		[DefaultValue(30)]
		public int PreColumnWidth
		{
			get
			{
				// Always at least 5, because the setter clamps small input.
				return m_nPreColumnWidth;
			}
			set
			{
				// Widths below 5 are raised to 5: 0 or -20 store 5, while 30 stays 30. There is no
				// upper bound.
				m_nPreColumnWidth = Math.Max(MIN_COLUMNWIDTH, value);
				// The repaint follows the clamp, so the paint pass never sees a width under 5.
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the background color of the pre-column section of a selected list item.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the background color of the prefix column section of a selected line item. The default is Color.Empty.
		/// </value>
		[Category("List")]
		[Description("Determines the background color of the pre-column section of a selected list item.")]
		[DefaultValue(typeof(Color), "")]
		public virtual Color PreSelectBackColor
		{
			get
			{
				// Returns the stored colour, which may be Color.Empty.
				return m_clrPreSelectBackColor;
			}
			set
			{
				// Color.Empty is stored like any other value, and the control repaints.
				m_clrPreSelectBackColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the type of border to place around the pre-column section of a selected list item.
		/// </summary>
		/// <value>
		/// One of the <see cref="enumBorderType"/> values. The default is enumBorderType.RaisedThin.
		/// </value>
		[Category("List")]
		[Description("Determines the type of border to place around the pre-column section of a selected list item.")]
		[DefaultValue(enumBorderType.RaisedThin)]
		public enumBorderType PreSelectBorder
		{
			get
			{
				// Returns the stored border type for selected items.
				return m_enumPreSelectBorder;
			}
			set
			{
				// Stored without an equality check; each assignment repaints.
				m_enumPreSelectBorder = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the text color of the pre-column section of a selected list item.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the text color of the prefix section of a selected line item. The default is Color.Empty.
		/// </value>
		[Category("List")]
		[Description("Determines the text color of the pre-column section of a selected list item.")]
		[DefaultValue(typeof(Color), "")]
		public virtual Color PreSelectForeColor
		{
			get
			{
				// Returns the stored colour, which may be Color.Empty.
				return m_clrPreSelectForeColor;
			}
			set
			{
				// Stored as given; each assignment repaints.
				m_clrPreSelectForeColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determine a value indicating whether the page should be printed exactly as its render in the form or customized colors.
		/// </summary>
		/// <value>
		/// true if the control should use its own list control colors when rendering for
		/// printout or preview; otherwise false to use customized colors. The default is true.
		/// </value>
		[Category("Reports")]
		[Description("Determine a value indicating whether the page should be printed exactly as its render in the form or customized colors.")]
		[DefaultValue(true)]
		public bool PrintPageControl
		{
			get
			{
				// Returns the stored flag.
				return m_bPrintPageControl;
			}
			set
			{
				// An unchanged flag returns early, though unlike most setters here no repaint
				// would follow anyway.
				if (m_bPrintPageControl == value)
				{
					return;
				}
				// Stored without calling Invalidate, so the on-screen display is not redrawn when
				// this flag changes.
				m_bPrintPageControl = value;
			}
		}

		/// <summary>
		/// Determines the background color of the header in a printed report.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the report header background color. The default is Color.Control.
		/// </value>
		[Category("Reports")]
		[Description("Determines the background color of the header in a printed report.")]
		[DefaultValue(typeof(Color), "Control")]
		public virtual Color PrintHeaderBackColor
		{
			get
			{
				// Returns the stored report header background colour.
				return m_clrPrintHeaderBackColor;
			}
			set
			{
				// Stored as given; the setter still repaints the on-screen control.
				m_clrPrintHeaderBackColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the text color of the header in a printed report.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the report header text color. The default is Color.ControlText.
		/// </value>
		[Category("Reports")]
		[Description("Determines the text color of the header in a printed report.")]
		[DefaultValue(typeof(Color), "ControlText")]
		public virtual Color PrintHeaderForeColor
		{
			get
			{
				// Returns the stored report header text colour.
				return m_clrPrintHeaderForeColor;
			}
			set
			{
				// Stored as given, followed by a repaint of the control.
				m_clrPrintHeaderForeColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the background color of the title in a printed report.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the report title background color. The default is Color.Control.
		/// </value>
		[Category("Reports")]
		[Description("Determines the background color of the title in a printed report.")]
		[DefaultValue(typeof(Color), "Control")]
		public virtual Color PrintTitleBackColor
		{
			get
			{
				// Returns the stored report title background colour.
				return m_clrPrintTitleBackColor;
			}
			set
			{
				// Stored as given, followed by a repaint of the control.
				m_clrPrintTitleBackColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the text color of the title in a printed report.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the report title text color. The default is Color.ControlText.
		/// </value>
		[Category("Reports")]
		[Description("Determines the text color of the title in a printed report.")]
		[DefaultValue(typeof(Color), "ControlText")]
		public virtual Color PrintTitleForeColor
		{
			get
			{
				// Returns the stored report title text colour.
				return m_clrPrintTitleForeColor;
			}
			set
			{
				// Stored as given, followed by a repaint of the control.
				m_clrPrintTitleForeColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the background color of the item in a printed report.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the report item background color. The default is Color.White.
		/// </value>
		[Category("Reports")]
		[Description("Determines the background color of the item in a printed report.")]
		[DefaultValue(typeof(Color), "White")]
		public virtual Color PrintItemBackColor
		{
			get
			{
				// Returns the stored report item background colour.
				return m_clrPrintItemBackColor;
			}
			set
			{
				// Stored as given, followed by a repaint of the control.
				m_clrPrintItemBackColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the text color of the item in a printed report.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the report item text color. The default is Color.ControlText.
		/// </value>
		[Category("Reports")]
		[Description("Determines the text color of the item in a printed report.")]
		[DefaultValue(typeof(Color), "ControlText")]
		public virtual Color PrintItemForeColor
		{
			get
			{
				// Returns the stored report item text colour.
				return m_clrPrintItemForeColor;
			}
			set
			{
				// Stored as given, followed by a repaint of the control.
				m_clrPrintItemForeColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the background color of a selected list item.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the background color of a selected item. The default is Color.Highlight.
		/// </value>
		[Category("List")]
		[Description("Determines the background color of a selected list item.")]
		[DefaultValue(typeof(Color),"Highlight")]
		public virtual Color SelectedBackColor
		{
			get
			{
				// Returns the stored selection background colour.
				return m_clrSelectedBackColor;
			}
			set
			{
				// Stored without an equality check, unlike SelectedBackColorTo below.
				m_clrSelectedBackColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the second background color of a selected list item.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the secondary background color of a selected item used to create a gradient fill.
		/// The default is Color.Highlight.
		/// </value>
		[Category("List")]
		[Description("Determines the second background color of a selected list item.")]
		[DefaultValue(typeof(Color),"Highlight")]
		public virtual Color SelectedBackColorTo
		{
			get
			{
				// Returns the stored secondary selection colour.
				return m_clrSelectedBackColorTo;
			}
			set
			{
				// Color.Equals compares the colour's name and known-colour state along with its
				// ARGB value, so a named colour and an ARGB colour with identical components count
				// as different and still repaint.
				if (m_clrSelectedBackColorTo.Equals(value))
				{
					return;
				}
				// Written only when the comparison above reports a difference.
				m_clrSelectedBackColorTo = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the type of border to place around the selected item.
		/// </summary>
		/// <value>
		/// One of the <see cref="enumBorderType"/> values. The default is enumBorderType.None.
		/// </value>
		[Category("Appearance")]
		[Description("Determines the type of border to place around the selected item.")]
		[DefaultValue(enumBorderType.None)]
		public enumBorderType SelectedBorder
		{
			get
			{
				return m_enumSelectedBorderType;
			}
			set
			{
				if (m_enumSelectedBorderType == value)
				{
					return;
				}
				// Every border type is stored as given, None (the default) included.
				m_enumSelectedBorderType = value;
				// Called for every value that passed the equality check.
				Invalidate();
			}
		}

		/// <summary>
		/// Determines the background color of a selected item.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the background color of a selected list item border. The default is Color.Empty.
		/// </value>
		[Category("List")]
		[Description("Determines the background color of a selected item.")]
		[DefaultValue(typeof(Color), "")]
		public virtual Color SelectedBorderColor
		{
			get
			{
				// Returns the stored border colour, which may be Color.Empty.
				return m_clrSelectedBorderColor;
			}
			set
			{
				// Stored without an equality check; each assignment repaints.
				m_clrSelectedBorderColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the pattern used to paint the background of the selected item.
		/// </summary>
		/// <value>
		/// A <see cref="enumFillType"/> representing the fill pattern for the background of the selected item. The default is enumFillType.Solid.
		/// </value>
		[Category("Appearance")]
		[Description("Determines the pattern used to paint the background of the selected item.")]
		[DefaultValue(enumFillType.Solid)]
		public enumFillType SelectedFillType
		{
			get
			{
				// Never returns None after an assignment, because the setter replaces None with
				// Solid.
				return m_enumSelectedFillType;
			}
			set
			{
				// Compares the raw incoming value, so assigning None while Solid is stored still
				// repaints.
				if (m_enumSelectedFillType == value)
				{
					return;
				}
				// None is replaced by Solid so that a selected item always gets a background fill;
				// assigning None reads back as Solid.
				if (value == enumFillType.None)
				{
					m_enumSelectedFillType = enumFillType.Solid;
				}
				else
				{
					// Other fill types are stored as given.
					m_enumSelectedFillType = value;
				}
				// Runs for every value that passed the equality check, including a substituted
				// None.
				Invalidate();
			}
		}

		/// <summary>
		/// Determines the font used to draw the text of a selected item.
		/// </summary>
		/// <value>
		/// A <see cref="Font"/> representing the font of the selected list item. The default is the parent's font, or Control.DefaultFont without a parent.
		/// </value>
		[Category("Appearance")]
		[Description("Determines the font used to draw the text of a selected item.")]
		public Font SelectedFont
		{
			get
			{
				// An explicitly assigned font always wins over the fallbacks below.
				if (m_fntSelected != null)
				{
					return m_fntSelected;
				}
				// With no font of its own, the selected text follows the parent's font at the
				// moment of reading, so a later change to the parent's font shows up without
				// touching this property.
				if (Parent != null)
				{
					return Parent.Font;
				}
				// Only an unparented control with no font of its own falls back to
				// Control.DefaultFont.
				return Control.DefaultFont;
			}
			set
			{
				// Null is accepted and re-enables the parent and default fallbacks.
				m_fntSelected = value;
				this.Invalidate();
			}
		}
		/// <summary>
		///  Determines a value indicating whether the <see cref="SelectedFont"/> property should be persisted.
		/// </summary>
		/// <returns>true if the property should be persisted; otherwise, false.</returns>
		protected bool ShouldSerializeSelectedFont()
		{
			// Only an explicit font is persisted; an inherited parent font or the default writes
			// nothing.
			return (m_fntSelected != null);
		}
		/// <summary>
		/// Resets the <see cref="SelectedFont"/> property to its default value.
		/// </summary>
		[
		EditorBrowsable(EditorBrowsableState.Never),
		Browsable(false),
		Bindable(false),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		Localizable(true)
		]
		public void ResetSelectedFont()
		{
			// Goes through the property so the control repaints and the parent-font fallback takes
			// effect again.
			this.SelectedFont = null;
		}

		/// <summary>
		/// Determines the text color of a selected list item.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the text color of a selected list item. The default is Color.HighlightText.
		/// </value>
		[Category("List")]
		[Description("Determines the text color of a selected list item.")]
		[DefaultValue(typeof(Color), "HighlightText")]
		public virtual Color SelectedForeColor
		{
			get
			{
				// Returns the stored selection text colour.
				return m_clrSelectedForeColor;
			}
			set
			{
				// Stored without an equality check; each assignment repaints.
				m_clrSelectedForeColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines how a line will colored when it is selected.
		/// </summary>
		/// <value>
		/// One of the <see cref="enumSelectedStyle"/> values. The default is enumSelectedStyle.All.
		/// </value>
		[Category("Appearance")]
		[Description("Determines how a line will colored when it is selected.")]
		[DefaultValue(enumSelectedStyle.All)]
		public enumSelectedStyle SelectedStyle
		{
			get
			{
				// Returns the stored selection style.
				return m_enumSelectedStyle;
			}
			set
			{
				// Store and repaint happen only when the style changes.
				if (m_enumSelectedStyle != value){
					m_enumSelectedStyle = value;
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// Determines whether or not arrows indicating the direction of the sort order will be displayed in the column headers.
		/// </summary>
		/// <value>
		/// true if arrows indicating the direction of the sort order will be displayed in the column headers; otherwise false. The default is true.
		/// </value>
		[Category("Sorting")]
		[Description("Determines whether or not arrows indicating the direction of the sort order will be displayed in the column headers.")]
		[DefaultValue(true)]
		public bool SortArrows
		{
			get
			{
				// Returns the stored flag.
				return m_bSortArrows;
			}
			set
			{
				// An unchanged flag returns early without a repaint.
				if (m_bSortArrows == value)
				{
					return;
				}
				m_bSortArrows = value;

				// Repaints so the headers draw or drop the sort arrows on the next paint.
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the column whose data a sort will be performed on.
		/// </summary>
		/// <value>
		/// An <see cref="Int32"/> representing the index number of the column in the header to perform a sort on.
		/// </value>
		[Category("Sorting")]
		[Description("Determines the column whose data a sort will be performed on.")]
		[DefaultValue(0)]
		public int SortColumn
		{
			get
			{
				// Returns the stored index as a plain integer.
				return m_nSortColumn;
			}
			set
			{
				// Neither a range check nor a repaint here: negative indexes or indexes past the
				// last column are stored as given.
				m_nSortColumn = value;
			}
		}

		/// <summary>
		/// Determines the direction a sort operation will perform.
		/// </summary>
		/// <value>
		/// One of the SortDirection values. The default is SortDirection.Ascend.
		/// </value>
		[Category("Sorting")]
		[Description("Determines the direction a sort operation will perform.")]
		[DefaultValue(enumSortDirection.Ascend)]
		public enumSortDirection SortDirection
		{
			get
			{
				// Returns the stored direction.
				return m_enumSortDirection;
			}
			set
			{
				// An unchanged direction returns early without a repaint.
				if (m_enumSortDirection == value)
				{
					return;
				}
				m_enumSortDirection = value;
				// Repaints so the sort arrows reflect the new direction.
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines whether or not the list is currently sorted.
		/// </summary>
		/// <value>
		/// true if the list is sorted; otherwise, false. The default is false.
		/// </value>
		[Browsable(false)]
		[Category("Behavior")]
		[Description("Determines whether or not the list is currently sorted.")]
		[DefaultValue(false)]
		public bool Sorted
		{
			get
			{
				// Sorted reads the m_bNewSort field; the names are paired as they stand.
				return m_bNewSort;
			}
			set
			{
				// Stored without a repaint or equality check; the property is hidden from the
				// property grid.
				m_bNewSort = value;
			}
		}

		/// <summary>
		/// Resets the text associated with this control to its default value.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		[Bindable(false)]
		[Localizable(true)]
		public override void ResetText()
		{
			// Calls the base implementation unchanged; the override exists so the attributes above
			// can hide ResetText from the designer and the editor.
			base.ResetText();
		}

		/// <summary>
		/// Determines the alignment for the text within the title section.
		/// </summary>
		/// <value>
		/// One of the ContentAlignment values. The default is ContentAlignment.MiddleCenter.
		/// </value>
		[Category("Title")]
		[Description("Determines the alignment for the text within the title section.")]
		[DefaultValue(ContentAlignment.MiddleCenter)]
		public ContentAlignment TitleAlign
		{
			get
			{
				// Returns the stored title alignment.
				return m_enumTitleAlign;
			}
			set
			{
				// Any ContentAlignment value is stored and the control repaints.
				m_enumTitleAlign = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the background color of the title section.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the background color of the top title bar. The default is Color.Control.
		/// </value>
		[Category("Title")]
		[Description("Determines the background color of the title section.")]
		[DefaultValue(typeof(Color), "Control")]
		public virtual Color TitleBackColor
		{
			get
			{
				// Returns the stored title background colour.
				return m_clrTitleBackColor;
			}
			set
			{
				// Stored without an equality check; each assignment repaints.
				m_clrTitleBackColor = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the middle color of the gradient used to paint title backgrounds.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the middle background color of the title bar for a gradient background color. The default is Color.Empty.
		/// </value>
		[Category("Header")]
		[Description("Determines the middle color of the gradient used to paint title backgrounds.")]
		[DefaultValue(typeof(Color), "")]
		public virtual Color TitleBackColorMiddle
		{
			get
			{
				// Returns the stored middle colour, which may be Color.Empty.
				return m_clrTitleBackColorMiddle;
			}
			set
			{
				// Color.Empty is stored like any other value; this setter sits in the Header
				// category although it concerns the title gradient.
				m_clrTitleBackColorMiddle = value;
				this.Invalidate();
			}
		}

		/// <summary>
		/// Determines the secondary background color of the title setction.
		/// </summary>
		/// <value>
		/// A <see cref="Color"/> representing the secondary  background color of the top title bar. The default is Color.White.
		/// </value>
		[Category("Title")]
		[Description("Determines the secondary background color of the title setction.")]
		[DefaultValue(typeof(Color), "White")]
		public virtual Color TitleBackColorTo
		{
			get
			{
				// Returns the stored secondary title colour.
				return m_clrTitleBackColorTo;
			}
			set
			{
				// Stored without an equality check; each assignment repaints.
				m_clrTitleBackColorTo = value;
				this.Invalidate();
			}
		}

		#endregion
	}
}
