// Stand-in for the embedded web browser ActiveX control (AxSHDocVw.AxWebBrowser); not the real browser.
// It renders nothing: it loads the document it is sent to (a local file or about:blank), shows its text
// in a read-only text box and raises the navigation events in the browser's order.
using System;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace AxSHDocVw
{
    public class AxWebBrowser : UserControl, ISupportInitialize
    {
        private readonly TextBox mView = new TextBox();

        public event DWebBrowserEvents2_BeforeNavigate2EventHandler BeforeNavigate2;
        public event DWebBrowserEvents2_NavigateComplete2EventHandler NavigateComplete2;
        public event DWebBrowserEvents2_DocumentCompleteEventHandler DocumentComplete;
        public event DWebBrowserEvents2_NavigateErrorEventHandler NavigateError;
        public event DWebBrowserEvents2_TitleChangeEventHandler TitleChange;
        public event DWebBrowserEvents2_StatusTextChangeEventHandler StatusTextChange;
        public event EventHandler DownloadBegin;
        public event EventHandler DownloadComplete;
#pragma warning disable CS0067 // declared for the handlers the code wires; nothing here starts them
        public event DWebBrowserEvents2_CommandStateChangeEventHandler CommandStateChange;
        public event DWebBrowserEvents2_FileDownloadEventHandler FileDownload;
        public event DWebBrowserEvents2_NewWindow2EventHandler NewWindow2;
        public event DWebBrowserEvents2_OnFullScreenEventHandler OnFullScreen;
        public event DWebBrowserEvents2_OnMenuBarEventHandler OnMenuBar;
        public event EventHandler OnQuit;
        public event DWebBrowserEvents2_OnStatusBarEventHandler OnStatusBar;
        public event DWebBrowserEvents2_OnTheaterModeEventHandler OnTheaterMode;
        public event DWebBrowserEvents2_OnVisibleEventHandler OnVisible;
        public event DWebBrowserEvents2_PrivacyImpactedStateChangeEventHandler PrivacyImpactedStateChange;
        public event DWebBrowserEvents2_SetSecureLockIconEventHandler SetSecureLockIcon;
        public event DWebBrowserEvents2_UpdatePageStatusEventHandler UpdatePageStatus;
#pragma warning restore CS0067

        public AxWebBrowser()
        {
            mView.Multiline = true;
            mView.ReadOnly = true;
            mView.ScrollBars = ScrollBars.Both;
            mView.Dock = DockStyle.Fill;
            Controls.Add(mView);
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxHost.State OcxState { get; set; }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ContainerControl ContainingControl { get; set; }

        /// <summary>
        /// Always false here, unlike the real control, which reports true while a navigation or
        /// download is under way.
        /// </summary>
        [Browsable(false)]
        public bool Busy => false;

        [Browsable(false)]
        public object Document { get; private set; }

        private string mUrl = "";

        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>
        /// Does nothing here, unlike the real control, which cancels a pending navigation or
        /// download.
        /// </summary>
        public void Stop() { }

        public void Navigate(string url) => Navigate2(url);

        /// <summary>
        /// Loads the document and raises every event up to DocumentComplete before returning,
        /// whereas the real control finishes navigation asynchronously after this call returns.
        /// </summary>
        public void Navigate2(object url)
        {
            string lUrl = Convert.ToString(url) ?? "";
            var lBefore = new DWebBrowserEvents2_BeforeNavigate2Event(null, lUrl, 0, "", null, "", false);
            BeforeNavigate2?.Invoke(this, lBefore);
            if (lBefore.cancel) return;
            DownloadBegin?.Invoke(this, EventArgs.Empty);
            string lHtml;
            try
            {
                lHtml = Load(lUrl);
            }
            catch (Exception)
            {
                DownloadComplete?.Invoke(this, EventArgs.Empty);
                // Any load failure is reported as status 404, and a cancel flag set by a handler
                // is ignored; the real control passes the actual status or error code and shows
                // its own error page unless cancel is set.
                NavigateError?.Invoke(this, new DWebBrowserEvents2_NavigateErrorEvent(null, lUrl, "", 404, false));
                return;
            }
            ShowDocument(lUrl, new mshtml.HTMLDocument(this, lHtml));
            DownloadComplete?.Invoke(this, EventArgs.Empty);
        }

        // Called by the document when the page's own script writes it anew (open, write, close).
        internal void DocumentWritten(mshtml.HTMLDocument doc) => ShowDocument(mUrl, doc);

        private void ShowDocument(string url, mshtml.HTMLDocument doc)
        {
            Document = doc;
            mUrl = url;
            mView.Text = doc.innerText;
            NavigateComplete2?.Invoke(this, new DWebBrowserEvents2_NavigateComplete2Event(null, url));
            TitleChange?.Invoke(this, new DWebBrowserEvents2_TitleChangeEvent(doc.title == "" ? url : doc.title));
            StatusTextChange?.Invoke(this, new DWebBrowserEvents2_StatusTextChangeEvent(""));
            DocumentComplete?.Invoke(this, new DWebBrowserEvents2_DocumentCompleteEvent(null, url));
        }

        // Only local documents can be had here: a file path or file: URL, and about:blank.
        private static string Load(string url)
        {
            if (url == "" || url.StartsWith("about:", StringComparison.OrdinalIgnoreCase)) return "";
            string lPath = url;
            if (url.StartsWith("file:", StringComparison.OrdinalIgnoreCase))
            {
                lPath = Uri.UnescapeDataString(url.Substring(5).TrimStart('/'));
                if (!(lPath.Length > 1 && lPath[1] == ':')) lPath = "/" + lPath;
            }
            else if (Regex.IsMatch(url, "^[a-zA-Z][a-zA-Z0-9+.-]+:") && !Regex.IsMatch(url, "^[a-zA-Z]:"))
            {
                throw new WebException("no network in this stand-in: " + url);
            }
            return File.ReadAllText(lPath);
        }
    }
}
