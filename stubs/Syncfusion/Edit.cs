// Stand-in for the commercial Windows Forms control library (code edit control), built on a plain
// Windows Forms RichTextBox from what the program calls; it is not the real library.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;
using Syncfusion.Windows.Forms.Edit.Enums;
using Syncfusion.Windows.Forms.Edit.Implementation;
using Syncfusion.Windows.Forms.Edit.Implementation.Config;
using Syncfusion.Windows.Forms.Edit.Interfaces;

namespace Syncfusion.Windows.Forms.Edit.Enums
{
    public enum UnderlineStyle { Solid, Dot, Dash, Wave }
    public enum UnderlineWeight { Thin, Bold }
}

namespace Syncfusion.Windows.Forms.Edit.Interfaces
{
    public interface ISnippetFormat { }
}

namespace Syncfusion.Windows.Forms.Edit.Implementation
{
    /// A place in the text: line and column, both counted from one.
    public class CoordinatePoint
    {
        public CoordinatePoint(int line, int column) { Line = line; Column = column; }
        public int Line { get; }
        public int Column { get; }
    }
}

namespace Syncfusion.Windows.Forms.Edit.Implementation.Parser
{
    public class LexemParser
    {
        public CoordinatePoint GetCoordinatePoint(int line, int column) => new CoordinatePoint(line, column);
    }
}

namespace Syncfusion.Windows.Forms.Edit.Implementation.Config
{
    public class ConfigFormat
    {
        public Font Font { get; set; }
    }
    public class ConfigLexem
    {
        public ConfigFormat Format { get; } = new ConfigFormat();
    }
    public class ConfigLanguage
    {
        public ConfigLanguage(string name) { Name = name; }
        public string Name { get; }
        public ConfigFormat Format { get; } = new ConfigFormat();
        public List<ConfigLexem> Lexems { get; } = new List<ConfigLexem>();
    }
    /// The configuration of an edit control: its languages; Open reads a configuration document.
    public class Config
    {
        readonly Dictionary<string, ConfigLanguage> languages = new Dictionary<string, ConfigLanguage>();
        public ConfigLanguage DefaultLanguage { get; internal set; } = new ConfigLanguage("default_language");
        public System.Xml.XmlDocument Document { get; private set; }
        /// <summary>
        /// Only keeps the loaded document; no language or format is built from it, unlike the real
        /// configurator, which reads its languages from the stream.
        /// </summary>
        public void Open(Stream stream) { var d = new System.Xml.XmlDocument(); d.Load(stream); Document = d; }
        internal ConfigLanguage this[string name]
        {
            get { if (!languages.TryGetValue(name, out var l)) languages[name] = l = new ConfigLanguage(name); return l; }
        }
    }
}

namespace Syncfusion.Windows.Forms.Edit
{
    public class StatusBarPanelSettings
    {
        public int MinWidth { get; set; }
        public StatusBarPanelAutoSize AutoSize { get; set; }
    }
    public class StatusBarSettings
    {
        public StatusBarPanelSettings StatusPanel { get; } = new StatusBarPanelSettings();
        public StatusBarPanelSettings TextPanel { get; } = new StatusBarPanelSettings();
        public bool Visible { get; set; }
    }

    class SnippetFormat : ISnippetFormat
    {
        public Color UnderlineColor { get; set; }
        public UnderlineStyle Style;
        public UnderlineWeight Weight;
    }

