/*
 * Turns stored text into System.Drawing and control values and back, with every method static and
 * no shared fields, so calls can come in any order. Colors and fonts have matching writer and
 * reader pairs (ColorToString with StringToColor, and FontToString with StringToFont) whose
 * formats must stay in step. Dates go out as a run of XML elements through DateToXML and come back
 * through XMLToDate, which reads the nodes of such a run. The name-based readers map a keyword to
 * an enum member and fall back to a fixed default on unknown text. The OCX readers instead take
 * integer codes from older control settings. Most readers parse numbers with Convert, so
 * non-numeric or out-of-range text throws an exception rather than falling back to a default.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Xml;
using System.Globalization;

using Zalvevik.WinControl;

namespace Zalvevik.Conversion {
	/// <summary>
	/// Holds only static conversion methods and no fields, so no instance is ever needed to call
	/// them; the public constructor creates an object that carries nothing.
	/// </summary>
	public sealed class zalvevikConvert {


		//*************************************************************
		//
		//	Public Members
		//
		//*************************************************************

		public zalvevikConvert() {}

		///<summary>
		///Converts a string into a Color structure. The string must use 
		///the same format as the string returned by ColorToString()
		///</summary>
		///<param name="strValue">The string value to be converted to a color
		///</param>
		///<returns>A color object
		///</returns>
		public static Color StringToColor(string strValue) {
		// A, R, G and B start at 0, so any component left out of the comma list stays 0; for
		// example "200,10" gives alpha 200, red 10, green 0 and blue 0.
		int nValue, R = 0, G = 0, B = 0, A = 0, nComa;
		string strTmp;
		// Stays Color.Empty when the text is "Empty" in any letter case, which is how
		// ColorToString writes Color.Empty; that is the only case-insensitive name here.
		Color clrReturn = Color.Empty;

			// System color names are matched case-sensitively and yield the SystemColors value, so
			// the color follows the Windows theme instead of being fixed as ARGB; these are
			// exactly the strings that ColorToString writes for the same colors.
			if (strValue == "ActiveBorder") { clrReturn = SystemColors.ActiveBorder;}
			else if (strValue == "ActiveCaption") { clrReturn = SystemColors.ActiveCaption;}
			else if (strValue == "ActiveCaptionText") { clrReturn = SystemColors.ActiveCaptionText;}
			else if (strValue == "AppWorkspace") { clrReturn = SystemColors.AppWorkspace;}
			else if (strValue == "Control") { clrReturn = SystemColors.Control;}
			else if (strValue == "ControlDark") { clrReturn = SystemColors.ControlDark;}
			else if (strValue == "ControlDarkDark") { clrReturn = SystemColors.ControlDarkDark;}
			else if (strValue == "ControlLight") { clrReturn = SystemColors.ControlLight;}
			else if (strValue == "ControlLightLight") { clrReturn = SystemColors.ControlLightLight;}
			else if (strValue == "ControlText") { clrReturn = SystemColors.ControlText;}
			else if (strValue == "Desktop") { clrReturn = SystemColors.Desktop;}
			else if (strValue == "GrayText") { clrReturn = SystemColors.GrayText;}
			else if (strValue == "Highlight") { clrReturn = SystemColors.Highlight;}
			else if (strValue == "HighlightText") { clrReturn = SystemColors.HighlightText;}
			else if (strValue == "HotTrack") { clrReturn = SystemColors.HotTrack;}
			else if (strValue == "InactiveBorder") { clrReturn = SystemColors.InactiveBorder;}
			else if (strValue == "InactiveCaption") { clrReturn = SystemColors.InactiveCaption;}
			else if (strValue == "InactiveCaptionText") { clrReturn = SystemColors.InactiveCaptionText;}
			else if (strValue == "Info") { clrReturn = SystemColors.Info;}
			else if (strValue == "InfoText") { clrReturn = SystemColors.InfoText;}
			else if (strValue == "Menu") { clrReturn = SystemColors.Menu;}
			else if (strValue == "MenuText") { clrReturn = SystemColors.MenuText;}
			else if (strValue == "ScrollBar") { clrReturn = SystemColors.ScrollBar;}
			else if (strValue == "Window") { clrReturn = SystemColors.Window;}
			else if (strValue == "WindowFrame") { clrReturn = SystemColors.WindowFrame;}
			else if (strValue == "WindowText") { clrReturn = SystemColors.WindowText;}
			else if (strValue == "Transparent") { clrReturn = Color.Transparent;}
			else if (strValue.ToUpper() == "EMPTY") {}
			else {
				// Any other text is read as up to four comma-separated integers in the order
				// alpha, red, green, blue; each pass cuts the leading field off strValue, and the
				// loop ends after four fields or when nothing is left, so anything after the
				// fourth field is ignored.
				for (nValue = 0; nValue <= 3 && strValue.Length > 0; nValue++) {
					nComa = strValue.IndexOf(",", 0);
					if (nComa > 0) {
						strTmp = strValue.Substring(0, nComa);
						strValue = strValue.Substring(nComa + 1);
					} else {
						// With no comma left, the rest of the string is the last field, and
						// emptying strValue ends the loop on its next test.
						strTmp = strValue;
						strValue = "";
					}
				
					if (strTmp.Length > 0) {
						if (nValue == 0) {
							// Convert.ToInt16 throws FormatException on non-numeric text and
							// OverflowException outside Int16, so a malformed field aborts the
							// whole conversion instead of defaulting.
							A =  Convert.ToInt16(strTmp);
						}else if (nValue == 1) {
							R =  Convert.ToInt16(strTmp);
						} else if (nValue == 2) {
							G =  Convert.ToInt16(strTmp);
						} else if (nValue == 3) {
							B =  Convert.ToInt16(strTmp);
						}
					}
				}
				// Color.FromArgb throws ArgumentException when any component lies outside 0 to
				// 255, as with "300,0,0,0"; the result is an unnamed color even when its numbers
				// equal those of a named one.
				clrReturn = Color.FromArgb(A, R, G, B);
			}
			return clrReturn;
		}

		///<summary>
		///Converts a color structure into a string. the returned format is 
		///ARGB integers separated with cooma. 
		///</summary>
		///<param name="clrColor">The Color object to be converted into a 
		///string</param>
		///<returns>A string being the quantification of the color</returns>
		public static string ColorToString(Color clrColor) {
		// Unless a branch below names the color, the result is decimal alpha, red, green and blue
		// joined by commas; Color.Red, for instance, becomes "255,255,0,0", which StringToColor
		// reads back as an unnamed color with the same components.
		string strReturn = "";
			// System.Drawing Color equality also compares the known-color identity, so only a
			// color taken from SystemColors matches these branches; a plain ARGB color with the
			// same components falls through to the numeric form.
			if (clrColor == SystemColors.ActiveBorder) { strReturn = "ActiveBorder";}
			else if (clrColor == SystemColors.ActiveCaption) { strReturn = "ActiveCaption";}
			else if (clrColor == SystemColors.ActiveCaptionText) { strReturn = "ActiveCaptionText";}
			else if (clrColor == SystemColors.AppWorkspace) { strReturn = "AppWorkspace";}
			else if (clrColor == SystemColors.Control) { strReturn = "Control";}
			else if (clrColor == SystemColors.ControlDark) { strReturn = "ControlDark";}
			else if (clrColor == SystemColors.ControlDarkDark) { strReturn = "ControlDarkDark";}
			else if (clrColor == SystemColors.ControlLight) { strReturn = "ControlLight";}
			else if (clrColor == SystemColors.ControlLightLight) { strReturn = "ControlLightLight";}
			else if (clrColor == SystemColors.ControlText) { strReturn = "ControlText";}
			else if (clrColor == SystemColors.Desktop) { strReturn = "Desktop";}
			else if (clrColor == SystemColors.GrayText) { strReturn = "GrayText";}
			else if (clrColor == SystemColors.Highlight) { strReturn = "Highlight";}
			else if (clrColor == SystemColors.HighlightText) { strReturn = "HighlightText";}
			else if (clrColor == SystemColors.HotTrack) { strReturn = "HotTrack";}
			else if (clrColor == SystemColors.InactiveBorder) { strReturn = "InactiveBorder";}
			else if (clrColor == SystemColors.InactiveCaption) { strReturn = "InactiveCaption";}
			else if (clrColor == SystemColors.InactiveCaptionText) { strReturn = "InactiveCaptionText";}
			else if (clrColor == SystemColors.Info) { strReturn = "Info";}
			else if (clrColor == SystemColors.InfoText) { strReturn = "InfoText";}
			else if (clrColor == SystemColors.Menu) { strReturn = "Menu";}
			else if (clrColor == SystemColors.MenuText) { strReturn = "MenuText";}
			else if (clrColor == SystemColors.ScrollBar) { strReturn = "ScrollBar";}
			else if (clrColor == SystemColors.Window) { strReturn = "Window";}
			else if (clrColor == SystemColors.WindowFrame) { strReturn = "WindowFrame";}
			else if (clrColor == SystemColors.WindowText) { strReturn = "WindowText";}
			else if (clrColor == System.Drawing.Color.Transparent) { strReturn = "Transparent";}
			else if (clrColor == System.Drawing.Color.Empty) { strReturn = "Empty";}
			else {strReturn = clrColor.A.ToString() + "," + clrColor.R.ToString() + "," + clrColor.G.ToString() + "," + clrColor.B.ToString();}
			return strReturn;
		}

		///<summary>
		///Converts a Font structure into a string. 
		///</summary>
		///<param name="fntFont">The Font object to be converted into a string
		///</param>
		///<returns>The string representing the font
		///</returns>
		public static string FontToString(Font fntFont) {
		// The output is six colon-separated fields in the order name, size, style, unit, GDI
		// charset and vertical flag, for example "Arial:10:Bold, Italic:Point:0:False";
		// StringToFont splits on colons by position, so this order must stay fixed.
		string strFont = "";
			// A null font is written as the literal "null", which StringToFont turns back into
			// null.
			if (fntFont == null) {strFont = "null";}
			else {
				// The size is written with the invariant culture, so a decimal point is always
				// used whatever the machine's locale; StringToFont parses it with the same
				// culture.
				strFont = fntFont.Name + ":" + fntFont.Size.ToString(
					CultureInfo.InvariantCulture) + ":" + 
					fntFont.Style.ToString() + ":" + 
					fntFont.Unit.ToString() + ":" + 
					fntFont.GdiCharSet.ToString() + ":" + 
					fntFont.GdiVerticalFont.ToString();}
			return strFont;
		}

		///<summary>
		///Converts a string into a Font structure. The string must be formatted as the string returned by FontToString()
		///</summary>
		///<param name="strValue">The string to be converted into a Font structure
		///</param>
		///<returns>The Font structure represented by the string
		///</returns>
		public static Font StringToFont(string strValue) {
		int nValue, nSpace;
		// These defaults are used for any field the string leaves out: Microsoft Sans Serif, 8.25,
		// regular style, point units, charset 0 and not vertical.
		float fltSize = 8.25F;
		byte btCharset = 0;
		bool blnVertical = false;
		string strTmp;
		string strName = "Microsoft Sans Serif";
		Font fntReturn;
		FontStyle fntStyle = FontStyle.Regular;
		GraphicsUnit gphUnit = GraphicsUnit.Point;

			// An empty string never enters the loop, so this default font is returned.
			fntReturn = new Font(strName, 8.25F);
			// The literal "null" written by FontToString gives back a null font; a null argument
			// reaches strValue.Length and throws.
			if (strValue == "null") {fntReturn.Dispose(); fntReturn = null;}
			else {
				// Each pass removes one colon-delimited field; at most six fields are read and
				// anything after the sixth is ignored.
				for (nValue = 0; nValue <= 5 && strValue.Length > 0; nValue++) {
					nSpace = strValue.IndexOf(":", 0);
					if (nSpace > 0) {
						strTmp = strValue.Substring(0, nSpace);
						strValue = strValue.Substring(nSpace + 1);
					} else {
						strTmp = strValue;
						strValue = "";
					}
				
					if (strTmp.Length > 0) {
						if (nValue == 0) {
							strName =  strTmp;
						}else if (nValue == 1) {
							// This is parsed with the invariant culture to match FontToString, so
							// "8.25" reads as 8.25 even on a locale that uses a comma as the
							// decimal separator.
							fltSize =  (float)Convert.ToDouble(strTmp, 
								CultureInfo.InvariantCulture);
						} else if (nValue == 2) {
							// These are substring tests, so the comma-separated flag list from
							// FontStyle.ToString, such as "Bold, Underline", sets each flag it
							// names, while "Regular" sets none.
							if (strTmp.IndexOf("Bold") >= 0) { fntStyle |= 
								FontStyle.Bold;}
							if (strTmp.IndexOf("Italic") >= 0) { fntStyle |= 
								FontStyle.Italic;}
							if (strTmp.IndexOf("Strikeout") >= 0) { fntStyle |= 
								FontStyle.Strikeout;}
							if (strTmp.IndexOf("Underline") >= 0) { fntStyle 
								|= FontStyle.Underline;}
						} else if (nValue == 3) {
							// "Point" and any unknown unit name match no branch and leave the unit
							// at its Point default.
							if (strTmp.ToUpper() == "DISPLAY") { gphUnit =
								GraphicsUnit.Display;}
							if (strTmp.ToUpper() == "DOCUMENT") { gphUnit =
								GraphicsUnit.Document;}
							if (strTmp.ToUpper() == "INCH") { gphUnit =
								GraphicsUnit.Inch;}
							if (strTmp.ToUpper() == "MILLIMETER") { gphUnit =
								GraphicsUnit.Millimeter;}
							if (strTmp.ToUpper() == "PIXEL") { gphUnit =
								GraphicsUnit.Pixel;}
							if (strTmp.ToUpper() == "WORLD") { gphUnit =
								GraphicsUnit.World;}
						} else if (nValue == 4) {
							// Convert.ToByte throws for text that is not a number from 0 to 255.
							btCharset = Convert.ToByte(strTmp);
						} else if (nValue == 5) {
							// Accepts "True" or "False" in any letter case, as written by
							// bool.ToString; any other text throws FormatException.
							blnVertical = Convert.ToBoolean(strTmp);
						}
					}
					// A Font is rebuilt on every pass from the fields read so far, and the one
					// before it is disposed, so the object returned is the one built after the
					// last field; for "Arial:12" the second pass yields Arial, size 12, regular.
					fntReturn.Dispose();
					fntReturn = new Font(strName, fltSize, fntStyle, 
						gphUnit, btCharset, blnVertical); 
				}
			}
			return fntReturn;
		}
 
		///<summary>
		///Converts a string into a Point structure. The value in the string
		/// must be separated by commas and are in this order: x, y
		///</summary>
		///<param name="strValue">The string representing the value of a point
		///</param>
		///<returns>A Point structure
		///</returns>
		public static Point StringToPoint(string strValue) {
		// Coordinates default to 0, so "7" gives (7, 0).
		int nValue, x = 0, y = 0, nComa;
		string strTmp;
	    
			// The loop reads up to four comma fields but uses only the first two, so "10,20,30"
			// gives (10, 20); each value goes through Convert.ToInt16 and must fit -32768 to
			// 32767.
			for (nValue = 0; nValue <= 3 && strValue.Length > 0; nValue++) {
				nComa = strValue.IndexOf(",", 0);
				if (nComa > 0) {
					strTmp = strValue.Substring(0, nComa);
					strValue = strValue.Substring(nComa + 1);
				} else {
					strTmp = strValue;
					strValue = "";
				}
				
				if (strTmp.Length > 0) {
					if (nValue == 0) {
						x =  Convert.ToInt16(strTmp);
					} else if (nValue == 1) {
						y =  Convert.ToInt16(strTmp);
					} 
				}
			}
			return new Point(x, y);
		}

		///<summary>
		///Converts a string into it representing enumFillType
		///</summary>
		///<param name="strValue">The string to be converted in the enumFillType
		/// </param>
		///<returns>The EnumFillType representing the string or EnumFillType.
		///Solid by default
		///</returns>
		public static enumFillType StringToFillType(string strValue) {
		// Matching is case-insensitive; unlisted text, including "Solid", returns the Solid
		// default, and a null argument throws at ToUpper.
		enumFillType fltReturn = enumFillType.Solid;

		if (strValue.ToUpper() == "CIRCLE") {fltReturn = enumFillType.Circle;}
		else if (strValue.ToUpper() == "DIAGONAL") {fltReturn = enumFillType.Diagonal;}
		else if (strValue.ToUpper() == "DIAMOND") {fltReturn = enumFillType.Diamond;}
		else if (strValue.ToUpper() == "ELLIPSE") {fltReturn = enumFillType.Ellipse;}
		else if (strValue.ToUpper() == "HORIZONTAL") {fltReturn = enumFillType.Horizontal;}
		else if (strValue.ToUpper() == "HORIZONTALBUMP") {fltReturn = enumFillType.HorizontalBump;}
		else if (strValue.ToUpper() == "PYRAMID") {fltReturn = enumFillType.Pyramid;}
		else if (strValue.ToUpper() == "REVERSEDIAGONAL") {fltReturn = enumFillType.ReverseDiagonal;}
		else if (strValue.ToUpper() == "VERTICAL") {fltReturn = enumFillType.Vertical;}
		else if (strValue.ToUpper() == "VERTICALBUMP") {fltReturn = enumFillType.VerticalBump;}
		else if (strValue.ToUpper() == "HORIZONTALEDGE") {fltReturn = enumFillType.HorizontalEdge;}
		else if (strValue.ToUpper() == "VERTICALEDGE") {fltReturn = enumFillType.VerticalEdge;}
		else if (strValue.ToUpper() == "DEFAULT") {fltReturn = enumFillType.Default;}
			return fltReturn;
		}

		///<summary>
		///Converts a string into it representing enumBorderType
		///</summary>
		///<param name="strValue">The string to be converted in the enumBorderType
		/// </param>
		///<returns>The EnumBorderType representing the string or EnumBorderType.
		///Regular by default
		///</returns>
		public static enumBorderType StringToBorder(string strValue) {
		// Matching is case-insensitive; "Regular" and any unlisted text fall through to the
		// Regular default.
		enumBorderType bdrReturn = enumBorderType.Regular;
			if (strValue.ToUpper() == "DEFAULT") {bdrReturn = enumBorderType.Default;}
			else if (strValue.ToUpper() == "LOWERED") {bdrReturn = enumBorderType.Lowered;}
			else if (strValue.ToUpper() == "LOWEREDTHIN") {bdrReturn = enumBorderType.LoweredThin;}
			else if (strValue.ToUpper() == "NONE") {bdrReturn = enumBorderType.None;}
			else if (strValue.ToUpper() == "RAISED") {bdrReturn = enumBorderType.Raised;}
			else if (strValue.ToUpper() == "RAISEDTHIN") {bdrReturn = enumBorderType.RaisedThin;}
			else if (strValue.ToUpper() == "ROUNDEDEDGE") {bdrReturn = enumBorderType.RoundedEdge;}
		    return bdrReturn;
		}

		///<summary>
		///Converts a string into it representing ContenAlignment
		///</summary>
		///<param name="strValue">The string to be converted in the ContentAlignment
		/// </param>
		///<returns>The ContentAlignment representing the string or 
		///ContentAlignment.MiddleCenter by default
		///</returns>
		public static ContentAlignment StringToAlign(string strValue) {
		// Matching is case-insensitive; MiddleCenter has no branch because it is already the
		// default, so "MiddleCenter" and unknown text both give it.
		ContentAlignment aln = ContentAlignment.MiddleCenter;
			if (strValue.ToUpper() == "BOTTOMLEFT") {aln = ContentAlignment.BottomLeft;}
			else if (strValue.ToUpper() == "BOTTOMRIGHT") {aln = ContentAlignment.BottomRight;}
			else if (strValue.ToUpper() == "BOTTOMCENTER") {aln = 	ContentAlignment.BottomCenter;}
			else if (strValue.ToUpper() == "MIDDLELEFT") {aln = ContentAlignment.MiddleLeft;}
			else if (strValue.ToUpper() == "MIDDLERIGHT") {aln = ContentAlignment.MiddleRight;}
			else if (strValue.ToUpper() == "TOPLEFT") {aln = ContentAlignment.TopLeft;}
			else if (strValue.ToUpper() == "TOPRIGHT") {aln = ContentAlignment.TopRight;}
			else if (strValue.ToUpper() == "TOPCENTER") {aln = ContentAlignment.TopCenter;}
			return aln;
		}

		///<summary>
		///Converts a string into it representing enumAlignment
		///</summary>
		///<param name="strValue">The string to be converted in the Zalvevik.WinControl.enumAlignment
		/// </param>
		///<returns>The Zalvevik.WinControl.enumAlignment representing the string or 
		///Zalvevik.WinControl.enumAlignment.Default by default
		///</returns>
		public static enumAlignment StringToAlignment(string strValue) {
		enumAlignment aln = enumAlignment.Default;
		// The text is upper-cased once here, and the later ToUpper calls give the same text.
		strValue = strValue.ToUpper();
			if (strValue.ToUpper() == "BOTTOMLEFT") {aln = enumAlignment.BottomLeft;}
			else if (strValue.ToUpper() == "BOTTOMRIGHT") {aln = enumAlignment.BottomRight;}
			else if (strValue.ToUpper() == "BOTTOMCENTER") {aln = 	enumAlignment.BottomCenter;}
			else if (strValue.ToUpper() == "MIDDLELEFT") {aln = enumAlignment.MiddleLeft;}
			else if (strValue.ToUpper() == "MIDDLERIGHT") {aln = enumAlignment.MiddleRight;}
			else if (strValue.ToUpper() == "TOPLEFT") {aln = enumAlignment.TopLeft;}
			else if (strValue.ToUpper() == "TOPRIGHT") {aln = enumAlignment.TopRight;}
			else if (strValue.ToUpper() == "TOPCENTER") {aln = enumAlignment.TopCenter;}
			else if (strValue.ToUpper() == "MIDDLECENTER") {aln = enumAlignment.MiddleCenter;}
			return aln;
		}

		///<summary>
		///Converts a string into a TimeSpan structure.  The value in the string
		/// must be separated by colons and are in this order: hours, minutes, seconds
		///</summary>
		///<param name="strValue">The string to be converted into a TimeSpan structure
		/// </param>
		///<returns>The TimeSpan strucutre representing the string
		///</returns>
		public static TimeSpan StringToTimeSpan(string strValue)  {
		int nValue, nColon;
		int seconds = 0, minutes = 0, hours = 0;
		string strTmp;
			// A leading colon marks a minutes-only value: ":30" is 30 minutes.
			if (strValue.IndexOf(":", 0) == 0) {
				minutes =  Convert.ToInt16(strValue.Substring(1));
			} else {
				// Fields are hours, minutes and seconds separated by colons; "1:30:15" gives 1 h
				// 30 min 15 s, "2" gives 2 hours, and trailing fields that are missing stay 0.
				for (nValue = 0; nValue <= 2 && strValue.Length > 0; nValue++) {
					nColon = strValue.IndexOf(":", 0);
					if (nColon > 0) {
						strTmp = strValue.Substring(0, nColon);
						strValue = strValue.Substring(nColon + 1);
					} else {
						strTmp = strValue;
						strValue = "";
					}
				
					if (strTmp.Length > 0) {
						if (nValue == 0) {
							hours =  Convert.ToInt16(strTmp);
						}else if (nValue == 1) {
							minutes =  Convert.ToInt16(strTmp);
						} else if (nValue == 2) {
							seconds =  Convert.ToInt16(strTmp);
						} 
					}
				}
			}
			// The TimeSpan constructor folds oversized parts into larger units, so "0:90:0"
			// becomes 1 h 30 min; each part must still fit Int16 when it is parsed.
			return new TimeSpan(hours, minutes, seconds);
		}
 
		///<summary>
		///Converts a structure DateTime into a XML string.  The format of the returned string is: year, month, day, hour, minute and second
		///</summary>
		///<param name="dtDate">The DateTime object to be converted into a string.
		///</param>
		///<returns> The XML string representing the structure
		///</returns>
		public static string DateToXML(DateTime dtDate) {
		// Writes six sibling elements with no enclosing root and a CRLF after each, such as
		// "<Month>3</Month>", with unpadded integers; a caller must wrap them in a parent element
		// whose child nodes XMLToDate then reads. Fractions of a second and the DateTimeKind are
		// not written.
		string strReturn;
			strReturn = "<Year>" + dtDate.Year.ToString() + "</Year>\r\n"; 
			strReturn += "<Month>" + dtDate.Month.ToString() + "</Month>\r\n";
			strReturn += "<Day>" + dtDate.Day.ToString() + "</Day>\r\n";
			strReturn += "<Hour>" + dtDate.Hour.ToString() + "</Hour>\r\n";
			strReturn += "<Minute>" + dtDate.Minute.ToString() + "</Minute>\r\n";
			strReturn += "<Second>" + dtDate.Second.ToString() + "</Second>\r\n";

			return strReturn;
		}

		public static System.Drawing.Drawing2D.HatchStyle StringToHatchStyle(
			string strValue) {
			// Unlike the other readers, this comparison is case-sensitive and every if runs;
			// because the names are distinct, at most one matches, and unknown text keeps the
			// Cross default.
			System.Drawing.Drawing2D.HatchStyle hstyle = 
				System.Drawing.Drawing2D.HatchStyle.Cross;  
			if( strValue == "BackwardDiagonal")
				hstyle = 	System.Drawing.Drawing2D.HatchStyle.BackwardDiagonal;
			if( strValue == "Cross")
				hstyle = System.Drawing.Drawing2D.HatchStyle.Cross;
			if( strValue == "DarkDownwardDiagonal")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.DarkDownwardDiagonal;
			if( strValue == "DarkHorizontal")
				hstyle = System.Drawing.Drawing2D.HatchStyle.DarkHorizontal;
			if( strValue == "DarkUpwardDiagonal")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.DarkUpwardDiagonal; 
			if( strValue == "DarkVertical")
				hstyle = System.Drawing.Drawing2D.HatchStyle.DarkVertical; 
			if( strValue == "DashedDownwardDiagonal")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.DashedDownwardDiagonal;
			if( strValue == "DashedHorizontal")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.DashedHorizontal;
			if( strValue == "DashedUpwardDiagonal")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.DashedUpwardDiagonal;
			if( strValue == "DashedVertical")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.DashedVertical;
			if( strValue == "DiagonalBrick")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.DiagonalBrick;
			if( strValue == "DiagonalCross")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.DiagonalCross;
			if( strValue == "Divot")
				hstyle = System.Drawing.Drawing2D.HatchStyle.Divot;
			if( strValue == "DottedDiamond")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.DottedDiamond;
			if( strValue == "DottedGrid")
				hstyle = System.Drawing.Drawing2D.HatchStyle.DottedGrid;
			if( strValue == "ForwardDiagonal")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.ForwardDiagonal;
			if( strValue == "Horizontal")
				hstyle = System.Drawing.Drawing2D.HatchStyle.Horizontal;
			if( strValue == "HorizontalBrick")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.HorizontalBrick;
			if( strValue == "LargeCheckerBoard")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.LargeCheckerBoard;
			if( strValue == "LargeConfetti")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.LargeConfetti;
			// In System.Drawing.Drawing2D.HatchStyle, LargeGrid is an alias with the same value as
			// Cross, so this gives the member the name denotes.
			if( strValue == "LargeGrid")
				hstyle = System.Drawing.Drawing2D.HatchStyle.Cross;
			if( strValue == "LightDownwardDiagonal")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.LightDownwardDiagonal;
			if( strValue == "LightHorizontal")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.LightHorizontal;
			if( strValue == "LightUpwardDiagonal")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.LightUpwardDiagonal;
			if( strValue == "LightVertical")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.LightVertical;
			// Min has the same value as Horizontal in HatchStyle.
			if( strValue == "Min")
				hstyle = System.Drawing.Drawing2D.HatchStyle.Horizontal;
			if( strValue == "NarrowHorizontal")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.NarrowHorizontal;
			if( strValue == "NarrowVertical")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.NarrowVertical;
			if( strValue == "OutlinedDiamond")
				hstyle = 
System.Drawing.Drawing2D.HatchStyle.OutlinedDiamond;
			if( strValue == "Percent05")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Percent05;
			if( strValue == "Percent10")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Percent10;
			if( strValue == "Percent20")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Percent20;
			if( strValue == "Percent25")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Percent25;
			if( strValue == "Percent30")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Percent30;
			if( strValue == "Percent40")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Percent40;
			if( strValue == "Percent50")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Percent50;
			if( strValue == "Percent60")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Percent60;
			if( strValue == "Percent70")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Percent70;
			if( strValue == "Percent75")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Percent75;
			if( strValue == "Percent80")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Percent80;
			if( strValue == "Percent90")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Percent90;
			if( strValue == "Plaid")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Plaid;
			if( strValue == "Shingle")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Shingle;
			if( strValue == "SmallCheckerBoard")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.SmallCheckerBoard;
			if( strValue == "SmallConfetti")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.SmallConfetti;
			if( strValue == "SmallGrid")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.SmallGrid;
			if( strValue == "SolidDiamond")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.SolidDiamond;
			if( strValue == "Sphere")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Sphere;
			if( strValue == "Trellis")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Trellis;
			if( strValue == "Vertical")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Vertical;
			if( strValue == "Wave")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Wave;
			if( strValue == "Weave")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.Weave;
			if( strValue == "WideDownwardDiagonal")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.WideDownwardDiagonal;
			if( strValue == "WideUpwardDiagonal")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.WideUpwardDiagonal;
			if( strValue == "ZigZag")
				hstyle = 
					System.Drawing.Drawing2D.HatchStyle.ZigZag;
			return hstyle;
		}

		///<summary>
		///Converts a list of XML nodes into DateTime.  The expected nodes are: year, month, day, hour, minute and second
		///</summary>
		///<param name="xmlNodes">The XML list of node containing the date
		///and time informations
		///</param>
		///<returns> The DateTime representing the XML informations
		///</returns>
		public static DateTime XMLToDate(XmlNodeList xmlNodes) {
		DateTime dtReturn;
		// Any element missing from the list takes its part from the current local date and time,
		// so a list holding only Year, Month and Day gets the present clock time.
		int nYear = DateTime.Now.Year, nMonth = DateTime.Now.Month;
		int nDay = DateTime.Now.Day, nHour = DateTime.Now.Hour;
		int nMinute = DateTime.Now.Minute, nSecond = DateTime.Now.Second;
		int nDateC, nI;
		XmlNode xmlNode = null;
		string strNodeName, strNodeValue;
	    
			// Node names are matched case-insensitively; a repeated name overwrites the earlier
			// value, and nodes with other names are ignored.
			for (nDateC = xmlNodes.Count, nI = 0; nI < nDateC; nI++) {
				xmlNode = xmlNodes[nI];
				strNodeName = xmlNode.Name.ToUpper();
				strNodeValue = xmlNode.InnerText;
				if (strNodeName == "YEAR") {nYear = 
					Convert.ToInt16(strNodeValue);}
				if (strNodeName == "MONTH") {nMonth = 
					Convert.ToInt16(strNodeValue);}
				if (strNodeName == "DAY") {nDay = 
					Convert.ToInt16(strNodeValue);}
				if (strNodeName == "HOUR") {nHour = 
					Convert.ToInt16(strNodeValue);}
				if (strNodeName == "MINUTE") {nMinute = 
					Convert.ToInt16(strNodeValue);}
				if (strNodeName == "SECOND") {nSecond = 
					Convert.ToInt16(strNodeValue);}
			}
			// The DateTime constructor throws ArgumentOutOfRangeException for impossible
			// combinations such as Day 31 with Month 4; Convert.ToInt16 has already thrown on any
			// non-numeric text.
			dtReturn = new DateTime(nYear, nMonth, nDay, nHour, nMinute, 
				nSecond);
			return dtReturn;
		}

		///<summary>
		///Converts a string into a Color structure. Only used to convert OCX
		///value with the OCX colors.
		///</summary>
		///<param name="strValue">The string value to be converted to a color
		///</param>
		///<returns>A color object
		///</returns>
		public static Color OCXStringToColor(string strValue) {
		double R = 0, G = 0, B = 0;
		Color clrColor = Color.Empty;
		// The text must be an integer, and it is held as a double only for the comparisons and
		// arithmetic below; -1, and any number that is neither a listed system-color code nor
		// within 0 to 16777215, leaves the result as Color.Empty. Null text converts to 0 and so
		// gives black.
		double dblColor = Convert.ToInt64(strValue);
		
			if (dblColor != -1) {
				// Values formed as 0x80000000 plus an index select a Windows system color by that
				// index; the plain range further down holds explicit RGB values packed into three
				// bytes.
				if (dblColor == 0x80000000) {clrColor =  SystemColors.ScrollBar;}
				else if (dblColor == 0x80000001) {clrColor =  
					SystemColors.Desktop;}
				else if (dblColor == 0x80000002) {clrColor =  
					SystemColors.ActiveCaption;}
				else if (dblColor == 0x80000003) {clrColor =  
					SystemColors.InactiveCaption;}
				else if (dblColor == 0x80000004) {clrColor =  SystemColors.Menu;}
				else if (dblColor == 0x80000005) {clrColor =  SystemColors.Window;}
				else if (dblColor == 0x80000006) {clrColor =  
					SystemColors.WindowFrame;}
				else if (dblColor == 0x80000007) {clrColor =  
					SystemColors.MenuText;}
				else if (dblColor == 0x80000008) {clrColor =  
					SystemColors.WindowText;}
				else if (dblColor == 0x80000009) {clrColor =  
					SystemColors.ActiveCaptionText;}
				else if (dblColor == 0x8000000a) {clrColor =  
					SystemColors.ActiveBorder;}
				else if (dblColor == 0x8000000b) {clrColor =   
					SystemColors.InactiveBorder;}
				else if (dblColor == 0x8000000c) {clrColor =  
					SystemColors.AppWorkspace;}
				else if (dblColor == 0x8000000d) {clrColor =  
					SystemColors.Highlight;}
				else if (dblColor == 0x8000000e) {clrColor =  
					SystemColors.HighlightText;}
				else if (dblColor == 0x8000000f) {clrColor =  
					SystemColors.Control;}
				else if (dblColor == 0x80000010) {clrColor =  
					SystemColors.ControlDark;}
				else if (dblColor == 0x80000011) {clrColor =  
					SystemColors.GrayText;}
				else if (dblColor == 0x80000012) {clrColor =  
					SystemColors.ControlText;}
				else if (dblColor == 0x80000013) {clrColor =  
					SystemColors.InactiveCaptionText;}
				else if (dblColor == 0x80000014) {clrColor =  
					SystemColors.ControlLight;}
				else if (dblColor == 0x80000015) {clrColor =  
					SystemColors.ControlDarkDark;}
				else if (dblColor == 0x80000016) {clrColor =  
					SystemColors.ControlLightLight;}
				else if (dblColor == 0x80000017) {clrColor =
					SystemColors.Info;}
				else if (dblColor == 0x80000018) {clrColor =  
					SystemColors.InfoText;}
				else if (dblColor >= 0 && dblColor <= 16777215) {
					// get the blue value from the bluescolor value
					B = dblColor % 256;
					// strip the blue color element from the color value
					if(dblColor > 0) {
						// Worked example for 65280: the first remainder is 0, then (65280 - 0) /
						// 256 = 255, so G = 255, and the next step leaves R at 0.
						dblColor = (dblColor - B) / 256;
						// get the green color value from the colors value
						G = dblColor % 256;
					}
					// strip the green color element from the colors value
					if(dblColor > 0) { 
						// The lowest byte, held in B, is passed as the first (red) argument of the
						// three-argument Color.FromArgb, and R is passed as blue; so 255 gives
						// opaque pure red and 16711680 gives pure blue.
						dblColor = (dblColor - G) / 256;
						// get the red color value from the color value
						R = dblColor % 256;
					}
					// convert the values back into a Color object
					clrColor = Color.FromArgb((int)B, (int)G, (int)R );
				}
			}
			return clrColor;
		}
		///<summary>
		///Converts a string into a boolean. Only used to convert OCX value with
		///1 = true and 0 = false and string containing other than number
		///</summary>
		///<param name="strValue">The string value to be converted to a boolean
		///</param>
		///<returns>A boolean object
		///</returns>
		public static bool OCXStringToBoolean(string strValue) {
		bool blnReturn = true;
		// Any nonzero value, including -1, gives true, and only 0 gives false; null text converts
		// to 0 and so gives false, while non-numeric text throws FormatException.
		int nValue = Convert.ToInt16(strValue);
			if (nValue == 0) { blnReturn = false;}
			return blnReturn;
		}

		///<summary>
		///Converts a string into it representing enumFillType. Used only with
		/// OCX value 
		///</summary>
		///<param name="strValue">The string to be converted in the enumFillType
		/// </param>
		///<returns>The EnumFillType representing the string or EnumFillType.
		///Solid by default
		///</returns>
		public static enumFillType OCXStringToFillType(string strValue) {
		// Codes 1 to 10 select a fill pattern, and 0 or any other code keeps Solid; the ifs are
		// independent but test distinct values, so at most one applies.
		int nValue = Convert.ToInt16(strValue);
		enumFillType fltReturn = enumFillType.Solid;
	
			if (nValue == 1) {fltReturn = enumFillType.Horizontal;}
			if (nValue == 2) {fltReturn = enumFillType.Vertical;}
			if (nValue == 3) {fltReturn = enumFillType.Diagonal;}
			if (nValue == 4) {fltReturn = enumFillType.ReverseDiagonal;}
			if (nValue == 5) {fltReturn = enumFillType.HorizontalBump;}
			if (nValue == 6) {fltReturn = enumFillType.VerticalBump;}
			if (nValue == 7) {fltReturn = enumFillType.Diamond;}
			if (nValue == 8) {fltReturn = enumFillType.Pyramid;}
			if (nValue == 9) {fltReturn = enumFillType.Circle;}
			if (nValue == 10) {fltReturn = enumFillType.Ellipse;}
					return fltReturn;
		}

		///<summary>
		///Converts a string into it representing enumBorderType. Used only
		///with OCX value 
		///</summary>
		///<param name="strValue">The string to be converted in the enumBorderType
		/// </param>
		///<returns>The EnumBorderType representing the string or EnumBorderType.
		///Regular by default
		///</returns>
		public static enumBorderType OCXStringToBorder(string strValue) {
		// Code 1 gives no border, 2 raised thin and 3 lowered thin; 0 and any other code give
		// Regular.
		int nValue = Convert.ToInt16(strValue);
		enumBorderType bdrReturn = enumBorderType.Regular;
			if (nValue == 1) {bdrReturn = enumBorderType.None;}
			if (nValue == 2) {bdrReturn = enumBorderType.RaisedThin;}
			if (nValue == 3) {bdrReturn = enumBorderType.LoweredThin;}
			return bdrReturn;
		}

		///<summary>
		///Converts a string into it representing ContenAlignment. Used only with
		///OCX value 
		///</summary>
		///<param name="strValue">The string to be converted in the
		///ContentAlignment
		/// </param>
		///<returns>The ContentAlignment representing the string or 
		///ContentAlignment.MiddleCenter by default
		///</returns>
		public static ContentAlignment OCXStringToAlign(string strValue) {
		// Codes 0, 1 and 2 give left, right and center on the middle row; any other code also
		// gives MiddleCenter.
		int nValue = Convert.ToInt16(strValue);
		ContentAlignment aln = ContentAlignment.MiddleCenter;
			if (nValue == 0) {aln = ContentAlignment.MiddleLeft;}
			if (nValue == 1) {aln = ContentAlignment.MiddleRight;}
			if (nValue == 2) {aln = ContentAlignment.MiddleCenter;}
			return aln;
		}

		///<summary>
		///Converts a string into it representing enumAlignment. Used only with
		///OCX value 
		///</summary>
		///<param name="strValue">The string to be converted in the
		///enumAlignment
		/// </param>
		///<returns>The enumAlignment representing the string or 
		///enumAlignment.Default by default
		///</returns>
		public static enumAlignment OCXStringToZalvevikAlign(string strValue) {
		// Codes 0, 1 and 2 give middle left, middle right and middle center; 3 and any other code
		// give Default.
		int nValue = Convert.ToInt16(strValue);
		enumAlignment aln = enumAlignment.Default;
			if (nValue == 0) {aln = 
				enumAlignment.MiddleLeft;}
			if (nValue == 1) {aln = 
				enumAlignment.MiddleRight;}
			if (nValue == 2) {aln = 
				enumAlignment.MiddleCenter;}
			if (nValue == 3) {aln = 
				enumAlignment.Default;}
			return aln;
		}
	}
}
