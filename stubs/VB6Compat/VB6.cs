// Stand-in for the VB6 compatibility library Microsoft.VisualBasic.Compatibility (not in Mono); not the real library.
// Holds only the members the program calls.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    /// <summary>A string buffer of fixed length: a shorter value is padded with spaces, a longer one cut.</summary>
    public class FixedLengthString
    {
        private readonly int mLength;
        private string mValue;

        public FixedLengthString(int length) { mLength = length; Value = null; }

        public string Value
        {
            get { return mValue; }
            set { mValue = (value ?? "").PadRight(mLength).Substring(0, mLength); }
        }

        public override string ToString() { return mValue; }
    }

    /// <summary>Buttons addressed by index; Click of any of them is raised with the button as sender.</summary>
    public class ButtonArray : Component, ISupportInitialize
    {
        private readonly Dictionary<short, Button> mButtons = new Dictionary<short, Button>();

        public event EventHandler Click;

        public ButtonArray(IContainer container) { if (container != null) container.Add(this); }

        public Button this[short index]
        {
            get { Button lButton; mButtons.TryGetValue(index, out lButton); return lButton; }
        }

        public short GetIndex(object button)
        {
            foreach (KeyValuePair<short, Button> lEntry in mButtons)
                if (ReferenceEquals(lEntry.Value, button)) return lEntry.Key;
            return -1;
        }

        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>A VB module: its members are called as VB6.X.</summary>
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class Support
    {
        /// <summary>Makes the button its form's Esc button (or clears it).</summary>
        public static void SetCancel(Button button, bool value)
        {
            Form lForm = button.FindForm();
            if (lForm != null) lForm.CancelButton = value ? button : null;
        }

        /// <summary>Makes the button its form's Enter button (or clears it).</summary>
        public static void SetDefault(Button button, bool value)
        {
            Form lForm = button.FindForm();
            if (lForm != null) lForm.AcceptButton = value ? button : null;
        }

        /// <summary>The text shown for the item at the index of a combo or list box.</summary>
        public static string GetItemString(ListControl list, int index)
        {
            ComboBox lCombo = list as ComboBox;
            object lItem = lCombo != null ? lCombo.Items[index] : ((ListBox)list).Items[index];
            return list.GetItemText(lItem);
        }

        /// <summary>Style 1 shows the form modally over the owner, any other style modeless.</summary>
        public static void ShowForm(Form form, int style, object owner)
        {
            if (style == 1) form.ShowDialog(owner as IWin32Window);
            else form.Show(owner as IWin32Window);
        }
    }
}
