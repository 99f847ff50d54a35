// Stand-in for the COM icon library SAPGUIResources (not the real library): every icon is a blank picture.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.InteropServices;
using stdole;

namespace SAPGUIResources
{
    /// <summary>The icon library, created by its ProgId; Item(position) is the icon at that position (positions start at 0).</summary>
    [ComVisible(true), ProgId("SAPGUIResources.SAPGUIImages.1")]
    public class SAPGUIImages
    {
        public SAPGUIImage Item(int index)
        {
            if (index < 0) throw new ArgumentOutOfRangeException(nameof(index));
            return new SAPGUIImage();
        }
    }

    public class SAPGUIImage
    {
        private static readonly Dictionary<int, BlankPicture> msPictures = new Dictionary<int, BlankPicture>();

        /// <summary>
        /// A blank 16x16 bitmap in the back colour (an OLE colour), one per colour. The picture hands its bitmap on as a
        /// 32-bit OLE handle: where a bitmap handle does not fit in it (64-bit Mono, where it is a native pointer) there is none.
        /// </summary>
        public IPictureDisp GetPicture(int backColor)
        {
            lock (msPictures)
            {
                BlankPicture picture;
                if (!msPictures.TryGetValue(backColor, out picture))
                {
                    using (var bitmap = new Bitmap(16, 16))
                    {
                        using (Graphics g = Graphics.FromImage(bitmap)) g.Clear(ColorTranslator.FromOle(backColor));
                        long handle = bitmap.GetHbitmap().ToInt64();
                        msPictures[backColor] = picture = handle == (int)handle ? new BlankPicture((int)handle) : null;
                    }
                }
                return picture;
            }
        }
    }

    /// <summary>A bitmap picture (type 1) of 16x16 pixels.</summary>
    public class BlankPicture : IPictureDisp
    {
        private readonly int mHandle;
        public BlankPicture(int handle) { mHandle = handle; }
        public int Handle { get { return mHandle; } }
        public int hPal { get; set; }
        public short Type { get { return 1; } }
        public int Width { get { return 16 * 2540 / 96; } }
        public int Height { get { return 16 * 2540 / 96; } }
        public void Render(int hdc, int x, int y, int cx, int cy, int xSrc, int ySrc, int cxSrc, int cySrc, IntPtr prcWBounds) { }
    }
}
