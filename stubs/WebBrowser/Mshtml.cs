// Stand-in for the browser's document object model (mshtml); not the real library. The document keeps the page's HTML text and the members the program calls late bound.
using System.Net;
using System.Text;
using System.Text.RegularExpressions;

namespace mshtml
{
    public class HTMLDocument
    {
        private readonly AxSHDocVw.AxWebBrowser mBrowser;
        private string mHtml;
        private StringBuilder mWritten;

        internal HTMLDocument(AxSHDocVw.AxWebBrowser browser, string html)
        {
            mBrowser = browser;
            mHtml = html ?? "";
        }

        public string designMode { get; set; } = "Off";

        public HTMLDocument script => this;
        public HTMLDocument Document => this;

        public IHTMLElement documentElement => new IHTMLElement(mHtml);

        internal string title
        {
            get
            {
                Match m = Regex.Match(mHtml, "<title[^>]*>(.*?)</title>", RegexOptions.IgnoreCase | RegexOptions.Singleline);
                return m.Success ? WebUtility.HtmlDecode(m.Groups[1].Value).Trim() : "";
            }
        }

        // The page text without markup: scripts, styles and tags dropped, line breaks kept.
        internal string innerText
        {
            get
            {
                string s = Regex.Replace(mHtml, "<(script|style|title)[^>]*>.*?</\\1>", "", RegexOptions.IgnoreCase | RegexOptions.Singleline);
                s = Regex.Replace(s, "<(br|/p|/div|/tr|/li|/h[1-6])[^>]*>", "\n", RegexOptions.IgnoreCase);
                s = Regex.Replace(s, "<[^>]*>", "");
                return WebUtility.HtmlDecode(s).Replace("\r", "").Replace("\n", "\r\n").Trim();
            }
        }

        // No editing engine here: no command is carried out.
        public bool execCommand(string cmdID, bool showUI = false, object value = null) => false;

        public void Write(string text)
        {
            if (mWritten == null) mWritten = new StringBuilder();
            mWritten.Append(text);
        }

        public void Clear() => mWritten = null;

        public void Close()
        {
            if (mWritten == null) return;
            mHtml = mWritten.ToString();
            mWritten = null;
            mBrowser.DocumentWritten(this);
        }
    }

    public class IHTMLElement
    {
        internal IHTMLElement(string html) { outerHTML = html; }
        public string outerHTML { get; }
    }

    public class HTMLDivElementClass { }

    public interface IHTMLEventObj
    {
        bool cancelBubble { get; set; }
        int button { get; }
        int x { get; }
        int y { get; }
    }
}
