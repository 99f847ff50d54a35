/*
 * BExComboItem holds the display data for one row (key, text, image, indentation, colors and
 * font), which BExComboBox reads when it draws. BExComboItemCollection keeps every item in two
 * places: the owning box's Items list, addressed by position, and a VBColl.VBCollection, addressed
 * by key or index. Inserts, removes, setters and Clear write to both, so that one index refers to
 * the same item in each. The Add and InsertAt overloads construct an item and all end in
 * InsertAt(int, BExComboItem). Count reads the control's list.
 */
#region using
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
#endregion

namespace dramevel.bi.et.common.BExControls2
{
	/// <summary>
	/// Elements of a BExComboBox
	/// </summary>
	public class BExComboItem
	{
		/// <summary>
		/// -1 marks ImageIndex and SelImageIndex as having no image index; MyItemRedraw draws from
		/// Image and does not read these indexes.
		/// </summary>
		public const int cInvalidImageIndex = -1;
		public bool Selected = false;
		public String Key = null;
		public String Text = null;
		public int ImageIndex = BExComboItem.cInvalidImageIndex;
		public int SelImageIndex = BExComboItem.cInvalidImageIndex;
		protected Image oImage;
		public int Indentation = 0;
		/// <summary>
		/// Color.Empty and a null Font mean the row falls back to the colors and font passed in
		/// DrawItemEventArgs.
		/// </summary>
		public Color ForeColor = Color.Empty;
		public Color BackColor = Color.Empty;
		public Font Font = null;

		#region C-TORs

		public BExComboItem()
		{
		}

		public BExComboItem(string key, string text)
		{
			this.Key = key;
			this.Text = text;
		}

		public BExComboItem(string Key, string Text, Image image)
		{
			this.Key				= Key;
			this.Text				= Text;
			this.Indentation		= Indentation;
			this.SelImageIndex		= BExComboItem.cInvalidImageIndex;
			Image					= image;
		}

		public BExComboItem(string Key, string Text, Image image,int Indentation)
		{
			this.Key				= Key;
			this.Text				= Text;
			this.Indentation		= Indentation;
			this.SelImageIndex		= BExComboItem.cInvalidImageIndex;
			Image					= image;
		}

		public BExComboItem(string Key, string Text, Image image, Image openImage, int Indentation)
		{
			this.Key				= Key;
			this.Text				= Text;
			this.Indentation		= Indentation;
			this.SelImageIndex		= BExComboItem.cInvalidImageIndex;
			Image					= image;
		}
		
		public BExComboItem(string Key, string Text, Image image, int oImageIndex, int Indentation)
		{
			this.Key				= Key;
			this.Text				= Text;
			this.Indentation		= Indentation;
			Image					= image;
		}

		/// <summary>
		/// The background color is only read from iBGColor; Image stays null.
		/// </summary>
		public BExComboItem(string Key, string Text, ref Color iBGColor)
		{
			this.Key				= Key;
			this.Text				= Text;
			this.Indentation		= Indentation;
			this.SelImageIndex		= BExComboItem.cInvalidImageIndex;
			Image					= null;
			BackColor				= iBGColor;
		}

		#endregion // C-TORs
		
		/// <summary>
		/// Returns Text, which is null when the item was made without text; the ComboBox uses
		/// ToString wherever it shows an item as text.
		/// </summary>
		public override string ToString()
		{
			return Text;
		}

		#region Get/Set
		public Image Image
		{
			get { return oImage; }
			set { oImage = value; }
		}

		#endregion

	}
	/// <summary>
	/// Collection of Elements in a BExComboBox.
	/// </summary>
	public class BExComboItemCollection : IEnumerable
	{
		#region general
		protected BExComboBox oBox;
		public System.Collections.IEnumerator GetEnumerator()
		{
			return oCollection.GetEnumerator();
		}
		#endregion

		#region Datenstrukturen
		/// <summary>
		/// Holds the same items in the same order as oBox.Items, so a position here matches a
		/// position in the control.
		/// </summary>
		protected VBColl.VBCollection oCollection = new VBColl.VBCollection();
		#endregion

		#region C-TOR
		public BExComboItemCollection(BExComboBox iComboBox)
		{
			oBox = iComboBox;
		}

		#endregion

		#region Addressen
		public BExComboItem Item2(string Key)
		{
			return (BExComboItem) oCollection[Key];
		}
		public BExComboItem ItemSafe(string key)
		{
			return  (BExComboItem) oCollection[key];
		}

