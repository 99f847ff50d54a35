/*
 * An owner-drawn ComboBox whose entries are BExComboItem objects, kept in step between the
 * control's own Items list and a keyed BExComboItemCollection. The constructor switches the
 * control to fixed-height owner drawing and hooks MyItemRedraw, which paints each row with the
 * item's colors, font, indentation and image. The Add and InsertAt overloads build items and
 * forward them to the collection, which inserts into both lists. ItemSafe looks an item up by key
 * in the control's Items.
 */
#region usings
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
#endregion
namespace dramevel.bi.et.common.BExControls2
{
	/// <summary>
	/// Owner-drawn ComboBox with keyed items, indentation, images and colors
	/// </summary>
	public class BExComboBox : ComboBox
	{
		private delegate void xCmbClick(object Sender,EventArgs clk);
		public delegate void xOnSelectedIndexChanged(object Sender,EventArgs clk);

		protected BExComboItemCollection oItems;
		protected BExComboItemCollection oComboItems;
		public DrawItemEventHandler u;

		private System.ComponentModel.Container components = null;

		public BExComboBox()
		{
			// The collection keeps a reference back to this box, so its adds, removes and clears
			// also change the control's Items list.
			oComboItems = new BExComboItemCollection(this);
			// OwnerDrawFixed makes the control raise DrawItem for each row, and MyItemRedraw
			// handles it; without this the default drawing would show only each item's ToString
			// text.
			this.DrawMode = DrawMode.OwnerDrawFixed;
			this.DrawItem += new DrawItemEventHandler(MyItemRedraw);
		}

		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Component Designer generated code
		private void InitializeComponent()
		{
		}
		#endregion

		public bool RemoveAt(int iIndex)
		{
			this.Items.Remove(iIndex);
			return oComboItems.RemoveAt(iIndex);
		}

		#region Get/Set
		/// <summary>
		/// xItems and xComboItems both read and write the same oComboItems field; assigning either
		/// one does not change the control's Items.
		/// </summary>
		public BExComboItemCollection xItems
		{
			get
			{
				return oComboItems;
			}
			set { oComboItems = value; }
		}

		public BExComboItemCollection xComboItems
		{
			get
			{
				return oComboItems;
			}
			set { oComboItems = value; }
		}
		#endregion // Get/Set

		#region MyItemRedraw
		private void MyItemRedraw(object sender, DrawItemEventArgs e)
		{
			BExComboItem item;
			// An index of -1 takes the item from SelectedItem instead, which can be null, so each
			// later use of item checks for null first.
			if(e.Index == -1)
			{
				// SelectedItem -> Items maps not correct. Workaround base collection...
				item = (BExComboItem)this.SelectedItem;
			}
			else
			{
				item = (BExComboItem)this.Items[e.Index];
			}

			// Indentation counts widths of one space in the chosen font; for example, indentation
			// 3 with a space 4 px wide shifts the image and text 12 px to the right.
			int indentation = 0;
			if (item != null)
			{
				indentation = item.Indentation;
			}
			
			SizeF spaceX;
			Font useFont;

			if (item != null && item.Font != null)
			{
					useFont = item.Font;
			}
			else
			{
					useFont = e.Font;
			}
			
			spaceX = e.Graphics.MeasureString(" ", useFont);

			SolidBrush colorTextFG;
			if (item != null && item.ForeColor != Color.Empty)
				colorTextFG  = new SolidBrush(item.ForeColor);
			else
				colorTextFG  = new SolidBrush(e.ForeColor);

			SolidBrush colorTextBG;

			// A selected row always gets the ActiveCaption background, even when the item has its
			// own BackColor.
			if ((e.State & DrawItemState.Selected) != 0)
				colorTextBG = new SolidBrush(SystemColors.ActiveCaption);
			else if (item != null && item.BackColor != Color.Empty)
				colorTextBG  = new SolidBrush(item.BackColor);
			else
				colorTextBG  = new SolidBrush(e.BackColor);

			e.Graphics.FillRectangle(colorTextBG, 
				new RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height));

				// The width stays 0 when there is no image, so the text starts right at the
				// indentation offset; a 16 px image pushes the text 16 px further right.
				SizeF imageSize = new SizeF (0,0);
				if (item != null && item.Image != null)
				{
					e.Graphics.DrawImage(item.Image, 
						new PointF (e.Bounds.X + spaceX.Width * indentation, e.Bounds.Y));
					imageSize.Width = item.Image.Width;
				}
				
				if (item != null && item.Text != null)
				{
					e.Graphics.DrawString(item.Text, useFont, colorTextFG,
						new RectangleF(e.Bounds.X + spaceX.Width * indentation + imageSize.Width, 
										e.Bounds.Y, e.Bounds.Width, e.Bounds.Height));
				}
				else
				{
					// When there is no item or it has no Text, the control's SelectedText is drawn
					// in its place.
					e.Graphics.DrawString(base.SelectedText, useFont, colorTextFG, 
						new RectangleF(e.Bounds.X + spaceX.Width * indentation + imageSize.Width, 
										e.Bounds.Y, e.Bounds.Width, e.Bounds.Height));
				}

		}
		#endregion // MyItemRedraw
			
		#region Funktionen
		/// <summary>
		/// This forwards to the collection, whose Count reads the control's Items.Count.
		/// </summary>
		public int Count()
		{
			return oComboItems.Count();
		}

		public void Clear()
		{
			oComboItems.Clear();
		}

		public BExComboItem Add(string key, string text)
		{
			return xComboItems.Add(key, text);
		}

		public BExComboItem InsertAt(int pos, string key, string text)
		{
			return xComboItems.InsertAt(pos, key, text);
		}

		public BExComboItem InsertAt(int pos, string key, string val, Image image, int Indentation)
		{
			BExComboItem inew = new BExComboItem (key, val, image, Indentation);
			return xComboItems.InsertAt (pos, inew);
		}

		public BExComboItem InsertAt(int pos, string key, string val, Image image, Image oImage, int Indentation)
		{
			BExComboItem inew = new BExComboItem (key, val, image, Indentation);
			return xComboItems.InsertAt (pos, inew);
		}
		

		/// <summary>
		/// The given key overwrites obj.Key before the item is inserted at pos.
		/// </summary>
		public BExComboItem Add(int pos, BExComboItem obj, string key)
		{
			obj.Key = key;
			return xComboItems.InsertAt(pos, obj);
		}

		public BExComboItem InsertAt(int pos, string key, string val, Image image)
		{
			return xComboItems.InsertAt (pos, key, val, image);
		}
		#endregion

		/// <summary>
		/// Searches the control's Items, not the keyed collection, comparing Key by string
		/// equality; returns the first match, or null.
		/// </summary>
		public BExComboItem ItemSafe(string key)
		{
			foreach (BExComboItem item in this.Items)
			{
				if (item.Key == key)
				{
					return item;
				}
			}

			return null;
		}

	}


}
