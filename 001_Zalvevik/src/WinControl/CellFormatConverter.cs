/*
 * Lets the forms designer write an zalvevikCellFormat into generated code as a call to its public
 * parameterless constructor. The descriptor is marked incomplete, so the serializer also writes
 * the property assignments after that call.
 */
using System;
using System.Reflection;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Globalization;

namespace Zalvevik.WinControl
{
  [Browsable(false)]
  public class CellFormatConverter : TypeConverter
  {
    public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
    {
      if (destinationType == typeof(InstanceDescriptor))
      {
        return true;
      }
      return base.CanConvertTo(context, destinationType);
    }

    public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
    {
      // for serialization
      if ((destinationType == typeof(InstanceDescriptor)) && (value is zalvevikCellFormat))
      {
        Type objType = typeof(zalvevikCellFormat);
        // An empty type array finds the public parameterless constructor. If there is none, cInfo
        // is null and the base converter handles the request.
        ConstructorInfo cInfo = objType.GetConstructor(new Type[] { });
        if (cInfo != null)
        {
          return new InstanceDescriptor(cInfo, null, false);
        }
      }
      return base.ConvertTo(context, culture, value, destinationType);
    }
  }

}
