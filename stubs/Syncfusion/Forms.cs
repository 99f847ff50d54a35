// Stand-in for the commercial Windows Forms control library (buttons, tooltips, common enums),
// built on plain Windows Forms from what the program calls; it is not the real library.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Syncfusion.Windows.Forms
{
    public enum VisualStyle { Default, Office2003 }
    public enum ButtonAppearance { Classic, Office2003, Office2007, Custom }
    public enum ButtonAdvBorderStyle { None, Bump, RoundedFlat }
    public enum PopupCloseType { Canceled, Done }

    public delegate void CancelMouseEventHandler(object sender, CancelMouseEventArgs e);
    public class CancelMouseEventArgs : CancelEventArgs
    {
        public CancelMouseEventArgs(MouseEventArgs e) { MouseEventArgs = e; }
        public MouseEventArgs MouseEventArgs { get; }
    }

    public class ButtonAdv : Button
    {
        public ButtonAppearance Appearance { get; set; }
        public ButtonAdvBorderStyle BorderStyleAdv { get; set; }
        public Color ComboEditBackColor { get; set; }
        public bool InheritVisible { get; set; }
        public bool IsMouseDown { get; set; }
        public bool UseVisualStyle { get; set; }
    }

    /// A tooltip label; a tree shows its text for a node before it pops up, unless BeforePopup cancels.
    public class ToolTipAdv : Label
    {
        readonly ToolTip tip = new ToolTip();
        public Syncfusion.Drawing.BrushInfo BackgroundColor { get; set; }
        public Border3DStyle Border3DStyle { get; set; }
        public ButtonBorderStyle BorderSingle { get; set; }
        public bool IgnoreKeys { get; set; }
        public int RestrictWidth { get; set; }
        public event CancelEventHandler BeforePopup;
        internal void ShowPopup(Control owner, string text, Point clientPoint)
        {
            Text = text;
            var e = new CancelEventArgs(); BeforePopup?.Invoke(this, e);
            if (!e.Cancel) tip.Show(Text, owner, clientPoint.X, clientPoint.Y + 16, 5000);
        }
        protected override void Dispose(bool disposing) { if (disposing) tip.Dispose(); base.Dispose(disposing); }
    }
}
