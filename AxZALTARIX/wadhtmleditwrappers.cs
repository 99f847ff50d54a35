/*
 * Hosts ActiveX browser controls on Windows Forms. AxCWADMXBrowser1 derives from AxHost, obtains
 * the control's IWADMXBrowser1 interface in AttachInterfaces, and forwards each method and
 * property to it, throwing InvalidActiveXStateException while that interface is not available.
 * Events flow the other way: CreateSink registers a multicaster object as the COM event sink
 * through a connection point, and each callback on it calls an internal Raise method on the owning
 * control, which fires the .NET event with the control as sender. The other classes are the second
 * browser's event sink plus the argument holders and delegate types for its events.
 */
using System;
using System.Runtime.InteropServices;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using ZALTARIX;

/* C#-wrappers for COM-Objects of the wad html edit module */
namespace dramevel.bi.et.wad.AxZALTARIX {

	using IWADMXBrowser1 = ZALTARIX.IWADMXBrowser1;
	using IWADMXBrowser2 = ZALTARIX.IWADMXBrowser2;
	using _IWADMXBrowser1Events = ZALTARIX._IWADMXBrowser1Events;
	using _IWADMXBrowser2Events = ZALTARIX._IWADMXBrowser2Events;
		
	/// <summary>
	///A wrapper class for IWADMXBrowser1
	/// </summary>
	[DesignTimeVisible(true), ClsidAttribute("{baf8e07b-80db-4ca3-bb13-48529d15abb8}"), DefaultEvent("Fx1")]
	public class AxCWADMXBrowser1 :AxHost
	{
        /// <summary>
        /// Typed view of the hosted COM object, assigned only in AttachInterfaces; while it is
        /// null, every member below throws InvalidActiveXStateException instead of calling into
        /// COM.
        /// </summary>
        private IWADMXBrowser1 ocx = null;
		/// <summary>
		/// Sink object built in CreateSink and handed to the connection point; this field keeps a
		/// reference to it after CreateSink returns.
		/// </summary>
		private AxCWADMXBrowser1EventMulticaster eventMulticaster;
		/// <summary>
		/// Connection point registration made in CreateSink and released in DetachSink; it stays
		/// null if CreateSink threw before the cookie was created.
		/// </summary>
		private AxHost.ConnectionPointCookie cookie;

		/// <summary>
		/// Passes the class id to AxHost, which uses it to create the ActiveX instance; it is the
		/// same id as the ClsidAttribute on the class.
		/// </summary>
		public AxCWADMXBrowser1():base("baf8e07b-80db-4ca3-bb13-48529d15abb8")
		{}
		
