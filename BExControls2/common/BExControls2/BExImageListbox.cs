using System;
using System.Windows.Forms;
using System.Drawing;

namespace dramevel.bi.et.common.BExControls2
{
	///
	/// Drop-down list that draws its items with indentation, image and colours
	///
	public class BExImageListBox : ComboBox
	{
		private static StringFormat sStringFormat = new StringFormat(StringFormatFlags.LineLimit);

		///
		/// Constructor
		///
		public BExImageListBox()
		{
			this.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable;
			// Called directly rather than from a timer, so the draw and measure handlers are
			// attached once at construction; calling this method again would attach them a second
			// time.
			mTimer_Elapsed(null, null); // Update Visibility and Enabled
		}
		
		private void mTimer_Elapsed(object sender, System.Timers.ElapsedEventArgs e)
		{
			Visible     = true;
			Enabled     = true;
			DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			MeasureItem += new MeasureItemEventHandler(MyItemMeasureItem);
			DrawItem    += new DrawItemEventHandler(MyItemRedraw);
		}

		///
		/// Overwritten Event: Window should measure up the single items
		///
		private void MyItemMeasureItem(object sender, MeasureItemEventArgs e)
		{
			// Every item is sized to the control less 2 px, so all entries share one height.
			e.ItemHeight = this.Height - 2;
			e.ItemWidth = this.Width - 2;
		}