    /// A text editor on a rich text box; positions are (column, line) with columns counted from one.
    public class EditControl : RichTextBox, ISupportInitialize
    {
        public EditControl() { Multiline = true; DetectUrls = false; }
        public Config Configurator { get; set; } = new Config();
        public object Parser { get; } = new Syncfusion.Windows.Forms.Edit.Implementation.Parser.LexemParser();
        public StatusBarSettings StatusBarSettings { get; } = new StatusBarSettings();
        Encoding encoding = Encoding.UTF8;
        /// <summary>
        /// ShowOutliningCollapsers and the other Show, Save, Load, drop and context-menu flags of
        /// this control are only stored and change nothing on screen, while the real edit control
        /// draws the collapsers, line numbers, margins and splitters they turn on.
        /// </summary>
        public bool ShowOutliningCollapsers { get; set; }
        public bool ShowLineNumbers { get; set; }
        public bool ShowSelectionMargin { get; set; }
        public bool ShowHorizontalScroller { get; set; }
        public bool ShowHorizontalSplitters { get; set; }
        public bool ShowVerticalSplitters { get; set; }
        public bool SaveOnClose { get; set; }
        public bool LoadConfigFile { get; set; }
        /// <summary>
        /// The encoding is kept but never read, since this stub loads and saves no files.
        /// </summary>
        public void SetEncoding(Encoding value) => encoding = value;
        /// <summary>
        /// Switches only the font; no text is coloured by lexem, while the real control highlights
        /// the text by the language's configuration.
        /// </summary>
        public void ApplyConfiguration(string name)
        {
            Configurator.DefaultLanguage = Configurator[name];
            ApplyFont();
        }
        void ApplyFont() { var f = Configurator.DefaultLanguage.Format.Font; if (f != null && !f.Equals(Font)) Font = f; }
        public override void Refresh() { ApplyFont(); base.Refresh(); }

        int Index(int column, int line)
        {
            int first = line <= 1 ? 0 : GetFirstCharIndexFromLine(Math.Min(line - 1, Math.Max(0, Lines.Length - 1)));
            return Math.Max(0, Math.Min(TextLength, first + column - 1));
        }
        public Point CurrentPosition
        {
            get { int line = GetLineFromCharIndex(SelectionStart); return new Point(SelectionStart - GetFirstCharIndexFromLine(line) + 1, line + 1); }
            set { SelectionLength = 0; SelectionStart = Index(value.X, value.Y); }
        }
        public void SetSelection(int startColumn, int startLine, int endColumn, int endLine)
        {
            int a = Index(startColumn, startLine), b = Index(endColumn, endLine);
            Select(Math.Min(a, b), Math.Abs(b - a));
        }
        public void SelectionCancel() => SelectionLength = 0;
        public void StopSelection() => Capture = false;
        public bool ContextMenuEnabled { get; set; } = true;
        public bool DropAllFiles { get; set; }
        public string[] FileExtensions { get; set; }
        public bool ShowIndicatorMargin { get; set; }

        /// The boundary between characters nearest to the point, as (offset, line).
        public Point PointToVirtualPosition(Point p)
        {
            var phys = PointToPhysicalPosition(p);
            if (TextLength == 0) return phys;
            var at = GetPositionFromCharIndex(Math.Min(phys.X, TextLength - 1));
            int w = TextRenderer.MeasureText(Text.Substring(Math.Min(phys.X, TextLength - 1), 1), Font, Size.Empty, TextFormatFlags.NoPadding).Width;
            return p.X > at.X + w / 2 ? new Point(phys.X + 1, phys.Y) : phys;
        }
        /// The character under the point, as (offset, line).
        public Point PointToPhysicalPosition(Point p)
        {
            int i = GetCharIndexFromPosition(p);
            return new Point(i, GetLineFromCharIndex(i) + 1);
        }

        public ISnippetFormat RegisterUnderlineFormat(Color color, UnderlineStyle style, UnderlineWeight weight) => new SnippetFormat { UnderlineColor = color, Style = style, Weight = weight };
        public void SetUnderline(CoordinatePoint start, CoordinatePoint end, ISnippetFormat format)
        {
            int s = SelectionStart, l = SelectionLength;
            int a = Index(start.Column, start.Line), b = Index(end.Column, end.Line);
            Select(Math.Min(a, b), Math.Abs(b - a));
            // Underlines by changing the font and text colour of the range itself, and the style
            // and weight of the format are ignored; the real control draws a separate line of the
            // given style under the text.
            SelectionFont = new Font(Font, FontStyle.Underline);
            SelectionColor = ((SnippetFormat)format).UnderlineColor;
            Select(s, l);
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