		/// <summary>
		/// Fired through RaiseOnFx1 when the control calls Fx1 on its event interface; subscribers
		/// receive this wrapper as sender and empty EventArgs.
		/// </summary>
		public event System.EventHandler Fx1;
		/// <summary>
		/// Pure pass-through to the COM method; it only works after AxHost has created the control
		/// and AttachInterfaces has set ocx.
		/// </summary>
		public virtual void MxRun()
		{
			if (ocx == null)
				throw new AxHost.InvalidActiveXStateException("MxRun",ActiveXInvokeKind.MethodInvoke);
			ocx.MxRun();
		}
		/// <summary>
		///The border color for the Window
		/// </summary>		
		[Bindable(true), DispId(-503), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.ComAliasName("System.UInt32")]
		public virtual Color borderColor
		{
			// The control holds the color in OLE form, so the getter converts it to a Color with
			// GetColorFromOleColor and the setter converts back with GetOleColorFromColor.
			get
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("borderColor",ActiveXInvokeKind.PropertyGet);
				return AxHost.GetColorFromOleColor(ocx.BorderColor);
			}
			set
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("borderColor",ActiveXInvokeKind.PropertySet);
				ocx.BorderColor = AxHost.GetOleColorFromColor(value);
			}
		}
		/// <summary>
		///The border style for the Window
		/// </summary>		
		[Bindable(true), DispId(-504), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual int borderStyle
		{
			get
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("BorderStyle",ActiveXInvokeKind.PropertyGet);
				// The integer is passed through as the control reports it; no range is checked on
				// either side.
				return ocx.BorderStyle;
			}
			set
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("BorderStyle",ActiveXInvokeKind.PropertySet);
				ocx.BorderStyle=value;
			}
		}
		/// <summary>
		///The border width for the Window
		/// </summary>		
		[DispId(-505), Bindable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual int borderWidth
		{
			get
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("BorderWidth",ActiveXInvokeKind.PropertyGet);
				return ocx.BorderWidth;
			}
			set
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("BorderWidth",ActiveXInvokeKind.PropertySet);
				ocx.BorderWidth=value;
			}
		}
		/// <summary>
		///drawMode options for Window owner draw operations
		/// </summary>		
		[Bindable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(-507)]
		public virtual int DrawMode
		{
			get
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("DrawMode",ActiveXInvokeKind.PropertyGet);
				return ocx.DrawMode;
			}
			set
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("DrawMode",ActiveXInvokeKind.PropertySet);
				ocx.DrawMode=value;
			}
		}
		/// <summary>
		///The enabled state of the Window
		/// </summary>		
		[Bindable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(-514)]
		public virtual bool Ctlenabled
		{
			// Reads the control's own Enabled property through ocx, not the Enabled state that
			// AxHost inherits from Control.
			get
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("Ctlenabled",ActiveXInvokeKind.PropertyGet);
				return ocx.Enabled;
			}
			set
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("Ctlenabled",ActiveXInvokeKind.PropertySet);
				ocx.Enabled=value;
			}
		}
		/// <summary>
		///Returns the HWND of  the Window
		/// </summary>		
		[System.Runtime.InteropServices.ComAliasName("System.Int32"), Bindable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(-515), Browsable(false)]
		public virtual int HWND
		{
			// Read-only; returns the int the control reports, separate from the Handle that AxHost
			// exposes.
			get
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("HWND",ActiveXInvokeKind.PropertyGet);
				return ocx.HWND;
			}
		}
		/// <summary>
		///The caption for the Window
		/// </summary>		
		[Bindable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(-518)]
		public virtual string Caption
		{
			get
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("Caption",ActiveXInvokeKind.PropertyGet);
				return ocx.Caption;
			}
			set
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("Caption",ActiveXInvokeKind.PropertySet);
				ocx.Caption=value;
			}
		}
		/// <summary>
		///Visible state of the Window's border
		/// </summary>		
		[Bindable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(-519)]
		public virtual bool BorderVisible
		{
			get
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("BorderVisible",ActiveXInvokeKind.PropertyGet);
				return ocx.BorderVisible;
			}
			set
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("BorderVisible",ActiveXInvokeKind.PropertySet);
				ocx.BorderVisible=value;
			}
		}
		/// <summary>
		/// Reads and writes the control's Name through ocx, not the Name that AxHost inherits from
		/// Control.
		/// </summary>
		[DispId(1), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual string Ctlname
		{
			get
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("Ctlname",ActiveXInvokeKind.PropertyGet);
				return ocx.Name;
			}
			set
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("Ctlname",ActiveXInvokeKind.PropertySet);
				ocx.Name=value;
			}
		}
		/// <summary>
		/// Forwards the string to the control's SetName unchanged.
		/// </summary>
		public virtual void SetName(string name)
		{
			if (ocx == null)
				throw new AxHost.InvalidActiveXStateException("SetName",ActiveXInvokeKind.MethodInvoke);
			ocx.SetName(name);
		}
		/// <summary>
		/// AxHost calls this once the control exists so its events can be connected. The
		/// multicaster is created first because the cookie constructor needs the sink object. Any
		/// exception from either step is caught and discarded, so the control remains usable but
		/// Fx1 is then never raised.
		/// </summary>
		protected override void CreateSink()
		{
			try
			{
				eventMulticaster = new AxCWADMXBrowser1EventMulticaster(this);
				cookie = new AxHost.ConnectionPointCookie(ocx,eventMulticaster,typeof(ZALTARIX._IWADMXBrowser1Events));
			}
			catch (Exception)
			{
			}
		}
		/// <summary>
		/// Disconnect ends the event connection made in CreateSink; if CreateSink failed, cookie is
		/// null and the resulting exception is caught here as well.
		/// </summary>
		protected override void DetachSink()
		{
			try
			{
				cookie.Disconnect();
			}
			catch (Exception)
			{
			}
		}
		/// <summary>
		/// GetOcx returns the underlying COM object, and the cast fails if it does not implement
		/// IWADMXBrowser1. The catch then leaves ocx null, so later calls throw
		/// InvalidActiveXStateException rather than failing during attachment.
		/// </summary>
		protected override  void AttachInterfaces()
		{
			try
			{
				ocx = (IWADMXBrowser1) this.GetOcx();
			}
			catch (Exception)
			{
			}
		}
		/// <summary>
		/// Called by the multicaster for each Fx1 callback; the null check skips the call when
		/// nothing is subscribed, since invoking a null delegate would throw.
		/// </summary>
		internal void RaiseOnFx1(object sender, EventArgs e)
		{
			if (Fx1 != null)
				Fx1(sender, e);
		}
	}

	/// <summary>
	/// Implements the COM event interface for AxCWADMXBrowser1 and turns each callback into a call
	/// on the owning control, so handlers see the control rather than the sink.
	/// </summary>
	public class AxCWADMXBrowser1EventMulticaster:ZALTARIX._IWADMXBrowser1Events
	{
		/// <summary>
		/// Owning control, set once in the constructor; each callback is forwarded to it.
		/// </summary>
		private AxCWADMXBrowser1 parent;
		public AxCWADMXBrowser1EventMulticaster(AxCWADMXBrowser1 parent)
		{
			this.parent=parent;
		}
		/// <summary>
		/// Called by COM when the control fires Fx1; it passes the parent as sender, so handlers
		/// get the wrapper control.
		/// </summary>
		public virtual void Fx1()
		{
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnFx1(parent, e);
		}
	}

	/// <summary>
	/// Sink for _IWADMXBrowser2Events. Each method copies its COM arguments into a new argument
	/// object, or uses plain EventArgs when there are none. It then calls the parent's RaiseOn
	/// method of the same name, with the parent as sender.
	/// </summary>
	public class AxCWADMXBrowser2EventMulticaster:ZALTARIX._IWADMXBrowser2Events
	{
		private AxCWADMXBrowser2 parent;
		public AxCWADMXBrowser2EventMulticaster(AxCWADMXBrowser2 parent)
		{
		  this.parent=parent;
		}

		// ----------------- IWADMXBrowser2 -------------
		public virtual void DocOnDrop(System.Object pEventObj)
		{
			// pEventObj is passed on as a plain object without conversion; handlers must cast it
			// themselves.
			_IWADMXBrowser2Events_DocOnDropEvent e = new _IWADMXBrowser2Events_DocOnDropEvent(pEventObj);
			parent.RaiseOnDocOnDrop(parent, e);
		}

		public virtual void OnDrop()
		{
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnOnDrop(parent, e);
		}

		public virtual void OnDropOver()
		{
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnOnDropOver(parent, e);
		}

		public virtual void DocOnControlSelect()
		{
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnDocOnControlSelect(parent, e);
		}

		public virtual void DocOnBeforeEditFocus(System.Object pEventObj)
		{
			_IWADMXBrowser2Events_DocOnBeforeEditFocusEvent e = new _IWADMXBrowser2Events_DocOnBeforeEditFocusEvent(pEventObj);
			parent.RaiseOnDocOnBeforeEditFocus(parent, e);
		}

		public virtual void DocOnFocusIn(System.Object pEventObj)
		{
			_IWADMXBrowser2Events_DocOnFocusInEvent e = new _IWADMXBrowser2Events_DocOnFocusInEvent(pEventObj);
			parent.RaiseOnDocOnFocusIn(parent, e);
		}

		public virtual void DocOnMouseUp(System.Object pEventObj)
		{
			_IWADMXBrowser2Events_DocOnMouseUpEvent e = new _IWADMXBrowser2Events_DocOnMouseUpEvent(pEventObj);
			parent.RaiseOnDocOnMouseUp(parent, e);
		}

		public virtual void DocOnBeforeActivate()
		{
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnDocOnBeforeActivate(parent, e);
		}

		/// <summary>
		/// Coordinates and the element object are copied into the argument object exactly as COM
		/// delivered them.
		/// </summary>
		public virtual void AnnotatorContextMenu(int x, int y, System.Object hTMLElement)
		{
			_IWADMXBrowser2Events_AnnotatorContextMenuEvent e = new _IWADMXBrowser2Events_AnnotatorContextMenuEvent(x, y, hTMLElement);
			parent.RaiseOnAnnotatorContextMenu(parent, e);
		}

		public virtual void ContextMenu2(int objType, int x, int y, System.Object sourceObj)
		{
			// objType, the coordinates and sourceObj travel unchanged; nothing here interprets
			// objType.
			_IWADMXBrowser2Events_ContextMenu2Event e = new _IWADMXBrowser2Events_ContextMenu2Event(objType, x, y, sourceObj);
			parent.RaiseOnContextMenu2(parent, e);
		}

		public virtual void SelChanged(string fontName, int size)
		{
			_IWADMXBrowser2Events_SelChangedEvent e = new _IWADMXBrowser2Events_SelChangedEvent(fontName, size);
			parent.RaiseOnSelChanged(parent, e);
		}

		public virtual void AnnotatorOpen(int x, int y, System.Object hTMLElement)
		{
			_IWADMXBrowser2Events_AnnotatorOpenEvent e = new _IWADMXBrowser2Events_AnnotatorOpenEvent(x, y, hTMLElement);
			parent.RaiseOnAnnotatorOpen(parent, e);
		}

		/// <summary>
		/// annotatorType arrives as uint and is stored as uint, so no sign conversion happens on
		/// the way to the handler.
		/// </summary>
		public virtual void AnnotatorMouseOver(int x, int y, uint annotatorType, System.Object hTMLTag)
		{
			_IWADMXBrowser2Events_AnnotatorMouseOverEvent e = new _IWADMXBrowser2Events_AnnotatorMouseOverEvent(x, y, annotatorType, hTMLTag);
			parent.RaiseOnAnnotatorMouseOver(parent, e);
		}

		public virtual void MXDocumentCompleteEvent(string uRL, System.Object iHTMLDocumentx)
		{
			// Both the URL string and the document object are handed to the handler as received.
			_IWADMXBrowser2Events_MXDocumentCompleteEventEvent e = new _IWADMXBrowser2Events_MXDocumentCompleteEventEvent(uRL, iHTMLDocumentx);
			parent.RaiseOnMXDocumentCompleteEvent(parent, e);
		}

		public virtual void SelectionChanged(System.Object selectedObject, string fontName, int fontSize, int foreColor, int backColor)
		{
			// Unlike borderColor, the two colors stay raw ints here; they are not converted to
			// Color.
			_IWADMXBrowser2Events_SelectionChangedEvent e = new _IWADMXBrowser2Events_SelectionChangedEvent(selectedObject, fontName, fontSize, foreColor, backColor);
			parent.RaiseOnSelectionChanged(parent, e);
		}

		public virtual void ContextMenuClicked(int mnuType, int x, int y, System.Object pOleCommandTarget, System.Object pDispMnuObject)
		{
			// Both COM objects are forwarded as object references without casting; mnuType is not
			// interpreted here.
			_IWADMXBrowser2Events_ContextMenuClickedEvent e = new _IWADMXBrowser2Events_ContextMenuClickedEvent(mnuType, x, y, pOleCommandTarget, pDispMnuObject);
			parent.RaiseOnContextMenuClicked(parent, e);
		}

		public virtual void BeforeNavigateX(string uRL)
		{
			// The URL string is copied as received into the argument object and handed to the
			// parent's RaiseOnBeforeNavigateX.
			_IWADMXBrowser2Events_BeforeNavigateXEvent e = new _IWADMXBrowser2Events_BeforeNavigateXEvent(uRL);
			parent.RaiseOnBeforeNavigateX(parent, e);
		}

		public virtual void NavigateCompleteX(string uRL)
		{
			_IWADMXBrowser2Events_NavigateCompleteXEvent e = new _IWADMXBrowser2Events_NavigateCompleteXEvent(uRL);
			parent.RaiseOnNavigateCompleteX(parent, e);
		}
	}

	/// <summary>
	/// Handler signature for the DocOnDrop event; the argument object is a plain class, not an
	/// EventArgs subclass.
	/// </summary>
	public delegate void _IWADMXBrowser2Events_DocOnDropEventHandler(object sender, _IWADMXBrowser2Events_DocOnDropEvent e);
	/// <summary>
	/// Argument holder for DocOnDrop. The constructor copies its parameter into a public field, and
	/// there is no validation, so a null from COM reaches the handler as null.
	/// </summary>
	public class _IWADMXBrowser2Events_DocOnDropEvent 
	{
		public object pEventObj;
		public _IWADMXBrowser2Events_DocOnDropEvent(object pEventObj)
		{
			this.pEventObj = pEventObj;
		}
	}

	/// <summary>
	/// Handler signature for DocOnBeforeEditFocus, which carries the same single object field as
	/// DocOnDrop.
	/// </summary>
	public delegate void _IWADMXBrowser2Events_DocOnBeforeEditFocusEventHandler(object sender, _IWADMXBrowser2Events_DocOnBeforeEditFocusEvent e);
	public class _IWADMXBrowser2Events_DocOnBeforeEditFocusEvent 
	{
		public object pEventObj;
		public _IWADMXBrowser2Events_DocOnBeforeEditFocusEvent(object pEventObj)
		{
			this.pEventObj = pEventObj;
		}
	}

	/// <summary>
	/// Handler signature for DocOnFocusIn; the argument object is filled by the multicaster from
	/// the COM callback.
	/// </summary>
	public delegate void _IWADMXBrowser2Events_DocOnFocusInEventHandler(object sender, _IWADMXBrowser2Events_DocOnFocusInEvent e);
	public class _IWADMXBrowser2Events_DocOnFocusInEvent 
	{
		public object pEventObj;
		public _IWADMXBrowser2Events_DocOnFocusInEvent(object pEventObj)
		{
			this.pEventObj = pEventObj;
		}
	}

	/// <summary>
	/// Handler signature for DocOnMouseUp; the mouse data arrives only inside the untyped
	/// pEventObj.
	/// </summary>
	public delegate void _IWADMXBrowser2Events_DocOnMouseUpEventHandler(object sender, _IWADMXBrowser2Events_DocOnMouseUpEvent e);
	public class _IWADMXBrowser2Events_DocOnMouseUpEvent 
	{
		public object pEventObj;
		public _IWADMXBrowser2Events_DocOnMouseUpEvent(object pEventObj)
		{
			this.pEventObj = pEventObj;
		}
	}

	/// <summary>
	/// Handler signature for AnnotatorContextMenu, whose arguments are a position and an element
	/// object.
	/// </summary>
	public delegate void _IWADMXBrowser2Events_AnnotatorContextMenuEventHandler(object sender, _IWADMXBrowser2Events_AnnotatorContextMenuEvent e);
	public class _IWADMXBrowser2Events_AnnotatorContextMenuEvent 
	{
		public int x;
		public int y;
		public object hTMLElement;
		public _IWADMXBrowser2Events_AnnotatorContextMenuEvent(int x, int y, object hTMLElement)
		{
			this.x = x;
			this.y = y;
			this.hTMLElement = hTMLElement;
		}
	}

	/// <summary>
	/// Handler signature for ContextMenu2; the fields keep the order of the COM callback's
	/// parameters.
	/// </summary>
	public delegate void _IWADMXBrowser2Events_ContextMenu2EventHandler(object sender, _IWADMXBrowser2Events_ContextMenu2Event e);
	public class _IWADMXBrowser2Events_ContextMenu2Event 
	{
		public int	objType;
		public int	x;
		public int	y;
		public object	sourceObj;
		public _IWADMXBrowser2Events_ContextMenu2Event(int objType, int x, int y, object sourceObj)
		{
			this.objType = objType;
			this.x = x;
			this.y = y;
			this.sourceObj = sourceObj;
		}
	}

	/// <summary>
	/// Handler signature for SelChanged, which reports only a font name and a size.
	/// </summary>
	public delegate void _IWADMXBrowser2Events_SelChangedEventHandler(object sender, _IWADMXBrowser2Events_SelChangedEvent e);
	public class _IWADMXBrowser2Events_SelChangedEvent 
	{
		public string fontName;
		public int size;
		public _IWADMXBrowser2Events_SelChangedEvent(string fontName, int size)
		{
			this.fontName = fontName;
			this.size = size;
		}
	}

	/// <summary>
	/// Handler signature for AnnotatorOpen; its fields have the same shape as
	/// AnnotatorContextMenu's.
	/// </summary>
	public delegate void _IWADMXBrowser2Events_AnnotatorOpenEventHandler(object sender, _IWADMXBrowser2Events_AnnotatorOpenEvent e);
	public class _IWADMXBrowser2Events_AnnotatorOpenEvent 
	{
		public int x;
		public int y;
		public object hTMLElement;
		public _IWADMXBrowser2Events_AnnotatorOpenEvent(int x, int y, object hTMLElement)
		{
			this.x = x;
			this.y = y;
			this.hTMLElement = hTMLElement;
		}
	}

	/// <summary>
	/// Handler signature for AnnotatorMouseOver, the only event here carrying an unsigned field.
	/// </summary>
	public delegate void _IWADMXBrowser2Events_AnnotatorMouseOverEventHandler(object sender, _IWADMXBrowser2Events_AnnotatorMouseOverEvent e);
	public class _IWADMXBrowser2Events_AnnotatorMouseOverEvent 
	{
		public int x;
		public int y;
		public uint annotatorType;
		public object hTMLTag;
		public _IWADMXBrowser2Events_AnnotatorMouseOverEvent(int x, int y, uint annotatorType, object hTMLTag)
		{
			this.x = x;
			this.y = y;
			this.annotatorType = annotatorType;
			this.hTMLTag = hTMLTag;
		}
	}

	/// <summary>
	/// Handler signature for MXDocumentCompleteEvent; the doubled Event suffix comes from the COM
	/// event name plus the holder naming pattern.
	/// </summary>
	public delegate void _IWADMXBrowser2Events_MXDocumentCompleteEventEventHandler(object sender, _IWADMXBrowser2Events_MXDocumentCompleteEventEvent e);
	public class _IWADMXBrowser2Events_MXDocumentCompleteEventEvent 
	{
		public string uRL;
		public object iHTMLDocumentx;
		public _IWADMXBrowser2Events_MXDocumentCompleteEventEvent(string uRL, object iHTMLDocumentx)
		{
			this.uRL = uRL;
			this.iHTMLDocumentx = iHTMLDocumentx;
		}
	}

	/// <summary>
	/// Handler signature for SelectionChanged, the event with the most fields: the selected object,
	/// the font and the two colors.
	/// </summary>
	public delegate void _IWADMXBrowser2Events_SelectionChangedEventHandler(object sender, _IWADMXBrowser2Events_SelectionChangedEvent e);
	public class _IWADMXBrowser2Events_SelectionChangedEvent 
	{
		public object selectedObject;
		public string fontName;
		public int fontSize;
		public int foreColor;
		public int backColor;
		public _IWADMXBrowser2Events_SelectionChangedEvent(object selectedObject, string fontName, int fontSize, int foreColor, int backColor)
		{
			this.selectedObject = selectedObject;
			this.fontName = fontName;
			this.fontSize = fontSize;
			this.foreColor = foreColor;
			this.backColor = backColor;
		}
	}

	/// <summary>
	/// Handler signature for ContextMenuClicked; both object fields stay untyped for the handler to
	/// cast.
	/// </summary>
	public delegate void _IWADMXBrowser2Events_ContextMenuClickedEventHandler(object sender, _IWADMXBrowser2Events_ContextMenuClickedEvent e);
	public class _IWADMXBrowser2Events_ContextMenuClickedEvent 
	{
		public int	mnuType;
		public int	x;
		public int	y;
		public object	pOleCommandTarget;
		public object	pDispMnuObject;
		public _IWADMXBrowser2Events_ContextMenuClickedEvent(int mnuType, int x, int y, object pOleCommandTarget, object pDispMnuObject)
		{
			this.mnuType = mnuType;
			this.x = x;
			this.y = y;
			this.pOleCommandTarget = pOleCommandTarget;
			this.pDispMnuObject = pDispMnuObject;
		}
	}

	/// <summary>
	/// Handler signature for BeforeNavigateX, which carries only the URL string.
	/// </summary>
	public delegate void _IWADMXBrowser2Events_BeforeNavigateXEventHandler(object sender, _IWADMXBrowser2Events_BeforeNavigateXEvent e);
	public class _IWADMXBrowser2Events_BeforeNavigateXEvent 
	{
		public string uRL;
		public _IWADMXBrowser2Events_BeforeNavigateXEvent(string uRL)
		{
			this.uRL = uRL;
		}
	}

	/// <summary>
	/// Handler signature for NavigateCompleteX, with the same single URL field as BeforeNavigateX.
	/// </summary>
	public delegate void _IWADMXBrowser2Events_NavigateCompleteXEventHandler(object sender, _IWADMXBrowser2Events_NavigateCompleteXEvent e);
	public class _IWADMXBrowser2Events_NavigateCompleteXEvent 
	{
		public string uRL;
		public _IWADMXBrowser2Events_NavigateCompleteXEvent(string uRL)
		{
			this.uRL = uRL;
		}
	}
}
