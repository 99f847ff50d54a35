// Stand-in for the commercial Windows Forms control library (drawing, collections, state serializer, type converter),
// written on plain Windows Forms from what the program calls; it is not the real library.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Windows.Forms;
using System.Xml;

namespace Syncfusion.Drawing
{
    public enum GradientStyle { None, Vertical, Horizontal, ForwardDiagonal, BackwardDiagonal }
    public enum PatternStyle { None, Percent50 = 6 }

    public class BrushInfo
    {
        public BrushInfo() : this(Color.Empty) { }
        public BrushInfo(Color color) { BackColor = color; ForeColor = color; }
        public BrushInfo(GradientStyle style, Color fore, Color back) { GradientStyle = style; ForeColor = fore; BackColor = back; }
        public Color BackColor { get; private set; }
        public Color ForeColor { get; private set; }
        public GradientStyle GradientStyle { get; private set; }
    }

    public static class BrushPaint
    {
        public static void FillRectangle(Graphics g, Rectangle r, BrushInfo brush)
        {
            if (brush == null || r.Width <= 0 || r.Height <= 0 || brush.BackColor.IsEmpty) return;
            if (brush.GradientStyle == GradientStyle.None || brush.ForeColor == brush.BackColor)
                using (var b = new SolidBrush(brush.BackColor)) g.FillRectangle(b, r);
            else
            {
                var mode = brush.GradientStyle == GradientStyle.Vertical ? LinearGradientMode.Vertical
                    : brush.GradientStyle == GradientStyle.Horizontal ? LinearGradientMode.Horizontal
                    : brush.GradientStyle == GradientStyle.ForwardDiagonal ? LinearGradientMode.ForwardDiagonal : LinearGradientMode.BackwardDiagonal;
                using (var b = new LinearGradientBrush(r, brush.ForeColor, brush.BackColor, mode)) g.FillRectangle(b, r);
            }
        }

        public static void FillRectangle(Graphics g, Rectangle r, PatternStyle pattern, Color fore, Color back)
        {
            if (r.Width <= 0 || r.Height <= 0) return;
            // The pattern argument is ignored and a 50 percent hatch is always drawn, whereas the
            // real library paints the pattern it is given.
            using (var b = new HatchBrush(HatchStyle.Percent50, fore, back)) g.FillRectangle(b, r);
        }
    }

    public static class DrawingUtils
    {
        public static Color AdjustForeColorBrightnessForBackColor(Color fore, Color back, float minDifference)
        {
            if (Math.Abs(fore.GetBrightness() - back.GetBrightness()) >= minDifference / 2) return fore;
            return back.GetBrightness() > 0.5f ? Color.Black : Color.White;
        }
    }
}

namespace Syncfusion.Collections
{
    public class ArrayListExt : ArrayList
    {
        public event CollectionChangeEventHandler CollectionChanged;
        public event Syncfusion.ComponentModel.SyncfusionPropertyChangedEventHandler ItemPropertyChanged;
        protected void OnChanged(CollectionChangeAction action, object item)
        {
            CollectionChanged?.Invoke(this, new CollectionChangeEventArgs(action, item));
        }
        internal void RaiseItemPropertyChanged(object sender, Syncfusion.ComponentModel.SyncfusionPropertyChangedEventArgs e)
        {
            ItemPropertyChanged?.Invoke(sender, e);
        }
        public override int Add(object value) { int i = base.Add(value); OnChanged(CollectionChangeAction.Add, value); return i; }
        public override void AddRange(ICollection c) { base.AddRange(c); OnChanged(CollectionChangeAction.Refresh, null); }
        public override void Insert(int index, object value) { base.Insert(index, value); OnChanged(CollectionChangeAction.Add, value); }
        public override void Remove(object obj) { base.Remove(obj); OnChanged(CollectionChangeAction.Remove, obj); }
        public override void RemoveAt(int index) { object o = this[index]; base.RemoveAt(index); OnChanged(CollectionChangeAction.Remove, o); }
        public override void Clear() { base.Clear(); OnChanged(CollectionChangeAction.Refresh, null); }
    }
}

namespace Syncfusion.ComponentModel
{
    public enum PropertyChangeEffect { None, Layout }
    public delegate void SyncfusionPropertyChangedEventHandler(object sender, SyncfusionPropertyChangedEventArgs e);
    public class SyncfusionPropertyChangedEventArgs : PropertyChangedEventArgs
    {
        public SyncfusionPropertyChangedEventArgs(PropertyChangeEffect effect, string name, object oldValue, object newValue) : base(name)
        { }
    }

    /// Converts a value to and from its binary-serialized bytes.
    public class ByteStreamTypeConverter : TypeConverter
    {
        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType) => destinationType == typeof(byte[]) || base.CanConvertTo(context, destinationType);
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType) => sourceType == typeof(byte[]) || base.CanConvertFrom(context, sourceType);
        public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType != typeof(byte[])) return base.ConvertTo(context, culture, value, destinationType);
            using (var ms = new MemoryStream()) { new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(ms, value); return ms.ToArray(); }
        }
        public override object ConvertFrom(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
        {
            if (!(value is byte[] b)) return base.ConvertFrom(context, culture, value);
            using (var ms = new MemoryStream(b)) return new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter().Deserialize(ms);
        }
    }
}

namespace Syncfusion.Runtime.Serialization
{
    public enum SerializeMode { XMLFile }

    /// Keeps named string values in an XML file.
    public class AppStateSerializer
    {
        readonly string file;
        readonly Hashtable values = new Hashtable();
        public AppStateSerializer(SerializeMode mode, object path)
        {
            file = Convert.ToString(path);
            if (!File.Exists(file)) return;
            try
            {
                var doc = new XmlDocument(); doc.Load(file);
                foreach (XmlElement e in doc.DocumentElement.ChildNodes) values[e.GetAttribute("name")] = e.InnerText;
            }
            catch (XmlException) { }
        }
        internal object DeserializeObject(string key) => values[key];
        /// <summary>
        /// Values are kept as strings, so DeserializeObject gives back the text of what was stored
        /// rather than the object, unlike the real serializer, which restores the object itself.
        /// </summary>
        internal void SerializeObject(string key, object value) => values[key] = value == null ? null : Convert.ToString(value);
        public void PersistNow()
        {
            var doc = new XmlDocument();
            var root = doc.AppendChild(doc.CreateElement("State"));
            foreach (DictionaryEntry d in values)
            {
                if (d.Value == null) continue;
                var e = doc.CreateElement("Value"); e.SetAttribute("name", (string)d.Key); e.InnerText = (string)d.Value; root.AppendChild(e);
            }
            doc.Save(file);
        }
    }
}
