/*
 * Declares the managed view of a dual COM window interface from the HTML object model, so .NET
 * code can drive a hosted page's window through a runtime callable wrapper. The runtime implements
 * every member by forwarding to the COM object: MarshalAs attributes turn strings into BSTRs,
 * object values into VARIANTs and interface results into further wrappers. Because the interface
 * is dual, early-bound calls go through vtable slots taken from declaration order, while DispId
 * values serve late-bound callers. Timer methods hand back int IDs that the matching clear methods
 * take, and parent, self, top, window and open all yield more IHTMLWindow2 wrappers.
 */
using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;


namespace ZALTARIX
{
    /// <summary>
    /// ComImport with this Guid means the type is never implemented in managed code; casting a COM
    /// window object to it makes the runtime query for this interface ID. Members are declared in
    /// vtable order starting with item and length, so inserting, removing or reordering any
    /// declaration shifts every later slot and sends early-bound calls to the wrong native method.
    /// </summary>
    [ComImport]
    [Guid("332C4427-26CB-11D0-B483-00C04FD90119")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [DefaultMember("item")]
    public interface IHTMLWindow2 : IHTMLFramesCollection2
    {
        #region ItemCode
        /// <summary>
        /// DispId 0 is the standard default-member dispatch ID, matching DefaultMember("item") so
        /// late-bound languages treat item as the default. The index is a VARIANT passed by
        /// reference, so C# callers box an int or string into an object variable and pass it with
        /// ref.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0)]
        [return: MarshalAs(UnmanagedType.Struct)]
        new object item([MarshalAs(UnmanagedType.Struct), In] ref object pvarIndex);

        /// <summary>
        /// The new modifier hides any same-named member of IHTMLFramesCollection2; redeclaring it
        /// here keeps the slot position explicit in this interface's own layout.
        /// </summary>
        [DispId(1001)]
        new int length
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1001)]
            get;
        }

        /// <summary>
        /// Returned as an interface pointer, so the caller gets another wrapper typed as the
        /// collection interface rather than a window.
        /// </summary>
        [DispId(1100)]
        new IHTMLFramesCollection2 frames
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1100)]
            get;
        }

        /// <summary>
        /// Both accessors marshal the string as a BSTR; the setter is In-only, so the host never
        /// writes a value back into the managed string.
        /// </summary>
        [DispId(1101)]
        new string defaultStatus
        {
            [return: MarshalAs(UnmanagedType.BStr)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1101)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1101)]
            [param: MarshalAs(UnmanagedType.BStr)]
            [param: In]
            set;
        }

        [DispId(1102)]
        new string status
        {
            [return: MarshalAs(UnmanagedType.BStr)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1102)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1102)]
            [param: MarshalAs(UnmanagedType.BStr)]
            [param: In]
            set;
        }

        /// <summary>
        /// Returns an int timer ID that is the value to hand to clearTimeout. DispId 1172 sits out
        /// of numeric sequence, which is harmless because dispatch IDs and vtable slots are
        /// independent; only the declaration position matters for early binding. The optional
        /// language VARIANT may be left out by C# callers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1172)]
        int setTimeout([MarshalAs(UnmanagedType.BStr), In] string expression, [In] int msec, [Optional, MarshalAs(UnmanagedType.Struct), In] ref object language);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1104)]
        new void clearTimeout([In] int timerID);

        /// <summary>
        /// The empty-string default is compiled into each caller's call site, so changing it here
        /// only affects code recompiled against this interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1105)]
        new void alert([MarshalAs(UnmanagedType.BStr), In] string message = "");

        /// <summary>
        /// In a COM interface signature a bool result is marshaled as a VARIANT_BOOL by default.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1110)]
        new bool confirm([MarshalAs(UnmanagedType.BStr), In] string message = "");

        /// <summary>
        /// The answer comes back as a VARIANT in an object, so callers must check its runtime type
        /// instead of assuming a string; defstr defaults to the literal text "undefined".
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1111)]
        [return: MarshalAs(UnmanagedType.Struct)]
        new object prompt([MarshalAs(UnmanagedType.BStr), In] string message = "", [MarshalAs(UnmanagedType.BStr), In] string defstr = "undefined");

        [DispId(1125)]
        new IHTMLImageElementFactory Image
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1125)]
            get;
        }

        [DispId(14)]
        new IHTMLLocation location
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(14)]
            get;
        }

        [DispId(2)]
        new IOmHistory history
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(2)]
            get;
        }

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        new void close();

        [DispId(4)]
        new object opener
        {
            [return: MarshalAs(UnmanagedType.Struct)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(4)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(4)]
            [param: MarshalAs(UnmanagedType.Struct)]
            [param: In]
            set;
        }

        [DispId(5)]
        new IOmNavigator navigator
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(5)]
            get;
        }

        [DispId(11)]
        new string name
        {
            [return: MarshalAs(UnmanagedType.BStr)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(11)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(11)]
            [param: MarshalAs(UnmanagedType.BStr)]
            [param: In]
            set;
        }

        /// <summary>
        /// parent, self, top and window each return a fresh interface result typed as IHTMLWindow2.
        /// </summary>
        [DispId(12)]
        new IHTMLWindow2 parent
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(12)]
            get;
        }

        /// <summary>
        /// Every argument has a default, so open() with no arguments passes empty strings and
        /// replace as false.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        new IHTMLWindow2 open([MarshalAs(UnmanagedType.BStr), In] string URL = "", [MarshalAs(UnmanagedType.BStr), In] string name = "", [MarshalAs(UnmanagedType.BStr), In] string features = "", [In] bool replace = false);

        [DispId(20)]
        new IHTMLWindow2 self
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(20)]
            get;
        }

        [DispId(21)]
        new IHTMLWindow2 top
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(21)]
            get;
        }

        [DispId(22)]
        new IHTMLWindow2 window
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(22)]
            get;
        }

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(25)]
        new void navigate([MarshalAs(UnmanagedType.BStr), In] string URL);

        /// <summary>
        /// Event handler properties exchange their value as a VARIANT, so a script function object
        /// or null can be stored and read back. The negative DispId values are used exactly as
        /// given; a late-bound caller must use the same numbers.
        /// </summary>
        [DispId(-2147412098)]
        new object onfocus
        {
            [TypeLibFunc((short)0x14)]
            [return: MarshalAs(UnmanagedType.Struct)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412098)]
            get;
            [TypeLibFunc((short)0x14)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412098)]
            [param: MarshalAs(UnmanagedType.Struct)]
            [param: In]
            set;
        }

        [DispId(-2147412097)]
        new object onblur
        {
            [TypeLibFunc((short)0x14)]
            [return: MarshalAs(UnmanagedType.Struct)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412097)]
            get;
            [TypeLibFunc((short)0x14)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412097)]
            [param: MarshalAs(UnmanagedType.Struct)]
            [param: In]
            set;
        }

        /// <summary>
        /// TypeLibFunc((short)20) equals 0x14, so this handler carries the same function flags as
        /// onfocus and onblur despite the different spelling.
        /// </summary>
        [DispId(-2147412080)]
        new object onload
        {
            [TypeLibFunc((short)20)]
            [return: MarshalAs(UnmanagedType.Struct)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412080)]
            get;
            [TypeLibFunc((short)20)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412080)]
            [param: MarshalAs(UnmanagedType.Struct)]
            [param: In]
            set;
        }
        /// <summary>
        /// Attribute order inside the accessor differs from the handlers above but has no effect;
        /// only the attribute values matter.
        /// </summary>
        [DispId(-2147412073)]
        new object onbeforeunload
        {
            [return: MarshalAs(UnmanagedType.Struct)]
            [TypeLibFunc((short)0x14)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412073)]
            get;
            [param: MarshalAs(UnmanagedType.Struct)]
            [param: In]
            [TypeLibFunc((short)0x14)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412073)]
            set;
        }

        [DispId(-2147412079)]
        new object onunload
        {
            [return: MarshalAs(UnmanagedType.Struct)]
            [TypeLibFunc((short)0x14)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412079)]
            get;
            [param: MarshalAs(UnmanagedType.Struct)]
            [param: In]
            [TypeLibFunc((short)0x14)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412079)]
            set;
        }

        [DispId(-2147412099)]
        new object onhelp
        {
            [return: MarshalAs(UnmanagedType.Struct)]
            [TypeLibFunc((short)0x14)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412099)]
            get;
            [param: MarshalAs(UnmanagedType.Struct)]
            [param: In]
            [TypeLibFunc((short)0x14)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412099)]
            set;
        }

        [DispId(-2147412083)]
        new object onerror
        {
            [return: MarshalAs(UnmanagedType.Struct)]
            [TypeLibFunc((short)0x14)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412083)]
            get;
            [param: MarshalAs(UnmanagedType.Struct)]
            [param: In]
            [TypeLibFunc((short)0x14)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412083)]
            set;
        }

        [DispId(-2147412076)]
        new object onresize
        {
            [TypeLibFunc((short)20)]
            [return: MarshalAs(UnmanagedType.Struct)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412076)]
            get;
            [TypeLibFunc((short)20)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412076)]
            [param: MarshalAs(UnmanagedType.Struct)]
            [param: In]
            set;
        }

        [DispId(-2147412081)]
        new object onscroll
        {
            [TypeLibFunc((short)20)]
            [return: MarshalAs(UnmanagedType.Struct)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412081)]
            get;
            [TypeLibFunc((short)20)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(-2147412081)]
            [param: MarshalAs(UnmanagedType.Struct)]
            [param: In]
            set;
        }

        /// <summary>
        /// The getter carries its own TypeLibFunc flag value of 2, unlike the handler properties.
        /// </summary>
        [DispId(1151)]
        new IHTMLDocument2 document
        {
            [TypeLibFunc((short)2)]
            [return: MarshalAs(UnmanagedType.Interface)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1151)]
            get;
        }

        /// <summary>
        /// The @ prefix is needed because event is a C# keyword; COM sees the member only by slot
        /// and DispId 1152.
        /// </summary>
        [DispId(1152)]
        new IHTMLEventObj @event
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1152)]
            get;
        }

        /// <summary>
        /// Marshaled as a bare IUnknown, so the result is an untyped COM object that callers must
        /// cast to an enumerator interface themselves.
        /// </summary>
        [DispId(1153)]
        new object _newEnum
        {
            [TypeLibFunc((short)0x41)]
            [return: MarshalAs(UnmanagedType.IUnknown)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1153)]
            get;
        }

        /// <summary>
        /// Both optional VARIANTs are ref parameters; C# allows the ref keyword and the arguments
        /// themselves to be dropped on ComImport methods.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1154)]
        new object showModalDialog([MarshalAs(UnmanagedType.BStr), In] string dialog, [Optional, MarshalAs(UnmanagedType.Struct), In] ref object varArgIn, [Optional, MarshalAs(UnmanagedType.Struct), In] ref object varOptions);

        /// <summary>
        /// helpArg is an optional VARIANT passed by value, unlike the ref optionals elsewhere,
        /// while features defaults to an empty string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1155)]
        new void showHelp([MarshalAs(UnmanagedType.BStr), In] string helpURL, [Optional, MarshalAs(UnmanagedType.Struct), In] object helpArg, [MarshalAs(UnmanagedType.BStr), In] string features = "");

        [DispId(1156)]
        new IHTMLScreen screen
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1156)]
            get;
        }

        [DispId(1157)]
        new IHTMLOptionElementFactory Option
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1157)]
            get;
        }

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1158)]
        new void focus();

        /// <summary>
        /// Read-only, and marshaled as VARIANT_BOOL like the other bool members of this COM
        /// signature.
        /// </summary>
        [DispId(23)]
        new bool closed
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(23)]
            get;
        }

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1159)]
        new void blur();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1160)]
        new void scroll([In] int x, [In] int y);

        [DispId(1161)]
        new IOmNavigator clientInformation
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1161)]
            get;
        }

        /// <summary>
        /// Returns the ID to pass to clearInterval, declared after setInterval in slot order
        /// despite its lower DispId.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1173)]
        new int setInterval([MarshalAs(UnmanagedType.BStr), In] string expression, [In] int msec, [Optional, MarshalAs(UnmanagedType.Struct), In] ref object language);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1163)]
        new void clearInterval([In] int timerID);

        /// <summary>
        /// Both accessors move the value as a VARIANT, so the getter may hand back whatever type
        /// the host stored.
        /// </summary>
        [DispId(1164)]
        new object offscreenBuffering
        {
            [return: MarshalAs(UnmanagedType.Struct)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1164)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1164)]
            [param: MarshalAs(UnmanagedType.Struct)]
            [param: In]
            set;
        }

        /// <summary>
        /// The result is a VARIANT, and the language argument defaults to the string "JScript" when
        /// omitted.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1165)]
        new object execScript([MarshalAs(UnmanagedType.BStr), In] string code, [MarshalAs(UnmanagedType.BStr), In] string language = "JScript");

        /// <summary>
        /// This is a COM method distinct from Object.ToString; C# name lookup is case-sensitive, so
        /// calling ToString on the wrapper does not reach it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1166)]
        [return: MarshalAs(UnmanagedType.BStr)]
        new string toString();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1167)]
        new void scrollBy([In] int x, [In] int y);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1168)]
        new void scrollTo([In] int x, [In] int y);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        new void moveTo([In] int x, [In] int y);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        new void moveBy([In] int x, [In] int y);

        /// <summary>
        /// resizeTo is declared before resizeBy although its DispId is higher; keep this
        /// declaration order, because swapping the two would exchange their vtable slots.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        new void resizeTo([In] int x, [In] int y);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        new void resizeBy([In] int x, [In] int y);

        /// <summary>
        /// Marshaled as IDispatch, so the object can be used through late binding, for example with
        /// dynamic, without a typed interface.
        /// </summary>
        [DispId(1169)]
        new object external
        {
            [return: MarshalAs(UnmanagedType.IDispatch)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1169)]
            get;
        }
        #endregion
    }
}
