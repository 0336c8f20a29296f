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
	/// Converts the zalvevikNodeItem class to the proper format for 
	/// runtime compilation.
	/// </summary>
	[Browsable(false), 
	]
	public class zalvevikItemConverter : TypeConverter
	{
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if (destinationType == typeof(InstanceDescriptor))
				return true;
			return base.CanConvertTo (context, destinationType);
		}

		public override Object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, Object value, Type destinationType) 
		{
			if (( destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor) ) && (value is zalvevikNodeItem))
			{
				zalvevikNodeItem node	 = (zalvevikNodeItem) value;
				ConstructorInfo constructor = null;
				object[]		arguments = null;
						
				if (node.Nodes.Count == 0)
				{
					constructor = typeof(zalvevikNodeItem).GetConstructor(new Type[0]);
				}
				else
				{
					// Get the child tree nodes as an array of objects, and pass them to the
					// constructor of a TreeNode.
					constructor = typeof(zalvevikNodeItem).GetConstructor(new Type[] {typeof(zalvevikNodeItem [] )});
					
					// Array of tree node
					zalvevikNodeItem [] treeNodeChildren = new zalvevikNodeItem[node.Items.Count];

					node.Items.CopyTo(treeNodeChildren, 0);
					arguments = new object[] { treeNodeChildren};
				}

				if (constructor != null)
					return new InstanceDescriptor(constructor, arguments, false);
			}

			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
