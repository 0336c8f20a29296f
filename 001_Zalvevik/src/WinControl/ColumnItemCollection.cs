using System;
using System.Text;
using System.IO;
using System.Windows.Forms;
using System.ComponentModel;

using Zalvevik.Conversion;

namespace Zalvevik.WinControl
{
	public class ColumnItemCollection: CollectionBaseEvents
	{
		private ZalvevikListControl m_objOwner;

		/// <summary>
		/// Initializes a new instance of the ColumnItemCollection class.
		/// </summary>
		/// <param name="owner">Object that references the current instance of the collection.</param>
		public ColumnItemCollection(ZalvevikListControl owner)
		{
			m_objOwner = owner;
		}
		/// <summary>
		/// Adds a column item to the collection.
		/// </summary>
		public int Add(zalvevikColumnItem obj)
		{
			return base.List.Add(obj);
		}
		/// <summary>
		/// Inserts an element into the collection.
		/// </summary>
		/// <param name="nIndex">Index of the element.</param>
		/// <param name="obj">zalvevikColumnItem object to insert.</param>
		public void Insert(int nIndex,zalvevikColumnItem obj)
		{
			base.List.Insert(nIndex,obj);
		}
		/// <summary>
		/// Removes a column item from the collection.
		/// </summary>
		/// <param name="obj">zalvevikColumnItem object to remove.</param>
		public void Remove(zalvevikColumnItem obj)
		{
			base.List.Remove(obj);
		}
		/// <summary>
		/// zalvevikColumnItem Default indexer.
		/// </summary>
		public zalvevikColumnItem this[int nIndex]
		{
			get{return (zalvevikColumnItem)base.List[nIndex];}
			set{base.List[nIndex]=value;}
		}
		/// <summary>
		/// Returns the index of the given column item.
		/// </summary>
		public int IndexOf(zalvevikColumnItem obj)
		{
			return base.List.IndexOf(obj);
		}
		#region XML Methods
		/// <summary>
		/// Returns the column item collection based on an XML format.
		/// </summary>
		[Browsable(false),Bindable(false),Localizable(true)]
		[Description("Returns the contact collection based on an XML format.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public string XMLString()
		{
			// Set the root values.
			string strRet = "<?xml version=\"1.0\" encoding=\"utf-8\" ?>" + 
				"<zalvevikColumnItemXML>\r\n" +
				"<VER>1</VER>\r\n";
			
			for (int i = 0; i < List.Count; i++)
			{
				zalvevikColumnItem obj = (zalvevikColumnItem)List[i];		
				strRet += obj.XMLString;
			}

			strRet += "</zalvevikColumnItemXML>";

			return strRet;
		}
		public bool WriteXMLFile(string strFileName)
		{
			bool bRet = false;

			if (strFileName.Length > 0)
			{
				if (strFileName.IndexOf(".") == -1)
				{
					strFileName = strFileName + ".xml";
				}
				if (File.Exists(strFileName))
				{
					File.Delete(strFileName);
				}
				
				string strData = this.XMLString();

				using (FileStream objFile = File.Create(strFileName))
				{
					//Save the data
					byte[] info = new UTF8Encoding(true).GetBytes(strData);
					objFile.Write(info, 0, info.Length);
					objFile.Close();
				}

				bRet = true;
			}

			return bRet;
		}
		#endregion
	}
}
