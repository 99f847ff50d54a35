/*
 * Declares managed views of three COM interfaces so that .NET code can read and drive an HTML
 * document's objects through the runtime's COM interop: a collection count, a page location and an
 * image element. Each interface is marked ComImport with a fixed Guid, so casting a COM object to
 * one of these interfaces queries the object for that interface ID; no managed class implements
 * them. The members have no bodies, and early-bound calls go to the native object through its
 * vtable. Strings cross as BSTRs and object-typed members as VARIANTs, so callers see ordinary
 * managed strings and boxed values.
 */
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ZALTARIX
{
    /// <summary>
    /// No InterfaceType attribute is given, so the runtime treats this interface as dual. Its
    /// members occupy the vtable slots after IDispatch's in declaration order, so adding, removing
    /// or reordering members shifts the slot that every later call lands on. Only the count is
    /// exposed, so this view cannot fetch entries.
    /// </summary>
    [ComImport]
    [Guid("3050F3FC-98B5-11CF-BB82-00AA00BDCE0B")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IHTMLMimeTypesCollection
    {

        /// <summary>
        /// An int cannot be null, so a caller gets either a number or, when the native call returns
        /// a failing HRESULT, a COMException.
        /// </summary>
        [DispId(1)]
        int length { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)] get; }
    }

    /// <summary>
    /// DefaultMember("href") marks href as the default member for reflection and late-bound
    /// callers, which matches its DispId of 0, the ID COM reserves for an object's value property.
    /// As in the other interfaces, declaration order fixes the vtable slots, so each getter and
    /// setter takes a slot in the order written.
    /// </summary>
    [ComImport]
    [Guid("163BB1E0-6E00-11CF-837A-48DC04C10000")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [DefaultMember("href")]
    public interface IHTMLLocation
    {
        /// <summary>
        /// The setter passes an In BSTR that the marshaler builds from the managed string for the
        /// duration of the call. The getter's returned BSTR is converted into a managed string and
        /// then released.
        /// </summary>
        [DispId(0)]
        string href { [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0)]
        [return: MarshalAs(UnmanagedType.BStr)]
        get; [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0)]
        [param: In]
        [param: MarshalAs(UnmanagedType.BStr)]
        set; }

        /// <summary>
        /// protocol, host, hostname, port, pathname, search and hash all follow href's pattern: a
        /// BStr getter and an In BStr setter under one DispId, so each property uses two
        /// consecutive vtable slots, getter first.
        /// </summary>
        [DispId(1)]
        string protocol { [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        [return: MarshalAs(UnmanagedType.BStr)]
        get; [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        [param: In]
        [param: MarshalAs(UnmanagedType.BStr)]
        set; }

        [DispId(2)]
        string host { [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.BStr)]
        get; [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        [param: In]
        [param: MarshalAs(UnmanagedType.BStr)]
        set; }

        [DispId(3)]
        string hostname { [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.BStr)]
        get; [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        [param: In]
        [param: MarshalAs(UnmanagedType.BStr)]
        set; }

        /// <summary>
        /// port is typed as a string rather than a number, so any numeric use needs parsing by the
        /// caller.
        /// </summary>
        [DispId(4)]
        string port { [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.BStr)]
        get; [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        [param: In]
        [param: MarshalAs(UnmanagedType.BStr)]
        set; }

        [DispId(5)]
        string pathname { [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.BStr)]
        get; [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        [param: In]
        [param: MarshalAs(UnmanagedType.BStr)]
        set; }

        [DispId(6)]
        string search { [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.BStr)]
        get; [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        [param: In]
        [param: MarshalAs(UnmanagedType.BStr)]
        set; }

        [DispId(7)]
        string hash { [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.BStr)]
        get; [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        [param: In]
        [param: MarshalAs(UnmanagedType.BStr)]
        set; }

        /// <summary>
        /// The default of false is compiled into each call site, so calling reload() sends false
        /// explicitly, and changing the default here affects callers only after they are
        /// recompiled. A bool parameter on a COM interface method marshals as a VARIANT_BOOL by
        /// default.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        void reload([In] bool flag = false);

        /// <summary>
        /// replace and assign have the same signature, a single In BSTR, and differ only in
        /// dispatch ID and vtable slot. Swapping their declarations would therefore compile cleanly
        /// but send each early-bound call to the other's native method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        void replace([In] [MarshalAs(UnmanagedType.BStr)] string bstr);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        void assign([In] [MarshalAs(UnmanagedType.BStr)] string bstr);

        /// <summary>
        /// toString is declared after every property and method above, so it takes the last vtable
        /// slot of this interface. Its BSTR result is converted into a managed string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string toString();


    }

    /// <summary>
    /// FDisplayBind and FBindable only mark properties as bindable in type-library metadata and do
    /// not change how calls marshal. Members declared with just a getter, such as mimeType or
    /// complete, are read-only from managed code, and assigning them is a compile error rather than
    /// a failed COM call.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [Guid("3050F240-98B5-11CF-BB82-00AA00BDCE0B")]
    public interface IHTMLImgElement
    {

        /// <summary>
        /// bool on a COM interface marshals as a VARIANT_BOOL by default, so true and false cross
        /// as -1 and 0 rather than as a managed byte.
        /// </summary>
        [DispId(2002)]
        bool isMap { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2002)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2002)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] set; }

        [DispId(2008)]
        string useMap { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2008)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2008)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] [param: MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// mimeType through nameProp are get-only BSTR properties, each taking one vtable slot. The
        /// file size and dates arrive as strings, not as numbers or DateTime values, so any numeric
        /// or date use needs parsing by the caller.
        /// </summary>
        [DispId(2010)]
        string mimeType { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2010)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2011)]
        string fileSize { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2011)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2012)]
        string fileCreatedDate { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2012)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2013)]
        string fileModifiedDate { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2013)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2014)]
        string fileUpdatedDate { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2014)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2015)]
        string protocol { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2015)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2016)]
        string href { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2016)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2017)]
        string nameProp { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2017)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// object with MarshalAs(UnmanagedType.Struct) crosses as a VARIANT. The getter returns
        /// whatever VARIANT type the native object holds, boxed, so callers should check the
        /// runtime type before casting. The setter wraps the given value in a VARIANT of the
        /// matching type.
        /// </summary>
        [DispId(1004)]
        object border { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1004)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1004)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] [param: MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// vspace and hspace, like width and height below, are plain 32-bit ints with no MarshalAs,
        /// so they cross unchanged in both directions.
        /// </summary>
        [DispId(1005)]
        int vspace { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1005)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1005)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] set; }

        [DispId(1006)]
        int hspace { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1006)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1006)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] set; }

        [DispId(1002)]
        string alt { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1002)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1002)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] [param: MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1003)]
        string src { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1003)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1003)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] [param: MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1007)]
        string lowsrc { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1007)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1007)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] [param: MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1008)]
        string vrml { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1008)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1008)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] [param: MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1009)]
        string dynsrc { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1009)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1009)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] [param: MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// The negative DispIds in this interface must stay exactly as written, because late-bound
        /// calls look members up by number and a changed value would reach a different member or
        /// fail. readyState itself is read-only and comes back as a string.
        /// </summary>
        [DispId(-2147412996)]
        string readyState { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-2147412996)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// complete has only a getter, and reading it converts the native VARIANT_BOOL into a
        /// managed bool.
        /// </summary>
        [DispId(1010)]
        bool complete { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1010)] get; }

        /// <summary>
        /// loop is VARIANT-typed like border, so the same rule applies: check the boxed type before
        /// casting.
        /// </summary>
        [DispId(1011)]
        object loop { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1011)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1011)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] [param: MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(-2147418039)]
        string align { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-2147418039)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-2147418039)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] [param: MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// onload, onerror and onabort are VARIANT-typed, so a handler is assigned as any object
        /// the marshaler can wrap in a VARIANT. Reading one returns whatever the native object
        /// holds, and an empty VARIANT arrives as null.
        /// </summary>
        [DispId(-2147412080)]
        object onload { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-2147412080)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-2147412080)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] [param: MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(-2147412083)]
        object onerror { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-2147412083)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-2147412083)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] [param: MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(-2147412084)]
        object onabort { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-2147412084)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-2147412084)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] [param: MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(-2147418112)]
        string name { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-2147418112)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-2147418112)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] [param: MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(-2147418107)]
        int width { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-2147418107)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-2147418107)] [param: In] set; }

        [DispId(-2147418106)]
        int height { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-2147418106)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-2147418106)] [param: In] set; }

        /// <summary>
        /// start is the last declared member, so it holds the final vtable slot of IHTMLImgElement.
        /// New members must be appended after it to keep every earlier slot where it is.
        /// </summary>
        [DispId(1013)]
        string start { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1013)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1013)] [TypeLibFunc(TypeLibFuncFlags.FDisplayBind | TypeLibFuncFlags.FBindable)] [param: In] [param: MarshalAs(UnmanagedType.BStr)] set; }
    }
}
