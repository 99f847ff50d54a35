// Stand-in for the event argument classes and handler types of the embedded web browser control
// (AxSHDocVw); not the real interop library. Fields are the ones the program reads.
namespace AxSHDocVw
{
    public delegate void DWebBrowserEvents2_BeforeNavigate2EventHandler(object sender, DWebBrowserEvents2_BeforeNavigate2Event e);
    public class DWebBrowserEvents2_BeforeNavigate2Event
    {
        public object pDisp;
        public object uRL;
        public object flags;
        public object targetFrameName;
        public object postData;
        public object headers;
        public bool cancel;
        public DWebBrowserEvents2_BeforeNavigate2Event(object p_pDisp, object p_uRL, object p_flags, object p_targetFrameName, object p_postData, object p_headers, bool p_cancel)
        {
            pDisp = p_pDisp; uRL = p_uRL; flags = p_flags; targetFrameName = p_targetFrameName; postData = p_postData; headers = p_headers; cancel = p_cancel;
        }
    }
    public delegate void DWebBrowserEvents2_NavigateComplete2EventHandler(object sender, DWebBrowserEvents2_NavigateComplete2Event e);
    public class DWebBrowserEvents2_NavigateComplete2Event
    {
        public object pDisp;
        public object uRL;
        public DWebBrowserEvents2_NavigateComplete2Event(object p_pDisp, object p_uRL)
        {
            pDisp = p_pDisp; uRL = p_uRL;
        }
    }
    public delegate void DWebBrowserEvents2_DocumentCompleteEventHandler(object sender, DWebBrowserEvents2_DocumentCompleteEvent e);
    public class DWebBrowserEvents2_DocumentCompleteEvent
    {
        public object pDisp;
        public object uRL;
        public DWebBrowserEvents2_DocumentCompleteEvent(object p_pDisp, object p_uRL)
        {
            pDisp = p_pDisp; uRL = p_uRL;
        }
    }
    public delegate void DWebBrowserEvents2_NavigateErrorEventHandler(object sender, DWebBrowserEvents2_NavigateErrorEvent e);
    public class DWebBrowserEvents2_NavigateErrorEvent
    {
        public object pDisp;
        public object uRL;
        public object frame;
        public object statusCode;
        public bool cancel;
        public DWebBrowserEvents2_NavigateErrorEvent(object p_pDisp, object p_uRL, object p_frame, object p_statusCode, bool p_cancel)
        {
            pDisp = p_pDisp; uRL = p_uRL; frame = p_frame; statusCode = p_statusCode; cancel = p_cancel;
        }
    }
    public delegate void DWebBrowserEvents2_NewWindow2EventHandler(object sender, DWebBrowserEvents2_NewWindow2Event e);
    public class DWebBrowserEvents2_NewWindow2Event
    {
        public object ppDisp;
        public bool cancel;
        public DWebBrowserEvents2_NewWindow2Event(object p_ppDisp, bool p_cancel)
        {
            ppDisp = p_ppDisp; cancel = p_cancel;
        }
    }
    public delegate void DWebBrowserEvents2_FileDownloadEventHandler(object sender, DWebBrowserEvents2_FileDownloadEvent e);
    public class DWebBrowserEvents2_FileDownloadEvent
    {
        public bool cancel;
        public DWebBrowserEvents2_FileDownloadEvent(bool p_cancel)
        {
            cancel = p_cancel;
        }
    }
    public delegate void DWebBrowserEvents2_TitleChangeEventHandler(object sender, DWebBrowserEvents2_TitleChangeEvent e);
    public class DWebBrowserEvents2_TitleChangeEvent
    {
        public string text;
        public DWebBrowserEvents2_TitleChangeEvent(string p_text)
        {
            text = p_text;
        }
    }
    public delegate void DWebBrowserEvents2_StatusTextChangeEventHandler(object sender, DWebBrowserEvents2_StatusTextChangeEvent e);
    public class DWebBrowserEvents2_StatusTextChangeEvent
    {
        public string text;
        public DWebBrowserEvents2_StatusTextChangeEvent(string p_text)
        {
            text = p_text;
        }
    }
    public delegate void DWebBrowserEvents2_CommandStateChangeEventHandler(object sender, DWebBrowserEvents2_CommandStateChangeEvent e);
    /// <summary>
    /// Empty here, unlike the real class, which carries command and enable fields saying which
    /// navigation command changed and whether it is now available.
    /// </summary>
    public class DWebBrowserEvents2_CommandStateChangeEvent
    {
    }
    public delegate void DWebBrowserEvents2_OnFullScreenEventHandler(object sender, DWebBrowserEvents2_OnFullScreenEvent e);
    /// <summary>
    /// Empty here, as are the OnMenuBar, OnStatusBar, OnTheaterMode, OnVisible,
    /// PrivacyImpactedStateChange and SetSecureLockIcon classes below; the real classes carry one
    /// field each (fullScreen, menuBar, statusBar, theaterMode, visible, bImpacted,
    /// secureLockIcon).
    /// </summary>
    public class DWebBrowserEvents2_OnFullScreenEvent
    {
    }
    public delegate void DWebBrowserEvents2_OnMenuBarEventHandler(object sender, DWebBrowserEvents2_OnMenuBarEvent e);
    public class DWebBrowserEvents2_OnMenuBarEvent
    {
    }
    public delegate void DWebBrowserEvents2_OnStatusBarEventHandler(object sender, DWebBrowserEvents2_OnStatusBarEvent e);
    public class DWebBrowserEvents2_OnStatusBarEvent
    {
    }
    public delegate void DWebBrowserEvents2_OnTheaterModeEventHandler(object sender, DWebBrowserEvents2_OnTheaterModeEvent e);
    public class DWebBrowserEvents2_OnTheaterModeEvent
    {
    }
    public delegate void DWebBrowserEvents2_OnVisibleEventHandler(object sender, DWebBrowserEvents2_OnVisibleEvent e);
    public class DWebBrowserEvents2_OnVisibleEvent
    {
    }
    public delegate void DWebBrowserEvents2_PrivacyImpactedStateChangeEventHandler(object sender, DWebBrowserEvents2_PrivacyImpactedStateChangeEvent e);
    public class DWebBrowserEvents2_PrivacyImpactedStateChangeEvent
    {
    }
    public delegate void DWebBrowserEvents2_SetSecureLockIconEventHandler(object sender, DWebBrowserEvents2_SetSecureLockIconEvent e);
    public class DWebBrowserEvents2_SetSecureLockIconEvent
    {
    }
    public delegate void DWebBrowserEvents2_UpdatePageStatusEventHandler(object sender, DWebBrowserEvents2_UpdatePageStatusEvent e);
    /// <summary>
    /// Empty here, unlike the real class, which carries pDisp, nPage and fDone fields.
    /// </summary>
    public class DWebBrowserEvents2_UpdatePageStatusEvent
    {
    }
}
