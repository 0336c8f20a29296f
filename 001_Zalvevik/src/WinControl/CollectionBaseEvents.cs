/*
 * Base of the library's typed collections: a CollectionBase whose protected List the collections
 * fill.
 */
using System.Collections;

namespace Zalvevik.WinControl
{
	public abstract class CollectionBaseEvents : CollectionBase
	{
	}
}
