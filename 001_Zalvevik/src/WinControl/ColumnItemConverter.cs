/*
 * Lets the forms designer serialize a zalvevikColumnItem as a constructor call. CanConvertTo
 * reports support for InstanceDescriptor, ConvertTo builds one, and every other target type or
 * value goes to the base TypeConverter.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Drawing.Design;
using System.Reflection;
using System.Security.Permissions;
using System.Windows.Forms;
using Zalvevik.Conversion;

namespace Zalvevik.WinControl
{
	/// <summary>
	/// Converts the zalvevikColumnItem class to the proper format for 
	/// runtime compilation.
	/// </summary>
	[Browsable(false),]
	public class ColumnItemConverter : TypeConverter
	{
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if (destinationType == typeof(InstanceDescriptor))
				return true;
			return base.CanConvertTo (context, destinationType);
		}

		public override Object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, Object value, Type destinationType) 
		{
			if (( destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor) ) && (value is zalvevikColumnItem))
			{
				zalvevikColumnItem node	 = (zalvevikColumnItem) value;
				// Only the parameterless constructor is described, with no arguments and
				// isComplete false, so the designer writes the item's property values as separate
				// statements; if that constructor is missing, the base conversion runs.
				ConstructorInfo constructor = typeof(zalvevikColumnItem).GetConstructor(new Type[0]);
				if (constructor != null)
					return new InstanceDescriptor(constructor, null, false);
			}

			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