		///
		/// Overwritten Event: Window should repaint single items
		///
		private void MyItemRedraw(object sender, DrawItemEventArgs e)
		{
			BExComboItem oItem = null;
			
			// Nothing is painted while hidden or disabled, so such a control shows no item at all.
			if (!Visible || !Enabled) return;
			// An index of -1 arrives when the edit portion is drawn with no list entry, so the
			// selected item is shown instead.
			if (e.Index == -1)
			{
				oItem = (BExComboItem)this.SelectedItem;
			}
			else if (e.Index >= 0 && e.Index < this.Items.Count)
			{
				oItem = (BExComboItem)this.Items[e.Index];
			}

			// retreive indentation of the current item and map it to the number of spaces
			int iSpaces = 0;
			if (oItem != null)
				iSpaces = oItem.Indentation;
			else
				return;
			
			// compute the offset in pixels of the item
			
			SizeF oSpaceStringSize;
			if ((oItem != null) && (oItem.Font == null))
				oSpaceStringSize = e.Graphics.MeasureString(" ", e.Font);    // retreive default font
			else
				oSpaceStringSize = e.Graphics.MeasureString(" ", oItem.Font);	// retreive item's font
			
			// retreive item's foreground colour
			SolidBrush oForeBrush;
			if ((oItem != null) && (oItem.ForeColor != System.Drawing.Color.Empty))
				oForeBrush = new SolidBrush(oItem.ForeColor);				   // retreive item's foregr. col.
			else
				oForeBrush = new SolidBrush(e.ForeColor);					   // default foregr. col.

			// if the edit portion is drawn highlight background
			if ((e.State & DrawItemState.ComboBoxEdit) != DrawItemState.None)
			{// draw edit portion's background
				// Only the left half of the edit portion gets this colour, and the full background
				// fill below paints over it.
				e.Graphics.FillRectangle(Brushes.Beige, new RectangleF(e.Bounds.X, 
					e.Bounds.Y,
					e.Bounds.Width / 2,
					e.Bounds.Height));
			}

			// if selected item then highlight it but leave highlight off in the edit portion
			SolidBrush oBackBrush = null;
			if (((e.State & DrawItemState.Selected) != DrawItemState.None) &&
				((e.State & DrawItemState.ComboBoxEdit)== DrawItemState.None))
			{
				// item is selected and not drawn in the edit portion
				oBackBrush = new SolidBrush(SystemColors.ActiveCaption);							// selected	
			}
			else
			{																						// not selected
				if ((oItem != null) && (oItem.BackColor != System.Drawing.Color.Empty))
				{
					oBackBrush = new SolidBrush(oItem.BackColor);									// retreive item's backgrnd col.
				}
				else
				{
					oBackBrush = new SolidBrush(e.BackColor);										// default backgrnd col.
				}
			}
			// draw the background
			e.Graphics.FillRectangle(oBackBrush, new RectangleF(e.Bounds.X, e.Bounds.Y, 
				e.Bounds.Width, 
				e.Bounds.Height));

			SizeF myImageSize = new SizeF(0,0);

			// draw the image of the item
			if (oItem != null && oItem.Image != null)
			{  
			 // Indentation is counted in widths of one space in the item's font, e.g. 3 spaces of
			 // 4 px each put the image 12 px in from the left.
			 e.Graphics.DrawImage(oItem.Image, new PointF(e.Bounds.X + oSpaceStringSize.Width * iSpaces, e.Bounds.Y));
			 myImageSize.Width = oItem.Image.Width;
			}
			
			// draw the caption(text) of the item
			if (oItem != null && oItem.Text != null)
			{
				// Text is drawn in the control font even when the item has its own font, which
				// only affects the indentation width.
				e.Graphics.DrawString(oItem.Text, e.Font, oForeBrush, 
					new RectangleF( e.Bounds.X + oSpaceStringSize.Width * iSpaces + myImageSize.Width, 
					e.Bounds.Y, 
					e.Bounds.Width, 
					e.Bounds.Height), 
					sStringFormat);
			}
			else
			{
				e.Graphics.DrawString(this.SelectedText, e.Font, oForeBrush, 
					new RectangleF(e.Bounds.X + oSpaceStringSize.Width * iSpaces +myImageSize.Width, 
						e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat);
			}
		}

		public BExComboItem Add(string key, string text)
		{
			BExComboItem oResult = new BExComboItem(key, text);
			// Any position at or beyond the item count appends, so Count + 2 always adds at the
			// end.
			this.Add(this.Items.Count + 2, oResult, key);
			return oResult;
		}
		
		public BExComboItem Add(int pos, string key, string text)
		{
			BExComboItem oResult = new BExComboItem(key, text);
			this.Add(pos, oResult, key);
			return oResult;
		}
		
		public BExComboItem Add(int pos, string key, string val, System.Drawing.Image image, int Indentation)
		{
			BExComboItem oResult = new BExComboItem(key, val, image, Indentation);
			this.Add(pos, oResult, key);
			return oResult;
		}

		public BExComboItem Add(int pos, string key, string val, System.Drawing.Image image, System.Drawing.Image oImage, int Indentation)
		{
			// The second image is not passed on, so this overload behaves like the one without it.
			BExComboItem oResult = new BExComboItem(key, val, image, Indentation);
			this.Add(pos, oResult, key);
			return oResult;
		}
		
		public BExComboItem Add(int pos, BExComboItem obj, string key )
		{
			// Negative or out-of-range positions append instead of throwing; a position equal to
			// Count also appends.
			if (pos <0 || pos >= this.Items.Count)
				this.Items.Add(obj);		
			else
				this.Items.Insert(pos, obj);

			return obj;
		}
		
		public BExComboItem Add(int pos, string key, string val, System.Drawing.Image image)
		{
			BExComboItem oResult = new BExComboItem(key, val, image, 0);
			this.Add(pos, oResult, key);
			return oResult;
		}
		
		public BExComboItem Add(int pos, string key, string val, string ImageKey, string openImageKey)
		{
			BExComboItem oResult = new BExComboItem(key, val);

			// Position and both image keys are ignored here; the item is always appended without
			// an image and with the default indentation.
			this.Items.Add(oResult);
			return oResult;
		}
		
		public new void Clear()
		{
			this.Items.Clear();
		}
		
		public int Count()
		{
			return this.Items.Count;
		}
		
		public BExComboItem ItemSafe(string key)
		{
			// Every entry must be a BExComboItem, or the cast in this loop throws; the first
			// matching key wins and null means no match.
			foreach(BExComboItem item in this.Items)
			{
				if (item.Key == key)
					return item;
			}
			return null;
		}
	}
}