		/// <summary>
		/// The setter replaces the keyed entry and then writes the same object into the control at
		/// that key's index, so the control shows the new item.
		/// </summary>
		public BExComboItem this[string key]
		{
			get
			{
				return (BExComboItem) oCollection[key];
			}
			set
			{
				oCollection[key] = value;
				oBox.Items[oCollection.IndexOfKey(key)] = value;
			}
		}

		/// <summary>
		/// The item is removed from the control first and then from the collection; the result is
		/// the collection's.
		/// </summary>
		public bool RemoveAt(int iIndex)
		{
			oBox.Items.RemoveAt(iIndex);
			return oCollection.RemoveAt(iIndex);
		}

		public bool Remove(String key)
		{
			int index;
			index = oCollection.IndexOfKey(key);
			// A missing key gives -1, and the method returns false without changing either list.
			if(index>-1)
			{
				return RemoveAt(index);
			}
			return false;

		}
		public BExComboItem this[int index]
		{
			get
			{
				return (BExComboItem) oCollection[index];
			}
			// Writes the same index in both lists so they stay aligned.
			set
			{
				oCollection[index] = value;
				oBox.Items[index] = value;
			}
		}

		public BExComboItem InsertAt(int index,string key, BExComboItem obj)
		{
			obj.Key = key;
			return InsertAt(index, obj);
		}
		#endregion

		public void Clear()
		{
			oCollection.Clear();
			oBox.Items.Clear();
		}
		
		/// <summary>
		/// Counts the control's Items, which equals the collection's count only while both are
		/// changed through this class.
		/// </summary>
		public int Count()
		{
			return oBox.Items.Count;
		}

		#region Adds

		public BExComboItem Add(string key, string text)
		{
			BExComboItem n = new BExComboItem (key, text);
			return this.Add(n);
		}

		public BExComboItem InsertAt(int pos, string key, string text)
		{
			BExComboItem n = new BExComboItem (key, text);
			return this.InsertAt(pos, n);
		}
		public BExComboItem Add(BExComboItem obj)
		{
			// -1 tells InsertAt to append.
			return InsertAt(-1, obj);
		}

		public BExComboItem InsertAt(int pos, BExComboItem iobj)
		{
			// A pos of -1 or past the end appends to both lists; for example, with 3 items pos 5
			// lands at index 3. Any other pos inserts at that index in both lists and shifts later
			// items down by one.
			if (pos == -1 || pos >= oBox.Items.Count)
			{
				oBox.Items.Add(iobj);
				oCollection.Add(iobj, iobj.Key);
				return iobj;
			}
			oBox.Items.Insert(pos, iobj);
			oCollection.InsertAt(pos, iobj.Key, iobj);
			return iobj;
		}

		public BExComboItem Add(string key, string val, Image ImageIndex, int Indentation)
		{

			BExComboItem the = new BExComboItem (key, val, ImageIndex, Indentation);
			return Add(the);
		}

		public BExComboItem InsertAt(int pos, string key, string val, Image iImage, int Indentation)
		{
			BExComboItem the = new BExComboItem (key, val, iImage, Indentation);
			return InsertAt(pos, the);
		}

		public BExComboItem InsertAt(int pos, string key, string val, Image iImage, Image iOpenImage, int Indentation)
		{
			BExComboItem the = new BExComboItem (key, val, iImage, iOpenImage, Indentation);
			return InsertAt(pos, the);
		}

		public BExComboItem Add(string key, string val, Image iImage, Image iOpenImage, int Indentation)
		{
			return InsertAt(-1, key, val, iImage, iOpenImage, Indentation);
		}

		public BExComboItem Add(string key, string val, Image iImage)
		{
			return InsertAt(-1, key, val, iImage);
		}

		public BExComboItem InsertAt(int pos, string key, string val, Image image)
		{
			BExComboItem n = new BExComboItem (key, val, image);
			return this.InsertAt(pos, n);
		}
		#endregion

		#region IndexOf
		/// <summary>
		/// Returns the index in the keyed collection, which is also the control's index while the
		/// two lists stay aligned.
		/// </summary>
		public int IndexOfKey(string iKey)
		{
			return oCollection.IndexOfKey(iKey);
		}

		public int IndexOf(BExComboItem iObj)
		{
			return oCollection.IndexOf(iObj);
		}
		#endregion
	} // End of BExComboItemCollection

}
