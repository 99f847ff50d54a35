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

    /// A tooltip window that shows the text it is given.
    public class ToolTipAdv : Component
    {
        readonly ToolTip tip = new ToolTip();
        public ToolTipAdv() { }
        public ToolTipAdv(Control parent) { Parent = parent; }
        public Control Parent { get; set; }
        public Syncfusion.Drawing.BrushInfo BackgroundColor { get; set; }
        public event CancelEventHandler BeforePopup;
        public void ShowPopup(string text, Point screenPoint)
        {
            var e = new CancelEventArgs(); BeforePopup?.Invoke(this, e);
            if (e.Cancel || Parent == null) return;
            tip.Show(text, Parent, Parent.PointToClient(screenPoint), 5000);
        }
        public void HidePopup() { if (Parent != null) tip.Hide(Parent); }
        protected override void Dispose(bool disposing) { if (disposing) tip.Dispose(); base.Dispose(disposing); }
    }
}
