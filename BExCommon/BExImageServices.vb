Imports System.Drawing
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic

''' <summary>
''' All members are Shared and the class keeps no per-instance state, so every caller and every
''' derived class sees the same cache; derived classes reach the Protected loaders and name tables
''' directly, and Friend members expose SAPLoadIcon(String) and the index-returning loader to the
''' rest of the assembly.
''' </summary>
Public Class BExImageServices

#Region "Declarations"

    Public Const BWGIFURNPREFIX As String = "bwgif://"

    Protected Shared ofrm As Object

    ''' <summary>
    ''' Bitmap list shared by callers through both the ImageList and SAPImageList properties; each
    ''' load path in this class appends one bitmap for each new key, and the position recorded for
    ''' that key is computed right after the append.
    ''' </summary>
    Private Shared gImageList As New ImageList
    ''' <summary>
    ''' Icon counterpart of gImageList; every path that appends a bitmap there appends one icon here
    ''' in the same step, keeping position n in both lists tied to the same key. The file loaders
    ''' and AddImage reuse the icon at position 1 when they have no icon of their own, which needs
    ''' at least two icons already loaded.
    ''' </summary>
    Private Shared gIconList As New ImageList

    ''' <summary>
    ''' Set together with gLocalILContainer by CreateLocalImageList; GetLocalBitmap creates the
    ''' container on its own when needed but reads the list through the container rather than
    ''' through this field.
    ''' </summary>
    Private Shared gLocalImageList As ImageList
    Private Shared gLocalILContainer As CommonServices_LocalImages
    Private Shared gIcon As Icon
    Private Shared gBitmap As Drawing.Bitmap

    ''' <summary>
    ''' Key to Bitmap. SAPImage and SAPImageListIndexByKey treat a key as loaded only when it has an
    ''' entry here, and the file loaders and AddImage derive the recorded list position from this
    ''' table's Count.
    ''' </summary>
    Private Shared gBitmapCollection As New Hashtable
    ''' <summary>
    ''' Key to Icon, filled in the same step as gBitmapCollection; SAPIcon and the file loaders
    ''' return objects straight from here on a cache hit, so all callers share one Icon instance per
    ''' key.
    ''' </summary>
    Private Shared gIconCollection As New Hashtable
    ''' <summary>
    ''' Position to key, with the position stored as a boxed Integer key; SAPIconByImageListIndex
    ''' uses it to go from a list position back to the stored Icon.
    ''' </summary>
    Public Shared gImageListKeyCollection As New Hashtable
    ''' <summary>
    ''' Key to list position, with the position stored as a String such as "4"; readers convert it
    ''' back with CInt or CType, and a missing key reads as Nothing, which those conversions turn
    ''' into 0.
    ''' </summary>
    Public Shared gImageListKeyToIndexCollection As New Hashtable
    ''' <summary>
    ''' Number to name, keyed by the number's text because lookups pass iSAPIndex.ToString, e.g. 3
    ''' is found under "3"; a missing number reads as Nothing, which the callers treat like an empty
    ''' name.
    ''' </summary>
    Protected Shared gIconSAPKeys As Hashtable
    ''' <summary>
    ''' Name to number stored as a boxed Integer, the reverse of gIconSAPKeys; both are rebuilt
    ''' together by CreateIconIndex, and with the default Hashtable comparer lookups are
    ''' case-sensitive, so "icon_checked" is not found.
    ''' </summary>
    Protected Shared gIconSAPIndex As Hashtable

    ''' <summary>
    ''' COM image list created on first use through sGUIImageList and reused afterwards; it stays
    ''' Nothing until a creation attempt succeeds.
    ''' </summary>
    Private Shared sxGUIImageList As Object

    ''' <summary>
    ''' Counter lowered by one on every file load that misses the cache, starting from -1 so the
    ''' first such load sees -2; FileLoadIconUnSafe and FileLoadIconSafe share it and lower it even
    ''' when the file then fails to load.
    ''' </summary>
    Protected Shared mFileImageIndex As Integer = -1

    ''' <summary>
    ''' Ordered palette of 11 colours, positions 0 to 10, running from turquoise through blue to
    ''' violet; position 11 or more raises IndexOutOfRangeException, so a caller cycling through it
    ''' wraps with Mod 11, e.g. series 13 gets position 2.
    ''' </summary>
    Public Shared ColorsTurquoiseToViolet() As Color = {Color.DarkTurquoise, Color.Turquoise, Color.PaleTurquoise, Color.Aqua, Color.SkyBlue, Color.CornflowerBlue, Color.MediumSlateBlue, Color.BlueViolet, Color.DarkOrchid, Color.Violet, Color.Thistle}
    ''' <summary>
    ''' Ordered palette of 10 colours, positions 0 to 9, running from yellow through orange to
    ''' crimson; wrapping uses Mod 10, e.g. series 12 gets position 2, Khaki.
    ''' </summary>
    Public Shared ColorsYellowToRed() As Color = {Color.Yellow, Color.Gold, Color.Khaki, Color.LightGoldenrodYellow, Color.Bisque, Color.SandyBrown, Color.Orange, Color.Coral, Color.Tomato, Color.Crimson}
    ''' <summary>
    ''' Palette of 12 mostly light colours, positions 0 to 11; Yellow sits at position 0 and Tomato
    ''' at 7, and wrapping with Mod 12 sends series 12 back to Yellow.
    ''' </summary>
    Public Shared ColorsDistinctLight() As Color = {Color.Yellow, Color.GreenYellow, Color.LightBlue, Color.LightSalmon, Color.LemonChiffon, Color.PaleGreen, Color.Lavender, Color.Tomato, Color.NavajoWhite, Color.YellowGreen, Color.SkyBlue, Color.LightPink}
    ''' <summary>
    ''' GDI32 handle-release routine; Bitmap2Icon calls it on the icon handle right after wrapping
    ''' that handle in an Icon.
    ''' </summary>
    Private Declare Function DeleteObject Lib "GDI32" (ByVal hObject As IntPtr) As Integer

#End Region

#Region " Win32 declarations "
    ''' <summary>
    ''' Mirrors the Win32 ICONINFO layout field by field in sequential order, with the two bitmap
    ''' handles held as Int32 values rather than IntPtr.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
      Structure ICONINFO
        ''' <summary>
        ''' In a sequentially laid out structure a Boolean marshals by default as a 4-byte Win32
        ''' BOOL, matching the width of the native flag.
        ''' </summary>
        Public fIcon As Boolean
        Public xHotspot As Int32
        Public yHotspot As Int32
        Public hbmMask As Int32
        Public hbmColor As Int32
    End Structure

    ''' <summary>
    ''' These values match IPictureDisp.Type. SAPLoadIcon compares against PICTYPE_ICON and PICTYPE_BITMAP.
    ''' </summary>
    Enum PICTYPE
        PICTYPE_UNINITIALIZED = -1
        PICTYPE_NONE = 0
        PICTYPE_BITMAP = 1
        PICTYPE_METAFILE = 2
        PICTYPE_ICON = 3
        PICTYPE_ENHMETAFILE = 4
    End Enum

#End Region

#Region "Properties"

    ''' <summary>
    ''' Returns the same ImageList instance as SAPImageList, so positions from SAPImageListIndex,
    ''' AddImage or the loaders can be used with either property.
    ''' </summary>
    Public Shared ReadOnly Property ImageList() As ImageList
        Get

            Return gImageList
        End Get
    End Property

    ''' <summary>
    ''' Shares gImageList with the ImageList property; a control bound to either one sees images
    ''' appended later, because no copy is made.
    ''' </summary>
    Public Shared ReadOnly Property SAPImageList() As ImageList
        Get

            Return gImageList
        End Get
    End Property

    ''' <summary>
    ''' Gives derived classes the icon list whose positions run parallel to the bitmap list returned
    ''' by ImageList.
    ''' </summary>
    Protected Shared ReadOnly Property SAPIconList() As ImageList
        Get

            Return gIconList
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Runs once before the first use of any shared member, so the name tables exist before any
    ''' lookup; the COM image list is not created here but on the first picture load.
    ''' </summary>
    Shared Sub New()
        ' Magenta (255,0,255) is the background SAPLoadIcon asks the COM list to paint and then
        ' clears with MakeTransparent, so the same colour is marked transparent on the shared
        ' list.
        gImageList.TransparentColor = System.Drawing.Color.FromArgb(255, 0, 255)
        CreateIconIndex()
    End Sub

#End Region

#Region "SAP Icon and image lists"

    ''' <summary>
    ''' Returns the live number-to-name Hashtable, not a copy; the Nothing check rebuilds both name
    ''' tables through CreateIconIndex if the field was never set.
    ''' </summary>
    Public Shared ReadOnly Property SAPIconKeys() As IDictionary
        Get
            If gIconSAPKeys Is Nothing Then
                CreateIconIndex()
            End If
            Return gIconSAPKeys
        End Get
    End Property

    ''' <summary>
    ''' SAPLoadIcon(String) reads this property rather than the field, so a name lookup rebuilds
    ''' both tables first if they are missing.
    ''' </summary>
    Public Shared ReadOnly Property SAPIconIndex() As IDictionary
        Get
            If gIconSAPIndex Is Nothing Then
                CreateIconIndex()
            End If

            Return gIconSAPIndex
        End Get
    End Property

    Private Shared ReadOnly Property sGUIImageList() As Object
        Get
            ' Creates the COM object by its ProgID on first access. On failure the error is
            ' traced, a message box is shown and the field stays Nothing, so the next access tries
            ' again and shows the box again; SAPLoadIcon then receives Nothing, its late-bound
            ' call throws inside its Try and it returns Nothing.
            If sxGUIImageList Is Nothing Then
                Try
                    sxGUIImageList = CreateObject("SAPGUIResources.SAPGUIImages.1")
                Catch ex As Exception
                    BExTrace.WriteExceptionADMIN("SAPGUIResources.SAPGUIImages.1  not found/registered", ex)
                    System.Diagnostics.Trace.Assert(True, "Failed to create sapgui image list")
                    MsgBox("SAPGUIResources.SAPGUIImages.1 not found/registered?")
                End Try
            End If
            Return sxGUIImageList
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Cache-first lookup by key, which may be an icon name, a K-prefixed number or a BWURN. A hit
    ''' needs the key in the key-to-position table and a non-Nothing Icon in gIconCollection;
    ''' anything else, including an exception during the lookup, falls through to
    ''' SAPLoadIcon(String), which loads, stores and returns the icon, or returns Nothing.
    ''' </summary>
    Public Shared Function SAPIcon(ByVal iKey As String, Optional ByVal iBackColor As Integer = -1) As Icon

        Try
            ' Hashtable.ContainsKey throws ArgumentNullException for a Nothing key; the bare Catch
            ' below swallows that, so such a call continues to the load step.
            If gImageListKeyToIndexCollection.ContainsKey(iKey) Then
                Dim tobjItem As Object = gIconCollection.Item(iKey)
                If tobjItem Is Nothing Then
                    'wrongly saved empty key

                Else
                    Return CType(tobjItem, Icon)
                End If
            End If
        Catch
            'eat any error an try to read fresh SAP icon
        End Try

        If gIcon Is Nothing = True Or gBitmap Is Nothing = True Then
            gIcon = Nothing
            gBitmap = Nothing
        End If
        ' Inside the function, SAPIcon names its own return variable rather than calling itself;
        ' it is still Nothing here because the only earlier assignment is a Return, so a miss
        ' always reaches SAPLoadIcon.
        If SAPIcon Is Nothing Then
            SAPIcon = SAPLoadIcon(iKey, iBackColor)
        End If

    End Function

    ''' <summary>
    ''' Turns a COM position into an icon. A position with a name in the table is handed to
    ''' SAPIcon(String) under that name, e.g. 3 becomes "ICON_FAILURE", so number and name share one
    ''' cached picture; a position without a name is loaded directly under FakeIconKey's key, e.g.
    ''' 1000 under "K1000".
    ''' </summary>
    Public Shared Function SAPIcon(ByVal iSAPIndex As Integer, Optional ByVal iBackColor As Integer = -1) As Icon

        Dim tobjKey As Object
        Dim tstrKey As String
        Try
            tobjKey = gIconSAPKeys(iSAPIndex.ToString)
            ' And evaluates both sides; a missing number gives Nothing, which compares equal to ""
            ' under VB string comparison, so the test fails without throwing and control continues
            ' to the fake-key load.
            If Not tobjKey Is Nothing And Not CStr(tobjKey) = "" Then
                Return SAPIcon(CStr(tobjKey), iBackColor)
            End If

        Catch ex As Exception
            'no entry with SAP index 
        End Try

        tstrKey = FakeIconKey(iSAPIndex)
        ' The back colour is passed on but the index overload replaces it with magenta. A key
        ' already cached makes SAPLoadIcon fetch the picture again, take its duplicate-key branch
        ' and return the stored icon; a position the COM list cannot supply returns Nothing and
        ' caches nothing.
        Dim tret As Icon = SAPLoadIcon(iSAPIndex, tstrKey, iBackColor, 0)
        If tret IsNot Nothing Then
            Return tret
        End If
        'no, unknown index
        Return Nothing

    End Function

    ''' <summary>
    ''' Loads through SAPIcon and then reads the bitmap stored under the same key; both objects are
    ''' registered in the same step, so a non-Nothing icon normally means the bitmap is present too,
    ''' and Nothing is returned otherwise.
    ''' </summary>
    Public Shared Function SAPImage(ByVal iKey As String, Optional ByVal iBackColor As Integer = -1) As Image
        'load
        If SAPIcon(iKey, iBackColor) Is Nothing Then
            Return Nothing
        End If
        'get loaded image
        Dim tobjBMP As Object
        tobjBMP = gBitmapCollection.Item(iKey)
        If tobjBMP Is Nothing Then
            Return Nothing
        Else
            Return CType(tobjBMP, Image)
        End If

    End Function

    ''' <summary>
    ''' Same routing as SAPIcon(Integer): named positions go through SAPImage(String), and unnamed
    ''' ones are loaded under the K-prefixed key, after which the bitmap is read from
    ''' gBitmapCollection by that key.
    ''' </summary>
    Public Shared Function SAPImage(ByVal iSAPIndex As Integer, Optional ByVal iBackColor As Integer = -1) As Image
        Dim tobjKey As Object
        Dim tstrKey As String
        Try
            tobjKey = gIconSAPKeys(iSAPIndex.ToString)
            If Not tobjKey Is Nothing And Not CStr(tobjKey) = "" Then
                Return SAPImage(CStr(tobjKey), iBackColor)
            End If
        Catch
            'no entry with SAP index 
        End Try

        tstrKey = FakeIconKey(iSAPIndex)
        Dim tret As Icon = SAPLoadIcon(iSAPIndex, tstrKey, iBackColor, 0)
        If tret IsNot Nothing Then
            ' SAPLoadIcon stored the bitmap under tstrKey before returning its icon, or found the
            ' key already present in its duplicate branch, so this lookup meets an entry in both
            ' cases.
            Return CType(gBitmapCollection(tstrKey), Image)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Position in ImageList for a key, loading the key first if needed; throws
    ''' ArgumentOutOfRangeException when the key still has no bitmap after the load attempt.
    ''' </summary>
    Public Shared Function SAPImageListIndex(ByVal iKey As String) As Integer
        Return SAPImageListIndexbyKeyLoad(iKey)
    End Function

    ''' <summary>
    ''' Position in ImageList for a COM picture number. SAPImage is called first only for its
    ''' loading side effect, without the back colour; the position is then read under the name, or,
    ''' for an unnamed number, under the K-prefixed key.
    ''' </summary>
    Public Shared Function SAPImageListIndex(ByVal iSAPIndex As Integer, Optional ByVal iBackColor As Integer = -1) As Integer
        SAPImage(iSAPIndex)
        Try
            Dim tobjKey As String = CStr(gIconSAPKeys(iSAPIndex.ToString))
            If Not tobjKey Is Nothing And Not tobjKey = "" Then
                ' The stored String, e.g. "7", converts to 7; if the named load failed the key is
                ' absent, Item gives Nothing and the conversion yields 0, the first list position.
                Return CType(gImageListKeyToIndexCollection.Item(tobjKey), Integer)
            End If
        Catch ex As Exception
            'no entry with SAP index 
        End Try

        Dim tstrKey As String = FakeIconKey(iSAPIndex)
        Dim tret As Icon = SAPLoadIcon(iSAPIndex, tstrKey, iBackColor, 0)
        If tret IsNot Nothing Then
            Return CType(gImageListKeyToIndexCollection.Item(tstrKey), Integer)
        Else
            ' 0 is returned when the COM list cannot supply the picture, the same value as the
            ' first real list position.
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Probe then load: the first lookup only tells whether the key is present, throwing when it is
    ''' not; a throw triggers SAPLoadIcon(String), and the position returned always comes from the
    ''' second lookup, which throws ArgumentOutOfRangeException again if loading produced no bitmap.
    ''' </summary>
    Protected Shared Function SAPImageListIndexbyKeyLoad(ByVal iKey As String) As Integer
        Dim tobjReturn As Object = Nothing

        Try
            tobjReturn = SAPImageListIndexByKey(iKey)
        Catch
            SAPLoadIcon(iKey)
        End Try
        Return SAPImageListIndexByKey(iKey)

    End Function

    ''' <summary>
    ''' Loads the picture for a number, then asks IntImageKeyBySAPIndex for the key it was stored
    ''' under; both follow the same name-or-fake-key rule, so the key lookup meets the stored entry,
    ''' e.g. 3 gives "ICON_FAILURE" and 1000 gives "K1000".
    ''' </summary>
    Private Shared Function IntImageListIndexBySAPIndex(ByVal iSAPIndex As Integer, Optional ByVal iBackColor As Integer = -1) As Integer
        'ensure that image is loaded 
        'SAPImageByKey will however handle unknown SAP indexes and therefore will create a fake key
        SAPImageBySAPIndex(iSAPIndex, iBackColor)
        Return SAPImageListIndexByKey(IntImageKeyBySAPIndex(iSAPIndex))
    End Function

    ''' <summary>
    ''' Key rule shared with the number-based loaders: the table name when one exists and is not
    ''' empty, otherwise FakeIconKey; any exception from the lookup is swallowed and also yields the
    ''' fake key.
    ''' </summary>
    Private Shared Function IntImageKeyBySAPIndex(ByVal iSAPIndex As Integer) As String

        Try
            Dim tstrKey As String = CStr(gIconSAPKeys(iSAPIndex.ToString))
            If Not tstrKey Is Nothing And Not tstrKey = "" Then
                Return tstrKey
            End If
        Catch
        End Try
        Return FakeIconKey(iSAPIndex)

    End Function

    ''' <summary>
    ''' Same steps as SAPImage(Integer): returns the bitmap for a COM number by name or by
    ''' K-prefixed key, or Nothing when the COM list has no picture for it.
    ''' </summary>
    Public Shared Function SAPImageBySAPIndex(ByVal iSAPIndex As Integer, Optional ByVal iBackColor As Integer = -1) As Image
        Dim tobjKey As Object
        Dim tstrKey As String
        Try
            tobjKey = gIconSAPKeys(iSAPIndex.ToString)

            If Not tobjKey Is Nothing And Not CStr(tobjKey) = "" Then
                Return SAPImage(CStr(tobjKey), iBackColor)
            End If
        Catch
            'no entry with SAP index 
        End Try

        tstrKey = FakeIconKey(iSAPIndex)
        Dim tret As Icon = SAPLoadIcon(iSAPIndex, tstrKey, iBackColor, 0)
        If tret IsNot Nothing Then
            Return CType(gBitmapCollection(tstrKey), Image)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Same steps as SAPIcon(Integer): named numbers are resolved through SAPIcon(String) and its
    ''' cache, unnamed ones are loaded under the K-prefixed key, and Nothing comes back when the COM
    ''' list has no picture.
    ''' </summary>
    Public Shared Function SAPIconBySAPIndex(ByVal iSAPIndex As Integer, Optional ByVal iBackColor As Integer = -1) As Icon
        Dim tobjKey As Object
        Dim tstrKey As String
        Try
            tobjKey = gIconSAPKeys(iSAPIndex.ToString)
            If Not tobjKey Is Nothing And Not CStr(tobjKey) = "" Then
                Return SAPIcon(CStr(tobjKey), iBackColor)
            End If
        Catch ex As Exception
            'no entry with SAP index 
        End Try

        tstrKey = FakeIconKey(iSAPIndex)
        Dim tret As Icon = SAPLoadIcon(iSAPIndex, tstrKey, iBackColor, 0)
        If tret IsNot Nothing Then
            Return tret
        Else
            Return Nothing
        End If

    End Function

    Public Shared Function SAPImageByImageListIndex(ByVal iImageListIndex As Integer, Optional ByVal iBackColor As Integer = -1) As Image
        ' Valid positions run from 0 to Count - 1 of the bitmap list, e.g. with 5 images 4 is
        ' accepted while 5 or -1 throw ArgumentOutOfRangeException; the image is read from the
        ' list itself, not from gBitmapCollection.
        If iImageListIndex < 0 Or iImageListIndex > gImageList.Images.Count - 1 Then Throw New ArgumentOutOfRangeException("BExImageServices.SAPImageByImageListIndex : Index not valid ")
        Return gImageList.Images.Item(iImageListIndex)
    End Function

    Public Shared Function SAPIconByImageListIndex(ByVal iImageListIndex As Integer, Optional ByVal iBackColor As Integer = -1) As Icon
        If iImageListIndex < 0 Or iImageListIndex > gIconList.Images.Count - 1 Then Throw New ArgumentOutOfRangeException("BExImageServices.SAPImageByImageListIndex : Index not valid ")
        ' The range is checked against the icon list, then the position is turned into its key
        ' through gImageListKeyCollection and the Icon is taken from gIconCollection, so the
        ' caller gets the stored Icon object; a position with no recorded key gives a Nothing key,
        ' for which Hashtable.Item throws ArgumentNullException.
        Return CType(gIconCollection.Item(gImageListKeyCollection.Item(iImageListIndex)), Icon)
    End Function

    ''' <summary>
    ''' Strict lookup with no loading: a key counts as present only when it has a bitmap, and the
    ''' position comes from the key-to-position table as a converted String. Any failure inside,
    ''' such as a Nothing key making Hashtable.Item throw, is swallowed and turned into
    ''' ArgumentOutOfRangeException carrying the key, which SAPImageListIndexbyKeyLoad relies on to
    ''' decide that a load is needed.
    ''' </summary>
    Public Shared Function SAPImageListIndexByKey(ByVal iKey As String) As Integer
        Try
            Dim tret As Image = CType(gBitmapCollection.Item(iKey), Image)
            If Not tret Is Nothing Then
                Return CType(gImageListKeyToIndexCollection.Item(iKey), Integer)
            End If
        Catch
            'No reason to check: major mistake
        End Try
        Throw (New ArgumentOutOfRangeException("BExImageServices.SAPImageListIndexByKey: Key" & iKey))

    End Function

#Region "Load SAP icons"

    ''' <summary>
    ''' Routes a key to a loader: BWURN keys go to FileLoadIconSafe, names in the table load their
    ''' COM position, and other keys take the K-number rule or the fallback below. Whatever picture
    ''' is loaded is cached under the key as given, so a fallback picture becomes the cached answer
    ''' for that key.
    ''' </summary>
    Protected Friend Shared Function SAPLoadIcon(ByVal iKey As String, Optional ByVal iBackColor As Integer = -1) As Icon
        ' -1 means no colour was given; it is replaced by the configured background from
        ' BExGlobal, which is what FileLoadIconSafe receives.
        If iBackColor = -1 Then
            iBackColor = BExGlobal.SAPColor(BExGlobal.RBtColor.srvBackColor)

        End If

        ' BWURN keys are served from image files and cached under the BWURN string; they return
        ' before the name table is consulted.
        If BExFileServices.IsBWURN(iKey) Then
            Return FileLoadIconSafe(iKey, iBackColor)
        End If
        Dim tintIndex As Integer
        Try
            ' A name missing from the table is sent to the K-number and fallback handling below,
            ' rather than being read as position 0 (named ICON_DUMMY in CreateIconIndex).
            If Not SAPIconIndex.Contains(iKey) Then Throw New ArgumentException(iKey)
            ' The boxed number stored by IconIndexAdd is converted back to Integer. The load that
            ' follows passes the resolved back colour, but the index overload replaces it with
            ' magenta, so named and fallback loads request the same background.
            tintIndex = CInt(SAPIconIndex.Item(iKey))
        Catch ex As ArgumentException
            ' K followed by exactly three digits names a COM position directly, e.g. "K042" loads
            ' position 42 under the key "K042". Keys such as "K42" or "K1000" do not match "###"
            ' and, like any other unknown name, load position 112 (ICON_SYSTEM_USERMENU in the
            ' table) under their own key. An empty key makes Substring throw inside this handler,
            ' and that exception leaves the method.
            If iKey.Substring(0, 1) = "K" And iKey.Substring(1) Like "###" Then
                Return SAPLoadIcon(CInt(iKey.Substring(1)), iKey, -1, 0)
            Else
                Return SAPLoadIcon(112, iKey, -1, 0)
            End If

        Catch ex As ArgumentOutOfRangeException
            If iKey.Substring(0, 1) = "K" And iKey.Substring(1) Like "#+" Then
                Return SAPLoadIcon(CInt(iKey.Substring(1)), iKey, -1, 0)
            Else
                Return SAPLoadIcon(112, iKey, -1, 0)
            End If
        Catch ex As ArgumentNullException
            If iKey.Substring(0, 1) = "K" And iKey.Substring(1) Like "#+" Then
                Return SAPLoadIcon(CInt(iKey.Substring(1)), iKey, -1, 0)
            Else
                Return SAPLoadIcon(112, iKey, -1, 0)
            End If
        End Try

        'index found, load now:
        Return SAPLoadIcon(tintIndex, iKey, iBackColor, 0)

    End Function

    ''' <summary>
    ''' Fetches one picture from the COM list, converts it to a Bitmap and Icon pair and registers
    ''' both under iKey in all four tables and both lists. eInternalIndex receives the list position
    ''' of the new entry, or of the existing one when iKey is already registered; it is left
    ''' untouched when the picture cannot be fetched.
    ''' </summary>
    Protected Shared Function SAPLoadIcon(ByVal iIndex As Integer, ByVal iKey As String, Optional ByVal iBackColor As Integer = -1, Optional ByRef eInternalIndex As Integer = 0) As Icon

        ' Whatever the caller passes, the request uses magenta (255,0,255) in OLE BGR order,
        ' 0xFF00FF, so the background can be cleared again with MakeTransparent and matches
        ' gImageList.TransparentColor.
        iBackColor = ColorTranslator.ToOle(Color.FromArgb(255, 0, 255))

        Dim tpicIcon As stdole.IPictureDisp
        Try
            ' Late-bound call: a missing COM object, a position the list does not hold or a failed
            ' GetPicture all end in the Catch and return Nothing with nothing cached, so a later
            ' call tries again.
            tpicIcon = sGUIImageList.Item(iIndex).GetPicture(iBackColor)
        Catch ex As Exception
            Return Nothing
        End Try

        Dim tptrIcon As IntPtr

        Dim tobjBitmap As Bitmap
        Dim tobjIcon As Icon
        ' The branches below take PICTYPE_ICON and PICTYPE_BITMAP. No other
        ' picture type is converted here. A library call that returns no picture gets a blank placeholder.
        If tpicIcon Is Nothing Then
            ' A blank 16 by 16 bitmap stands in, and its icon comes from GetHicon, so the key
            ' still gets a full entry in every table.
            tobjBitmap = New Bitmap(16, 16)
            tobjIcon = Icon.FromHandle(tobjBitmap.GetHicon())
        ElseIf tpicIcon.Type = PICTYPE.PICTYPE_ICON Then
            ' Handle holds the HICON; Icon.FromHandle wraps it, and ToBitmap renders a separate
            ' Bitmap for the bitmap list.
            tptrIcon = New IntPtr(tpicIcon.Handle)
            tobjIcon = Icon.FromHandle(tptrIcon)
            tobjBitmap = tobjIcon.ToBitmap()
        ElseIf tpicIcon.Type = PICTYPE.PICTYPE_BITMAP Then
            tptrIcon = New IntPtr(tpicIcon.Handle)
            ' FromHbitmap copies the GDI bitmap into a new Bitmap; the magenta background painted
            ' by GetPicture is then made transparent before Bitmap2Icon derives the icon, so the
            ' icon carries the same transparency.
            tobjBitmap = Image.FromHbitmap(tptrIcon)
            tobjBitmap.MakeTransparent(System.Drawing.Color.FromArgb(255, 0, 255))
            tobjIcon = Bitmap2Icon(tobjBitmap)
        End If
        Try
            ' gBitmapCollection is written first: Hashtable.Add throws ArgumentException for a key
            ' already present, so a duplicate stops here before the lists or other tables change,
            ' and the Catch returns the stored entry.
            gBitmapCollection.Add(iKey, tobjBitmap)
            gIconCollection.Add(iKey, tobjIcon)
            gImageList.Images.Add(tobjBitmap)
            gIconList.Images.Add(tobjIcon)
            ' Position is taken from the bitmap list count right after the append, e.g. a list
            ' that held 4 images gives position 4, stored as "4" in the key-to-position table and
            ' as key 4 in the position-to-key table.
            gImageListKeyToIndexCollection.Add(iKey, (gImageList.Images.Count - 1).ToString)
            gImageListKeyCollection.Add(gImageList.Images.Count - 1, iKey)
            ' ByRef result read by SAPLoadIconIfNeededReturningIndex; the other callers in this
            ' class pass a literal 0.
            eInternalIndex = gImageList.Images.Count - 1
            Return tobjIcon

        Catch ex As Exception
            ' Every exception reaching here is logged as a duplicate key; the position and icon
            ' are then read back for iKey, with a missing position converting to 0.
            BExTrace.WriteException(" Duplicate Key! ", ex)
            eInternalIndex = CInt(gImageListKeyToIndexCollection.Item(iKey))
            Return CType(gIconCollection.Item(iKey), Icon)
        End Try


    End Function

    ''' <summary>
    ''' Returns the list position for iKey, loading COM position iSAPIndex under that key only when
    ''' the key has no recorded position. The position of a new or already registered entry comes
    ''' back through SAPLoadIcon's ByRef argument.
    ''' </summary>
    Friend Shared Function SAPLoadIconIfNeededReturningIndex(ByVal iSAPIndex As Integer, ByVal iKey As String) As Integer
        Dim tintIndex As Integer
        Try
            Dim tobjKey As Object
            tobjKey = gImageListKeyToIndexCollection.Item(iKey)
            If tobjKey <> Nothing Then
                Return CInt(tobjKey)
            End If
        Catch ex As Exception
            'eat the exception, proceed to laod
        End Try
        ' tintIndex starts at 0 and is set by SAPLoadIcon only once a picture was fetched, both
        ' for a new entry and in its duplicate branch, so an unavailable picture yields 0.
        SAPLoadIcon(iSAPIndex, iKey, -1, tintIndex)
        Return tintIndex
    End Function

    'load a specific icon into image list
    'may throw an exception if icon cannot be found
    Protected Shared Function FileLoadIconUnSafe(ByVal iBWURN As String, Optional ByVal iBackColor As Integer = -1) As Icon

        ' Loads an image file named by a BWURN with no substitute picture: a key already in
        ' gIconCollection returns the stored icon, a file that cannot be read returns Nothing and
        ' caches nothing, and a successful load registers a Bitmap and Icon pair under the BWURN
        ' itself.
        If iBackColor = -1 Then
            iBackColor = BExGlobal.SAPColor(BExGlobal.RBtColor.srvBackColor)
        End If

        'check if already loaded (recently)
        Dim tstrKey As Object = iBWURN
        Dim ticoExisting As Icon
        Try
            ' Hashtable.Item returns Nothing for an absent key, so the Try only matters for a
            ' Nothing key, which makes Item throw ArgumentNullException; either way ticoExisting
            ' stays Nothing and the load proceeds.
            ticoExisting = CType(gIconCollection.Item(tstrKey), Icon)
        Catch ex As Exception
            'ignore
        End Try

        If Not ticoExisting Is Nothing Then
            Return ticoExisting
        End If

        'does not exist: now gather everything
        Dim tstrIconPath As String = BExFileServices.ResolveBWURN(iBWURN)
        BExTrace.WriteLine("$ Accessing Icon from " & iBWURN & "->" & tstrIconPath)
        mFileImageIndex -= 1
        Dim tintIndex As Integer = mFileImageIndex

        Dim tbmp As Bitmap
        'try to load as icon and create bitmap from icon
        If tstrIconPath.EndsWith(".ico") Then
            Dim tico As Icon
            'icon
            Try
                ' Paths ending in ".ico" are read as an Icon and rendered to a Bitmap with
                ' ToBitmap; the check is case-sensitive, so ".ICO" takes the bitmap branch, and an
                ' unreadable file returns Nothing before any table changes.
                tico = New Icon(tstrIconPath)
                tbmp = tico.ToBitmap
            Catch ex As Exception
                Return Nothing
            End Try
            ticoExisting = tico

        Else
            Dim tico As Icon
            'try to load as bitmap and create icon from bitmap
            Try
                ' Any other path is opened as a Bitmap by GDI+, and Bitmap2Icon derives the icon
                ' from it; a failure returns Nothing before any table changes.
                tbmp = New Bitmap(tstrIconPath)
            Catch ex As Exception
                Return Nothing
            End Try

            tico = Bitmap2Icon(tbmp)
            ticoExisting = tico

        End If

        Try
            ' Added under the BWURN as given, so the next call with the same string is a cache
            ' hit; a failed add is only logged, and the lists below are still appended.
            gBitmapCollection.Add(tstrKey, tbmp)
            gIconCollection.Add(tstrKey, ticoExisting)
        Catch ex As Exception
            '04.2005 with current implementation as of version 3.51, there should never be a situation 
            'where an attempt exists to add an already existing key to a hashtable
            BExTrace.WriteException(" UNNECESSARY ", ex)
        End Try

        ' The lists are appended outside the Try, so each grows by one even when the table adds
        ' above failed.
        gImageList.Images.Add(tbmp)
        If Not ticoExisting Is Nothing Then
            gIconList.Images.Add(ticoExisting)
        Else
            ' Position 1 of the icon list is reused as filler so both lists still gain one entry
            ' each; this needs at least two icons already in the list.
            gIconList.Images.Add(gIconList.Images(1))
        End If

        ' Position is derived from the bitmap table's count after the add, e.g. 4 keys before the
        ' add give position 4, and it is written to both directions of the key-position mapping.
        gImageListKeyToIndexCollection.Add(tstrKey, (gBitmapCollection.Count - 1).ToString)
        gImageListKeyCollection.Add(gBitmapCollection.Count - 1, tstrKey)

        Return ticoExisting

    End Function


    'safe version of loading file based icon (bitmap)
    'in case of file not found/invalid path an SAP icon is used instead
    Protected Shared Function FileLoadIconSafe(ByVal iBWURN As String, Optional ByVal iBackColor As Integer = -1) As Icon

        ' Same cache check and file reading as FileLoadIconUnSafe, except that a file that cannot
        ' be read is replaced by COM position 3 (ICON_FAILURE in the table), and that replacement
        ' is cached under the BWURN, so later calls with the same BWURN return it without touching
        ' the file again. Nothing is returned only when position 3 itself cannot be loaded.
        If iBackColor = -1 Then
            iBackColor = BExGlobal.SAPColor(BExGlobal.RBtColor.srvBackColor)
        End If

        'check if already loaded (recently)
        Dim tstrKey As Object = iBWURN
        Dim ticoExisting As Icon
        'cannot use .contains when using keys that strings
        If gIconCollection.ContainsKey(tstrKey) Then
            ' ContainsKey is checked first, so an absent key never reaches Item; a present key
            ' whose value is Nothing still counts as a miss and is loaded again.
            ticoExisting = CType(gIconCollection.Item(tstrKey), Icon)

        Else
            ticoExisting = Nothing
        End If

        If Not ticoExisting Is Nothing Then
            Return ticoExisting
        End If

        'does not exist: now gather everything
        Dim tstrIconPath As String = BExFileServices.ResolveBWURN(iBWURN)
        BExTrace.WriteLine("$ Accessing Icon from " & iBWURN & "->" & tstrIconPath)

        mFileImageIndex -= 1
        Dim tintIndex As Integer = mFileImageIndex

        Dim tbmp As Bitmap
        'try to load as icon and create bitmap from icon
        If tstrIconPath.EndsWith(".ico") Then

            Dim tico As Icon
            'icon
            Try
                tico = New Icon(tstrIconPath)
                tbmp = tico.ToBitmap
            Catch ex As Exception
                'special case
                'occurs very frequently
                tico = SAPIcon(3)
                ' SAPIcon(3) and SAPImage(3) resolve through the name table as ICON_FAILURE, so
                ' the substitute pair is also cached under that name; both objects are then stored
                ' for this BWURN as well, so the same Bitmap and Icon instances appear under two
                ' keys.
                tbmp = CType(SAPImage(3), Bitmap)
                ' If the COM list is unavailable the substitute bitmap is Nothing and the method
                ' returns before adding anything, leaving no entry for the BWURN, so a later call
                ' tries the file again.
                If tbmp Is Nothing Then Return Nothing
            End Try
            ticoExisting = tico

        Else
            Dim tico As Icon
            'try to load as bitmap and create icon from bitmap
            Try
                tbmp = New Bitmap(tstrIconPath)
            Catch ex As Exception
                'special case
                'occurs very frequently
                tbmp = CType(SAPImage(3), Bitmap)
                ' Only the bitmap is taken from the substitute here; the icon is derived from it
                ' below by Bitmap2Icon, so unlike in the .ico branch the icon is a new object
                ' rather than the one cached under ICON_FAILURE.
                If tbmp Is Nothing Then Return Nothing
            End Try
            tico = Bitmap2Icon(tbmp)
            ticoExisting = tico

        End If

        Try

            gBitmapCollection.Add(tstrKey, tbmp)
            gIconCollection.Add(tstrKey, ticoExisting)
        Catch ex As Exception
            '04.2005 with current implementation as of version 3.51, there should never be a situation 
            'where an attempt exists to add an already existing key to a hashtable
            BExTrace.WriteException(" UNNECESSARY ", ex)
        End Try

        gImageList.Images.Add(tbmp)
        If Not ticoExisting Is Nothing Then
            gIconList.Images.Add(ticoExisting)
        Else
            gIconList.Images.Add(gIconList.Images(1))
        End If


        gImageListKeyToIndexCollection.Add(tstrKey, (gBitmapCollection.Count - 1).ToString)
        gImageListKeyCollection.Add(gBitmapCollection.Count - 1, tstrKey)
        Return ticoExisting
    End Function

    ''' <summary>
    ''' Builds an Icon from a Bitmap through a GDI HICON: GetHicon creates the handle,
    ''' Icon.FromHandle wraps it without taking ownership, and the handle is then passed to GDI32
    ''' DeleteObject before the Icon is returned. SAPLoadIcon uses it for bitmap pictures, the file
    ''' loaders for non-.ico files and AddImage for caller bitmaps.
    ''' </summary>
    Protected Shared Function Bitmap2Icon(ByVal iBmp As Bitmap) As Icon
        Dim thIcon As IntPtr = iBmp.GetHicon
        Dim tico As Icon = Icon.FromHandle(thIcon)
        DeleteObject(thIcon)
        Return tico

    End Function

    ''' <summary>
    ''' Registers a caller's bitmap under iKey, or under a key from BExGUID.GetGuid25 when iKey is
    ''' empty, and returns the position derived from the bitmap table count; the bitmap is stored as
    ''' passed, and its icon is built by Bitmap2Icon.
    ''' </summary>
    Public Shared Function AddImage(ByVal iImage As Bitmap, Optional ByVal iKey As String = "") As Integer
        Dim tbmp As Bitmap = iImage
        Dim ticoExisting As Icon = Bitmap2Icon(iImage)
        ' VB string comparison treats Nothing as equal to "", so an omitted, empty or Nothing key
        ' all get a generated one.
        If iKey = String.Empty Then iKey = BExGUID.GetGuid25
        Try
            ' A key already registered by any load path is logged here, but both lists still grow,
            ' and the later Add into gImageListKeyToIndexCollection then throws ArgumentException
            ' out of the method.
            gBitmapCollection.Add(iKey, tbmp)
            gIconCollection.Add(iKey, ticoExisting)

        Catch ex As Exception
            '04.2005 with current implementation as of version 3.51, there should never be a situation 
            'where an attempt exists to add an already existing key to a hashtable
            BExTrace.WriteException(" UNNECESSARY ", ex)
        End Try
        gImageList.Images.Add(tbmp)
        If Not ticoExisting Is Nothing Then
            gIconList.Images.Add(ticoExisting)

        Else
            gIconList.Images.Add(gIconList.Images(1))
        End If

        gImageListKeyToIndexCollection.Add(iKey, (gBitmapCollection.Count - 1).ToString)
        gImageListKeyCollection.Add(gBitmapCollection.Count - 1, iKey)
        ' Returns Count - 1 of the bitmap table, e.g. 10 keys after the add give position 9, the
        ' same value just recorded for the key.
        Return gBitmapCollection.Count - 1
    End Function


#End Region

#Region "Construct fake icon table"
    ''' <summary>
    ''' The loaders reach this only for numbers without a name in the table, i.e. outside 0 to 981,
    ''' or with an empty name, e.g. 1000 gives "K1000" and -1 gives "K-1". SAPLoadIcon(String) reads
    ''' a K key as a position only when exactly three digits follow, so such keys find their own
    ''' picture by name only after a number-based call has cached it; before that they load position
    ''' 112.
    ''' </summary>
    Public Shared Function FakeIconKey(ByVal iIndex As Integer) As String
        'icon key is SAP index prefixed with K
        Return "K" & CStr(iIndex)
    End Function

    ''' <summary>
    ''' Writes one entry in each direction, e.g. (3, "ICON_FAILURE") stores "ICON_FAILURE" to 3 and
    ''' "3" to "ICON_FAILURE". A repeated name or number makes Hashtable.Add throw
    ''' ArgumentException; during the shared constructor that surfaces as a
    ''' TypeInitializationException on first use of the class.
    ''' </summary>
    Private Shared Sub IconIndexAdd(ByVal i As Integer, ByVal key As String)
        ' If this Add throws, the second table is not written, so the two directions stay mirrored
        ' only while names and numbers are unique.
        gIconSAPIndex.Add(key, CObj(i))
        gIconSAPKeys.Add(i.ToString, key)
    End Sub

#End Region

    ''' <summary>
    ''' Creates the local image container and keeps its list in gLocalImageList; each call replaces
    ''' both with a new container.
    ''' </summary>
    Private Shared Sub CreateLocalImageList()
        gLocalILContainer = New CommonServices_LocalImages
        gLocalImageList = gLocalILContainer.gLocalImageList
    End Sub

    ''' <summary>
    ''' Returns the bitmap at a position of the local container's list, creating the container on
    ''' first need. An unknown position is traced, and the function returns its default value,
    ''' Nothing.
    ''' </summary>
    Private Shared Function GetLocalBitmap(ByVal iLocalIndex As Integer) As Bitmap
        If gLocalILContainer Is Nothing Then
            gLocalILContainer = New CommonServices_LocalImages
        End If
        Try
            ' The list returns an Image that is cast to Bitmap; an image of another type makes the
            ' cast throw, which the same Catch handles.
            GetLocalBitmap = CType(gLocalILContainer.gLocalImageList.Images.Item(iLocalIndex), Bitmap)
        Catch ex As Exception
            BExTrace.WriteLine("Attempt to access unknown local index " & iLocalIndex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Copies a local image into the shared cache through AddImage and returns its position, with a
    ''' generated key when iAlternativeKey is empty. An unknown local position gives Nothing, and
    ''' AddImage then fails inside Bitmap2Icon with a NullReferenceException.
    ''' </summary>
    Friend Shared Function AddLocalBExImage(ByVal iLocalIndex As Integer, Optional ByVal iAlternativeKey As String = "") As Integer
        Dim tbmpImage As System.Drawing.Bitmap = GetLocalBitmap(iLocalIndex)
        Return AddImage(tbmpImage, iAlternativeKey)
    End Function

    ''' <summary>
    ''' Builds the fixed name and number tables for COM positions 0 to 981, one IconIndexAdd per
    ''' position, 982 entries in all. New Hashtables replace the old ones first, so a repeated call
    ''' starts from empty tables rather than failing on duplicates. A name's number here is the
    ''' position requested from the COM list unchanged, so renumbering an entry changes which
    ''' picture that name loads.
    ''' </summary>
    Private Shared Sub CreateIconIndex()
        gIconSAPIndex = New Hashtable
        gIconSAPKeys = New Hashtable
        IconIndexAdd(0, "ICON_DUMMY")
        IconIndexAdd(1, "ICON_CHECKED")
        IconIndexAdd(2, "ICON_INCOMPLETE")
        ' Position 3 is the substitute FileLoadIconSafe loads when an image file cannot be read;
        ' it is loaded and cached under this name.
        IconIndexAdd(3, "ICON_FAILURE")
        IconIndexAdd(4, "ICON_POSITIVE")
        IconIndexAdd(5, "ICON_NEGATIVE")
        IconIndexAdd(6, "ICON_LOCKED")
        IconIndexAdd(7, "ICON_UNLOCKED")
        IconIndexAdd(8, "ICON_GREEN_LIGHT")
        IconIndexAdd(9, "ICON_YELLOW_LIGHT")
        IconIndexAdd(10, "ICON_RED_LIGHT")
        IconIndexAdd(11, "ICON_TOTAL_LEFT")
        IconIndexAdd(12, "ICON_TOTAL_RIGHT")
        IconIndexAdd(13, "ICON_COLUMN_LEFT")
        IconIndexAdd(14, "ICON_COLUMN_RIGHT")
        IconIndexAdd(15, "ICON_PAGE_RIGHT")
        IconIndexAdd(16, "ICON_PAGE_LEFT")
        IconIndexAdd(17, "ICON_PREVIOUS_VALUE")
        IconIndexAdd(18, "ICON_NEXT_VALUE")
        IconIndexAdd(19, "ICON_ANNOTATION")
        IconIndexAdd(20, "ICON_CREATE_NOTE")
        IconIndexAdd(21, "ICON_DISPLAY_NOTE")
        IconIndexAdd(22, "ICON_CALCULATION")
        IconIndexAdd(23, "ICON_GRAPHICS")
        IconIndexAdd(24, "ICON_CREATE_TEXT")
        IconIndexAdd(25, "ICON_DISPLAY_TEXT")
        IconIndexAdd(26, "ICON_CHANGE_TEXT")
        IconIndexAdd(27, "ICON_VARIANTS")
        IconIndexAdd(28, "ICON_INFORMATION")
        IconIndexAdd(29, "ICON_ADDRESS")
        IconIndexAdd(30, "ICON_VIEWER_OPTICAL_ARCHIVE")
        IconIndexAdd(31, "ICON_OKAY")
        IconIndexAdd(32, "ICON_CANCEL")
        IconIndexAdd(33, "ICON_PRINT")
        IconIndexAdd(34, "ICON_CREATE")
        IconIndexAdd(35, "ICON_CHANGE")
        IconIndexAdd(36, "ICON_DISPLAY")
        IconIndexAdd(37, "ICON_DELETE")
        IconIndexAdd(38, "ICON_TEST")
        IconIndexAdd(39, "ICON_SEARCH")
        IconIndexAdd(40, "ICON_COPY_OBJECT")
        IconIndexAdd(41, "ICON_EXECUTE_OBJECT")
        IconIndexAdd(42, "ICON_SELECT_DETAIL")
        IconIndexAdd(43, "ICON_INSERT_ROW")
        IconIndexAdd(44, "ICON_DELETE_ROW")
        IconIndexAdd(45, "ICON_MESSAGE_INFORMATION")
        IconIndexAdd(46, "ICON_MESSAGE_WARNING")
        IconIndexAdd(47, "ICON_MESSAGE_ERROR")
        IconIndexAdd(48, "ICON_MESSAGE_QUESTION")
        IconIndexAdd(49, "ICON_MESSAGE_CRITICAL")
        IconIndexAdd(50, "ICON_DISPLAY_MORE")
        IconIndexAdd(51, "ICON_ENTER_MORE")
        IconIndexAdd(52, "ICON_EQUAL")
        IconIndexAdd(53, "ICON_NOT_EQUAL")
        IconIndexAdd(54, "ICON_GREATER")
        IconIndexAdd(55, "ICON_LESS")
        IconIndexAdd(56, "ICON_GREATER_EQUAL")
        IconIndexAdd(57, "ICON_LESS_EQUAL")
        IconIndexAdd(58, "ICON_INTERVAL_INCLUDE")
        IconIndexAdd(59, "ICON_INTERVAL_EXCLUDE")
        IconIndexAdd(60, "ICON_PATTERN_INCLUDE")
        IconIndexAdd(61, "ICON_PATTERN_EXCLUDE")
        IconIndexAdd(62, "ICON_PHONE")
        IconIndexAdd(63, "ICON_FAX")
        IconIndexAdd(64, "ICON_MAIL")
        IconIndexAdd(65, "ICON_TIME")
        IconIndexAdd(66, "ICON_DATE")
        IconIndexAdd(67, "ICON_ALARM")
        IconIndexAdd(68, "ICON_PROSHARE")
        IconIndexAdd(69, "ICON_VIDEO")
        IconIndexAdd(70, "ICON_VOICE_INPUT")
        IconIndexAdd(71, "ICON_VOICE_OUTPUT")
        IconIndexAdd(72, "ICON_EQUAL_GREEN")
        IconIndexAdd(73, "ICON_NOT_EQUAL_GREEN")
        IconIndexAdd(74, "ICON_GREATER_GREEN")
        IconIndexAdd(75, "ICON_LESS_GREEN")
        IconIndexAdd(76, "ICON_GREATER_EQUAL_GREEN")
        IconIndexAdd(77, "ICON_LESS_EQUAL_GREEN")
        IconIndexAdd(78, "ICON_INTERVAL_INCLUDE_GREEN")
        IconIndexAdd(79, "ICON_INTERVAL_EXCLUDE_GREEN")
        IconIndexAdd(80, "ICON_PATTERN_INCLUDE_GREEN")
        IconIndexAdd(81, "ICON_PATTERN_EXCLUDE_GREEN")
        IconIndexAdd(82, "ICON_EQUAL_RED")
        IconIndexAdd(83, "ICON_NOT_EQUAL_RED")
        IconIndexAdd(84, "ICON_GREATER_RED")
        IconIndexAdd(85, "ICON_LESS_RED")
        IconIndexAdd(86, "ICON_GREATER_EQUAL_RED")
        IconIndexAdd(87, "ICON_LESS_EQUAL_RED")
        IconIndexAdd(88, "ICON_INTERVAL_INCLUDE_RED")
        IconIndexAdd(89, "ICON_INTERVAL_EXCLUDE_RED")
        IconIndexAdd(90, "ICON_PATTERN_INCLUDE_RED")
        IconIndexAdd(91, "ICON_PATTERN_EXCLUDE_RED")
        IconIndexAdd(92, "ICON_SYSTEM_OKAY")
        IconIndexAdd(93, "ICON_SYSTEM_SAVE")
        IconIndexAdd(94, "ICON_SYSTEM_BACK")
        IconIndexAdd(95, "ICON_SYSTEM_END")
        IconIndexAdd(96, "ICON_SYSTEM_CANCEL")
        IconIndexAdd(97, "ICON_SYSTEM_PRINT")
        IconIndexAdd(98, "ICON_OTHER_OBJECT")
        IconIndexAdd(99, "ICON_PREVIOUS_OBJECT")
        IconIndexAdd(100, "ICON_NEXT_OBJECT")
        IconIndexAdd(101, "ICON_SYSTEM_CUT")
        IconIndexAdd(102, "ICON_SYSTEM_COPY")
        IconIndexAdd(103, "ICON_SYSTEM_PASTE")
        IconIndexAdd(104, "ICON_SYSTEM_UNDO")
        IconIndexAdd(105, "ICON_SYSTEM_MARK")
        IconIndexAdd(106, "ICON_FIRST_PAGE")
        IconIndexAdd(107, "ICON_PREVIOUS_PAGE")
        IconIndexAdd(108, "ICON_NEXT_PAGE")
        IconIndexAdd(109, "ICON_LAST_PAGE")
        IconIndexAdd(110, "ICON_SYSTEM_MODUS_CREATE")
        IconIndexAdd(111, "ICON_SYSTEM_MODUS_DELETE")
        ' Position 112 is the picture SAPLoadIcon(String) loads for any key that is not a known
        ' name, not a BWURN and not K followed by three digits.
        IconIndexAdd(112, "ICON_SYSTEM_USERMENU")
        IconIndexAdd(113, "ICON_SYSTEM_HELP")
        IconIndexAdd(114, "ICON_TABLE_SETTINGS")
        IconIndexAdd(115, "ICON_REPLACE")
        IconIndexAdd(116, "ICON_CHECK")
        IconIndexAdd(117, "ICON_GENERATE")
        IconIndexAdd(118, "ICON_REFERENCE_LIST")
        IconIndexAdd(119, "ICON_STACK")
        IconIndexAdd(120, "ICON_ACTIVATE")
        IconIndexAdd(121, "ICON_ICON_LIST")
        IconIndexAdd(122, "ICON_SORT_UP")
        IconIndexAdd(123, "ICON_SORT_DOWN")
        IconIndexAdd(124, "ICON_LAYOUT_CONTROL")
        IconIndexAdd(125, "ICON_CONVERT")
        IconIndexAdd(126, "ICON_TOGGLE_DISPLAY_CHANGE")
        IconIndexAdd(127, "ICON_SET_STATE")
        IconIndexAdd(128, "ICON_PREVIOUS_NODE")
        IconIndexAdd(129, "ICON_NEXT_NODE")
        IconIndexAdd(130, "ICON_TREE")
        IconIndexAdd(131, "ICON_INSERT_RELATION")
        IconIndexAdd(132, "ICON_FINAL_DATE")
        IconIndexAdd(133, "ICON_HEADER")
        IconIndexAdd(134, "ICON_OVERVIEW")
        IconIndexAdd(135, "ICON_DETAIL")
        IconIndexAdd(136, "ICON_EXPAND")
        IconIndexAdd(137, "ICON_COLLAPSE")
        IconIndexAdd(138, "ICON_BREAKPOINT")
        IconIndexAdd(139, "ICON_FOREIGN_KEY")
        IconIndexAdd(140, "ICON_LIST")
        IconIndexAdd(141, "ICON_CLOSE")
        IconIndexAdd(142, "ICON_POSITION")
        IconIndexAdd(143, "ICON_SUM")
        IconIndexAdd(144, "ICON_MOVE")
        IconIndexAdd(145, "ICON_RETRIEVE")
        IconIndexAdd(146, "ICON_REFRESH")
        IconIndexAdd(147, "ICON_SKIP")
        IconIndexAdd(148, "ICON_SYSTEM_SETTINGS")
        IconIndexAdd(149, "ICON_TOOLS")
        IconIndexAdd(150, "ICON_COMPARE")
        IconIndexAdd(151, "ICON_SHORT_MESSAGE")
        IconIndexAdd(152, "ICON_IMPORT")
        IconIndexAdd(153, "ICON_EXPORT")
        IconIndexAdd(154, "ICON_TRANSPORT")
        IconIndexAdd(155, "ICON_SELECT_ALL")
        IconIndexAdd(156, "ICON_SELECT_BLOCK")
        IconIndexAdd(157, "ICON_DESELECT_ALL")
        IconIndexAdd(158, "ICON_SEARCH_NEXT")
        IconIndexAdd(159, "ICON_RENAME")
        IconIndexAdd(160, "ICON_FILTER")
        IconIndexAdd(161, "ICON_NEXT_HIERARCHY_LEVEL")
        IconIndexAdd(162, "ICON_PREVIOUS_HIERARCHY_LEVEL")
        IconIndexAdd(163, "ICON_SYSTEM_POSSIBLE_ENTRIES")
        IconIndexAdd(164, "ICON_INTENSIFY")
        IconIndexAdd(165, "ICON_PERSONAL_HELP")
        IconIndexAdd(166, "ICON_VARIABLE")
        IconIndexAdd(167, "ICON_SYSTEM_LOCAL_CUT")
        IconIndexAdd(168, "ICON_SYSTEM_LOCAL_COPY")
        IconIndexAdd(169, "ICON_SYSTEM_LOCAL_PASTE")
        IconIndexAdd(170, "ICON_SYSTEM_LOCAL_MARK")
        IconIndexAdd(171, "ICON_SYSTEM_REDO")
        IconIndexAdd(172, "ICON_BUSINAV_PROCESS")
        IconIndexAdd(173, "ICON_BUSINAV_PROCESSMATRIX")
        IconIndexAdd(174, "ICON_BUSINAV_SYSORGI")
        IconIndexAdd(175, "ICON_BUSINAV_SZENARIO")
        IconIndexAdd(176, "ICON_BUSINAV_OBJECTS")
        IconIndexAdd(177, "ICON_BUSINAV_INFODIAG")
        IconIndexAdd(178, "ICON_BUSINAV_ENTITY")
        IconIndexAdd(179, "ICON_BUSINAV_PROC_EXIST")
        IconIndexAdd(180, "ICON_BUSINAV_COMMDIAG")
        IconIndexAdd(181, "ICON_BUSINAV_DATAMODEL")
        IconIndexAdd(182, "ICON_ALIGN")
        IconIndexAdd(183, "ICON_CUT_RELATION")
        IconIndexAdd(184, "ICON_FIX_COLUMN")
        IconIndexAdd(185, "ICON_RELEASE_COLUMN")
        IconIndexAdd(186, "ICON_NET_GRAPHIC")
        IconIndexAdd(187, "ICON_PLANNING_TABLE")
        IconIndexAdd(188, "ICON_PERIOD")
        IconIndexAdd(189, "ICON_ZOOM_IN")
        IconIndexAdd(190, "ICON_ZOOM_OUT")
        IconIndexAdd(191, "ICON_LED_GREEN")
        IconIndexAdd(192, "ICON_LED_RED")
        IconIndexAdd(193, "ICON_LED_YELLOW")
        IconIndexAdd(194, "ICON_SYSTEM_EXTENDED_HELP")
        IconIndexAdd(195, "ICON_SPACE")
        IconIndexAdd(196, "ICON_BUSINAV_VALUE_CHAIN")
        IconIndexAdd(197, "ICON_WORKFLOW_ACTIVITY")
        IconIndexAdd(198, "ICON_WORKFLOW_CONDITION")
        IconIndexAdd(199, "ICON_WORKFLOW_DECISION")
        IconIndexAdd(200, "ICON_WORKFLOW_CONT_OPERATION")
        IconIndexAdd(201, "ICON_WORKFLOW_EXTERNAL_EVENT")
        IconIndexAdd(202, "ICON_WORKFLOW_INTERNAL_EVENT")
        IconIndexAdd(203, "ICON_WORKFLOW_MULT_CONDITION")
        IconIndexAdd(204, "ICON_WORKFLOW_FORK")
        IconIndexAdd(205, "ICON_WORKFLOW_EVENT_PRODUCER")
        IconIndexAdd(206, "ICON_WORKFLOW_FLOW_OF_CONTROL")
        IconIndexAdd(207, "ICON_WORKFLOW_INDEFINITE_STEP")
        IconIndexAdd(208, "ICON_WORKFLOW_UNTIL")
        IconIndexAdd(209, "ICON_WORKFLOW_WAIT_FOR_EVENTS")
        IconIndexAdd(210, "ICON_WORKFLOW_WHILE")
        IconIndexAdd(211, "ICON_INTERMEDIATE_SUM")
        IconIndexAdd(212, "ICON_EMPLOYEE")
        IconIndexAdd(213, "ICON_TIME_ZONE")
        IconIndexAdd(214, "ICON_RELEASE")
        IconIndexAdd(215, "ICON_QUALIFY")
        IconIndexAdd(216, "ICON_ISO_CODE")
        IconIndexAdd(217, "ICON_MODIFY")
        IconIndexAdd(218, "ICON_GET_AREA")
        IconIndexAdd(219, "ICON_INTERFACE")
        IconIndexAdd(220, "ICON_ROUTING_OPERATION")
        IconIndexAdd(221, "ICON_ROUTING_REF_OPERATION")
        IconIndexAdd(222, "ICON_ROUTING_TASK")
        IconIndexAdd(223, "ICON_ROUTING_TODO")
        IconIndexAdd(224, "ICON_EXPAND_ALL")
        IconIndexAdd(225, "ICON_COLLAPSE_ALL")
        IconIndexAdd(226, "ICON_SYSTEM_SAP_MENU")
        IconIndexAdd(227, "ICON_SYSTEM_COMP_MENU")
        IconIndexAdd(228, "ICON_SYSTEM_USER_MENU")
        IconIndexAdd(229, "ICON_SYSTEM_FAVORITES")
        IconIndexAdd(230, "ICON_BIW_INFO_SOURCE")
        IconIndexAdd(231, "ICON_BIW_APPLICATION")
        IconIndexAdd(232, "ICON_BIW_INFO_AREA")
        IconIndexAdd(233, "ICON_BIW_INFO_CUBE")
        IconIndexAdd(234, "ICON_BIW_RULES_INA")
        IconIndexAdd(235, "ICON_BIW_SOURCE_SYS_GEN")
        IconIndexAdd(236, "ICON_BIW_SOURCE_SYS_R3")
        IconIndexAdd(237, "ICON_BIW_SOURCE_SYS_EXT")
        IconIndexAdd(238, "ICON_BIW_SOURCE_SYS_FILE")
        IconIndexAdd(239, "ICON_BIW_INFO_CATALOG")
        IconIndexAdd(240, "ICON_BIW_INFO_OBJECT")
        IconIndexAdd(241, "ICON_BIW_MONITOR")
        IconIndexAdd(242, "ICON_BIW_SCHEDULER")
        IconIndexAdd(243, "ICON_BIW_FORMULA")
        IconIndexAdd(244, "ICON_BIW_REF_STRUCTURE")
        IconIndexAdd(245, "ICON_BIW_REPORT")
        IconIndexAdd(246, "ICON_BIW_REPORT_VIEW")
        IconIndexAdd(247, "ICON_MASTER_DATA_ACT")
        IconIndexAdd(248, "ICON_MASTER_DATA_INA")
        IconIndexAdd(249, "ICON_TEXT_ACT")
        IconIndexAdd(250, "ICON_TEXT_INA")
        IconIndexAdd(251, "ICON_HIERARCHY_ACT")
        IconIndexAdd(252, "ICON_HIERARCHY_INA")
        IconIndexAdd(253, "ICON_MOVING_DATA_ACT")
        IconIndexAdd(254, "ICON_MOVING_DATA_INA")
        IconIndexAdd(255, "ICON_DEBUGGER_STEP_INTO")
        IconIndexAdd(256, "ICON_DEBUGGER_STEP_OVER")
        IconIndexAdd(257, "ICON_DEBUGGER_STEP_OUT")
        IconIndexAdd(258, "ICON_DEBUGGER_CONTINUE")
        IconIndexAdd(259, "ICON_PARAMETER")
        IconIndexAdd(260, "ICON_PARAMETER_IMPORT")
        IconIndexAdd(261, "ICON_PARAMETER_EXPORT")
        IconIndexAdd(262, "ICON_PARAMETER_CHANGING")
        IconIndexAdd(263, "ICON_PARAMETER_RESULT")
        IconIndexAdd(264, "ICON_OO_CLASS")
        IconIndexAdd(265, "ICON_OO_INTERFACE")
        IconIndexAdd(266, "ICON_OO_ATTRIBUTE")
        IconIndexAdd(267, "ICON_OO_CLASS_ATTRIBUTE")
        IconIndexAdd(268, "ICON_OO_INST_ATTRIBUTE")
        IconIndexAdd(269, "ICON_OO_METHOD")
        IconIndexAdd(270, "ICON_OO_CLASS_METHOD")
        IconIndexAdd(271, "ICON_OO_INST_METHOD")
        IconIndexAdd(272, "ICON_OO_EVENT")
        IconIndexAdd(273, "ICON_OO_CONSTANT")
        IconIndexAdd(274, "ICON_OO_OVERWRITE")
        IconIndexAdd(275, "ICON_OO_CONNECTION")
        IconIndexAdd(276, "ICON_OO_INHERITANCE")
        IconIndexAdd(277, "ICON_OO_INTERFACE_IC")
        IconIndexAdd(278, "ICON_WS_TRUCK")
        IconIndexAdd(279, "ICON_WS_RAIL")
        IconIndexAdd(280, "ICON_WS_SHIP")
        IconIndexAdd(281, "ICON_WS_PLANE")
        IconIndexAdd(282, "ICON_WS_POST")
        IconIndexAdd(283, "ICON_WS_TRANSFER")
        IconIndexAdd(284, "ICON_WS_DOUANE")
        IconIndexAdd(285, "ICON_SELECTION")
        IconIndexAdd(286, "ICON_SYSTEM_STOP_RECORDING")
        IconIndexAdd(287, "ICON_FENCING")
        IconIndexAdd(288, "ICON_BIW_RULES_ACT")
        IconIndexAdd(289, "ICON_CHARACTERISTICS_ACT")
        IconIndexAdd(290, "ICON_CHARACTERISTICS_INA")
        IconIndexAdd(291, "ICON_KEYFIGURE_ACT")
        IconIndexAdd(292, "ICON_KEYFIGURE_INA")
        IconIndexAdd(293, "ICON_BIW_INFO_OBJECT_UNITS_ACT")
        IconIndexAdd(294, "ICON_BIW_INFO_OBJECT_UNITS_INA")
        IconIndexAdd(295, "ICON_WORKFLOW_INT_EVENT_DATE")
        IconIndexAdd(296, "ICON_BIW_INFO_OBJECT_CATALOGUE")
        IconIndexAdd(297, "ICON_SET_A")
        IconIndexAdd(298, "ICON_SET_B")
        IconIndexAdd(299, "ICON_SET_SUM")
        IconIndexAdd(300, "ICON_SET_INTERSECTION")
        IconIndexAdd(301, "ICON_SET_A_MINUS_B")
        IconIndexAdd(302, "ICON_SET_B_MINUS_A")
        IconIndexAdd(303, "ICON_SET_COPY_IN_A")
        IconIndexAdd(304, "ICON_SET_COPY_IN_B")
        IconIndexAdd(305, "ICON_DANGEROUS_GOODS")
        IconIndexAdd(306, "ICON_DEACTIVATE")
        IconIndexAdd(307, "ICON_DESELECT_BLOCK")
        IconIndexAdd(308, "ICON_INVERT_COLUMN")
        IconIndexAdd(309, "ICON_INVERT_LINE")
        IconIndexAdd(310, "ICON_FOREIGN_TRADE")
        IconIndexAdd(311, "ICON_MESSAGE_CRITICAL_SMALL")
        IconIndexAdd(312, "ICON_MESSAGE_ERROR_SMALL")
        IconIndexAdd(313, "ICON_MESSAGE_INFORMATION_SMALL")
        IconIndexAdd(314, "ICON_MESSAGE_QUESTION_SMALL")
        IconIndexAdd(315, "ICON_MESSAGE_WARNING_SMALL")
        IconIndexAdd(316, "ICON_URL")
        IconIndexAdd(317, "ICON_SYSTEM_SHORTCUT")
        IconIndexAdd(318, "ICON_PLANNING_IN")
        IconIndexAdd(319, "ICON_PLANNING_OUT")
        IconIndexAdd(320, "ICON_SUBMIT")
        IconIndexAdd(321, "ICON_ALLOW")
        IconIndexAdd(322, "ICON_REJECT")
        IconIndexAdd(323, "ICON_SIMULATE")
        IconIndexAdd(324, "ICON_TE_RECEIPTS")
        IconIndexAdd(325, "ICON_TE_STOPOVER")
        IconIndexAdd(326, "ICON_TE_KM_DIVISION")
        IconIndexAdd(327, "ICON_TE_ADVANCE_PAYMENT")
        IconIndexAdd(328, "ICON_TE_DEDUCTION")
        IconIndexAdd(329, "ICON_TE_COSTS_ASSIGN")
        IconIndexAdd(330, "ICON_HISTORY")
        IconIndexAdd(331, "ICON_MODIFICATION_CREATE")
        IconIndexAdd(332, "ICON_MODIFICATION_OVERVIEW")
        IconIndexAdd(333, "ICON_MODIFICATION_ORIGINAL")
        IconIndexAdd(334, "ICON_MODIFICATION_RESET")
        IconIndexAdd(335, "ICON_ACTIVE_INACTIVE")
        IconIndexAdd(336, "ICON_BEN_OFFER")
        IconIndexAdd(337, "ICON_BEN_OFFER_DEFAULT")
        IconIndexAdd(338, "ICON_BEN_OFFER_EVENT")
        IconIndexAdd(339, "ICON_BEN_OFFER_OPEN")
        IconIndexAdd(340, "ICON_BEN_WAIVE_COVERAGE")
        IconIndexAdd(341, "ICON_DEPENDENTS")
        IconIndexAdd(342, "ICON_BEN_CURRENT_BENEFITS")
        IconIndexAdd(343, "ICON_BEN_TERMINATION")
        IconIndexAdd(344, "ICON_WS_TRANSPORT")
        IconIndexAdd(345, "ICON_ODS_ACT")
        IconIndexAdd(346, "ICON_ODS_INA")
        IconIndexAdd(347, "ICON_BIW_INFO_PACKAGE")
        IconIndexAdd(348, "ICON_ACTION_FAULT")
        IconIndexAdd(349, "ICON_ACTION_SUCCESS")
        IconIndexAdd(350, "ICON_DIMENSION")
        IconIndexAdd(351, "ICON_TIME_INA")
        IconIndexAdd(352, "ICON_ARROW_LEFT")
        IconIndexAdd(353, "ICON_ARROW_RIGHT")
        IconIndexAdd(354, "ICON_ABAP")
        IconIndexAdd(355, "ICON_ABAP_LOCAL")
        IconIndexAdd(356, "ICON_TRANSFER_STRUCTURE")
        IconIndexAdd(357, "ICON_OPERATION")
        IconIndexAdd(358, "ICON_ACTIVITY")
        IconIndexAdd(359, "ICON_ORDER")
        IconIndexAdd(360, "ICON_CUSTOMER")
        IconIndexAdd(361, "ICON_WAREHOUSE")
        IconIndexAdd(362, "ICON_DISPO_LEVEL")
        IconIndexAdd(363, "ICON_DISTRIBUTION")
        IconIndexAdd(364, "ICON_CUSTOMER_WAREHOUSE")
        IconIndexAdd(365, "ICON_TRANSPORT_POINT")
        IconIndexAdd(366, "ICON_MATERIAL")
        IconIndexAdd(367, "ICON_MODEL")
        IconIndexAdd(368, "ICON_PLANT")
        IconIndexAdd(369, "ICON_PRODUCT_GROUP")
        IconIndexAdd(370, "ICON_RELATIONSHIP")
        IconIndexAdd(371, "ICON_RESOURCE")
        IconIndexAdd(372, "ICON_STORE_LOCATION")
        IconIndexAdd(373, "ICON_SUPPLIER")
        IconIndexAdd(374, "ICON_TRANSPORTATION_MODE")
        IconIndexAdd(375, "ICON_LOCATION")
        IconIndexAdd(376, "ICON_ALERT")
        IconIndexAdd(377, "ICON_WARNING")
        IconIndexAdd(378, "ICON_HINT")
        IconIndexAdd(379, "ICON_WORKING_PLAN")
        IconIndexAdd(380, "ICON_MAINTENANCE_PLAN")
        IconIndexAdd(381, "ICON_REPORT")
        IconIndexAdd(382, "ICON_WORKPLACE")
        IconIndexAdd(383, "ICON_EQUIPMENT")
        IconIndexAdd(384, "ICON_TECHNICAL_PLACE")
        IconIndexAdd(385, "ICON_BOM")
        IconIndexAdd(386, "ICON_BOM_ITEM")
        IconIndexAdd(387, "ICON_DOCUMENT")
        IconIndexAdd(388, "ICON_DOCUMENT_REVISION")
        IconIndexAdd(389, "ICON_MATERIAL_REVISION")
        IconIndexAdd(390, "ICON_CHANGE_NUMBER")
        IconIndexAdd(391, "ICON_FLIGHT")
        IconIndexAdd(392, "ICON_CAR")
        IconIndexAdd(393, "ICON_HOTEL")
        IconIndexAdd(394, "ICON_RAILWAY")
        IconIndexAdd(395, "ICON_MONEY")
        IconIndexAdd(396, "ICON_QUESTION")
        IconIndexAdd(397, "ICON_BOOKING_OK")
        IconIndexAdd(398, "ICON_BOOKING_STOP")
        IconIndexAdd(399, "ICON_STATUS_OPEN")
        IconIndexAdd(400, "ICON_STATUS_BOOKED")
        IconIndexAdd(401, "ICON_STATUS_PARTLY_BOOKED")
        IconIndexAdd(402, "ICON_STATUS_REVERSE")
        IconIndexAdd(403, "ICON_PREFERENCE")
        IconIndexAdd(404, "ICON_NEXT_STEP")
        IconIndexAdd(405, "ICON_PREVIOUS_STEP")
        IconIndexAdd(406, "ICON_STORNO")
        IconIndexAdd(407, "ICON_INTERCHANGE")
        IconIndexAdd(408, "ICON_CASHING_UP")
        IconIndexAdd(409, "ICON_WORKLOAD")
        IconIndexAdd(410, "ICON_PROPOSITION")
        IconIndexAdd(411, "ICON_PRESENCE")
        IconIndexAdd(412, "ICON_ABSENCE")
        IconIndexAdd(413, "ICON_TIME_CONTROL")
        IconIndexAdd(414, "ICON_POSITION_HR")
        IconIndexAdd(415, "ICON_PARAMETER_TABLE")
        IconIndexAdd(416, "ICON_TASK")
        IconIndexAdd(417, "ICON_COST_CENTER")
        IconIndexAdd(418, "ICON_MANAGER")
        IconIndexAdd(419, "ICON_ORG_UNIT")
        IconIndexAdd(420, "ICON_QUERY")
        IconIndexAdd(421, "ICON_WORKFLOW_INBOX")
        IconIndexAdd(422, "ICON_FAST_ENTRY")
        IconIndexAdd(423, "ICON_LIFE_EVENTS")
        IconIndexAdd(424, "ICON_WORK_CENTER")
        IconIndexAdd(425, "ICON_GRADUATE")
        IconIndexAdd(426, "ICON_EXTRA")
        IconIndexAdd(427, "ICON_CONVERT_ALL")
        IconIndexAdd(428, "ICON_RELATION")
        IconIndexAdd(429, "ICON_CONFIGURATION")
        IconIndexAdd(430, "ICON_WIZARD")
        IconIndexAdd(431, "ICON_LED_INACTIVE")
        IconIndexAdd(432, "ICON_STORE")
        IconIndexAdd(433, "ICON_LINK")
        IconIndexAdd(434, "ICON_LATE_STORE")
        IconIndexAdd(435, "ICON_LATE_LINK")
        IconIndexAdd(436, "ICON_EARLY_STORE")
        IconIndexAdd(437, "ICON_EARLY_LINK")
        IconIndexAdd(438, "ICON_OO_CLASS_EVENT")
        IconIndexAdd(439, "ICON_OO_INST_EVENT")
        IconIndexAdd(440, "ICON_OO_ALIAS")
        IconIndexAdd(441, "ICON_OO_OBJECT")
        IconIndexAdd(442, "ICON_JOB")
        IconIndexAdd(443, "ICON_DELIVERY_DATE")
        IconIndexAdd(444, "ICON_DELIVERY_COMPLETE")
        IconIndexAdd(445, "ICON_DELIVERY_PROPOSAL")
        IconIndexAdd(446, "ICON_PDIR_BACK_SWITCH")
        IconIndexAdd(447, "ICON_PDIR_BACK")
        IconIndexAdd(448, "ICON_PDIR_FOREWARD")
        IconIndexAdd(449, "ICON_PDIR_FOREWARD_SWITCH")
        IconIndexAdd(450, "ICON_FINITE")
        IconIndexAdd(451, "ICON_NONWORK")
        IconIndexAdd(452, "ICON_PM_FREE")
        IconIndexAdd(453, "ICON_PM_INSERT")
        IconIndexAdd(454, "ICON_PM_PRESS")
        IconIndexAdd(455, "ICON_PM_ORDER")
        IconIndexAdd(456, "ICON_DANGEROUS_GOOD_CHECK")
        IconIndexAdd(457, "ICON_WORKFLOW_DOC_CREATE")
        IconIndexAdd(458, "ICON_WF_LINK")
        IconIndexAdd(459, "ICON_WF_UNLINK")
        IconIndexAdd(460, "ICON_WF_WORKITEM_READY")
        IconIndexAdd(461, "ICON_WF_WORKITEM_RESERVED")
        IconIndexAdd(462, "ICON_WF_WORKITEM_STARTED")
        IconIndexAdd(463, "ICON_WF_WORKITEM_COMMITTED")
        IconIndexAdd(464, "ICON_WF_WORKITEM_WAITING")
        IconIndexAdd(465, "ICON_WF_WORKITEM_COMPLETED")
        IconIndexAdd(466, "ICON_WF_WORKITEM_ERROR")
        IconIndexAdd(467, "ICON_WF_WORKITEM_CANCEL")
        IconIndexAdd(468, "ICON_WF_RESERVE_WORKITEM")
        IconIndexAdd(469, "ICON_WF_REPLACE_WORKITEM")
        IconIndexAdd(470, "ICON_PROFIT_CENTER")
        IconIndexAdd(471, "ICON_WF_RULE_SYSTEM")
        IconIndexAdd(472, "ICON_WF_PARAMETER")
        IconIndexAdd(473, "ICON_JAPAN")
        IconIndexAdd(474, "ICON_SLS")
        IconIndexAdd(475, "ICON_CUSTOMS")
        IconIndexAdd(476, "ICON_LEGAL_REG")
        IconIndexAdd(477, "ICON_COMPANY_CODE")
        IconIndexAdd(478, "ICON_UNIT_COSTING")
        IconIndexAdd(479, "ICON_BASE_PLANNING_OBJECT")
        IconIndexAdd(480, "ICON_ACTIVITY_TYPE")
        IconIndexAdd(481, "ICON_RENTAL_AGREEMENT")
        IconIndexAdd(482, "ICON_REAL_ESTATE_OBJECT")
        IconIndexAdd(483, "ICON_COMPLETE")
        IconIndexAdd(484, "ICON_PARTNER")
        IconIndexAdd(485, "ICON_PROTOCOL")
        IconIndexAdd(486, "ICON_MAINTENANCE_OBJECT_LIST")
        IconIndexAdd(487, "ICON_XXL")
        IconIndexAdd(488, "ICON_WORD_PROCESSING")
        IconIndexAdd(489, "ICON_ABC")
        IconIndexAdd(490, "ICON_ALV_VARIANT_CHOOSE")
        IconIndexAdd(491, "ICON_ALV_VARIANT_SAVE")
        IconIndexAdd(492, "ICON_EXCLUDED_CORRESPONDENCE")
        IconIndexAdd(493, "ICON_INCREASE_DECIMAL")
        IconIndexAdd(494, "ICON_DECREASE_DECIMAL")
        IconIndexAdd(495, "ICON_ERROR_PROTOCOL")
        IconIndexAdd(496, "ICON_PARTNER_SALES_ACTIVITY")
        IconIndexAdd(497, "ICON_PHONE_CALL_IN")
        IconIndexAdd(498, "ICON_NAFTA")
        IconIndexAdd(499, "ICON_EU")
        IconIndexAdd(500, "ICON_PHONE_CALL_OUT")
        IconIndexAdd(501, "ICON_CONTROLLING_AREA")
        IconIndexAdd(502, "ICON_DISTRIBUTION_LIST")
        IconIndexAdd(503, "ICON_MAIL_SAP_UNREAD")
        IconIndexAdd(504, "ICON_MAIL_SAP_READ")
        IconIndexAdd(505, "ICON_ENVELOPE_OPEN")
        IconIndexAdd(506, "ICON_ENVELOPE_CLOSED")
        IconIndexAdd(507, "ICON_OFFICE_DOCUMENT")
        IconIndexAdd(508, "ICON_INCLUDE_IN_SELECTION")
        IconIndexAdd(509, "ICON_WF_WORKITEM_OL")
        IconIndexAdd(510, "ICON_NEW_HANDLING_UNIT")
        IconIndexAdd(511, "ICON_NEW_HANDLING_IF_FULL")
        IconIndexAdd(512, "ICON_PACKING")
        IconIndexAdd(513, "ICON_UNPACK")
        IconIndexAdd(514, "ICON_EMPTY_HANDLING_UNIT")
        IconIndexAdd(515, "ICON_LIGHT_OUT")
        IconIndexAdd(516, "ICON_PS_PROJECT_DEFINITION")
        IconIndexAdd(517, "ICON_PS_WBS_ELEMENT")
        IconIndexAdd(518, "ICON_PS_NETWORK_HEADER")
        IconIndexAdd(519, "ICON_PS_NETWORK_ACTIVITY")
        IconIndexAdd(520, "ICON_PS_ACTIVITY_ELEMENT")
        IconIndexAdd(521, "ICON_PS_RELATIONSHIP")
        IconIndexAdd(522, "ICON_STATUS")
        IconIndexAdd(523, "ICON_BATCH")
        IconIndexAdd(524, "ICON_ADMINISTRATIVE_DATA")
        IconIndexAdd(525, "ICON_STOCK")
        IconIndexAdd(526, "ICON_ACCOUNT_ASSIGNMENT")
        IconIndexAdd(527, "ICON_LOT_ORIGIN")
        IconIndexAdd(528, "ICON_INSPECTION_LOT")
        IconIndexAdd(529, "ICON_SHOW_EXTERNAL_JOBS")
        IconIndexAdd(530, "ICON_SPOOL_REQUEST")
        IconIndexAdd(531, "ICON_OUTPUT_REQUEST")
        IconIndexAdd(532, "ICON_DELETE_FAVORITES")
        IconIndexAdd(533, "ICON_SHOW_EVENTS")
        IconIndexAdd(534, "ICON_SPOOL_STATUS")
        IconIndexAdd(535, "ICON_INSERT_FAVORITES")
        IconIndexAdd(536, "ICON_PRINT_WITH_PARAMETERS")
        IconIndexAdd(537, "ICON_USED_RELATION")
        IconIndexAdd(538, "ICON_MAPPED_RELATION")
        IconIndexAdd(539, "ICON_CREATE_COPY")
        IconIndexAdd(540, "ICON_FLUSH")
        IconIndexAdd(541, "ICON_DEFECT")
        IconIndexAdd(542, "ICON_BW_GIS")
        IconIndexAdd(543, "ICON_BW_INFO_CUBE_SAP")
        IconIndexAdd(544, "ICON_BW_INFO_CUBE_INA")
        IconIndexAdd(545, "ICON_BW_INFO_OBJECT_CATALOGUE")
        IconIndexAdd(546, "ICON_BW_SUGGEST_VALUE")
        IconIndexAdd(547, "ICON_DOC_POSITION_PROPOSAL")
        IconIndexAdd(548, "ICON_CUSTOMER_MASTER_DATA_LIST")
        IconIndexAdd(549, "ICON_STATUS_OVERVIEW")
        IconIndexAdd(550, "ICON_DOC_HEADER_DETAIL")
        IconIndexAdd(551, "ICON_DOC_ITEM_DETAIL")
        IconIndexAdd(552, "ICON_AVAILABILITY_CHECK")
        IconIndexAdd(553, "ICON_PRICE")
        IconIndexAdd(554, "ICON_SCHEDULE_LINE")
        IconIndexAdd(555, "ICON_AVAILABILITY_DISPLAY")
        IconIndexAdd(556, "ICON_STATISTICS")
        IconIndexAdd(557, "ICON_CLAIM")
        IconIndexAdd(558, "ICON_PLANNING_SITUATION")
        IconIndexAdd(559, "ICON_CHANGE_ORDER")
        IconIndexAdd(560, "ICON_PRODUCT_REQUIREMENTS")
        IconIndexAdd(561, "ICON_PRODUCT_RECEIPTS")
        IconIndexAdd(562, "ICON_ATTACHMENT")
        IconIndexAdd(563, "ICON_CLOSED_FOLDER")
        IconIndexAdd(564, "ICON_OPEN_FOLDER")
        IconIndexAdd(565, "ICON_OBJECT_FOLDER")
        IconIndexAdd(566, "ICON_OUTBOX")
        IconIndexAdd(567, "ICON_RESUBMISSION")
        IconIndexAdd(568, "ICON_PRIVATE_FILES")
        IconIndexAdd(569, "ICON_PUBLIC_FILES")
        IconIndexAdd(570, "ICON_SUBSCRIPTION")
        IconIndexAdd(571, "ICON_AVERAGE")
        IconIndexAdd(572, "ICON_BOLD")
        IconIndexAdd(573, "ICON_ITALIC")
        IconIndexAdd(574, "ICON_UNDERLINE")
        IconIndexAdd(575, "ICON_ALIGN_LEFT")
        IconIndexAdd(576, "ICON_ALIGN_RIGHT")
        IconIndexAdd(577, "ICON_ALIGN_CENTER")
        IconIndexAdd(578, "ICON_JUSTIFIED")
        IconIndexAdd(579, "ICON_COLOR")
        IconIndexAdd(580, "ICON_DELETE_ALL_ATTRIBUTES")
        IconIndexAdd(581, "ICON_IDOC")
        IconIndexAdd(582, "ICON_HOST")
        IconIndexAdd(583, "ICON_SYM_SPOOL_SERVER")
        IconIndexAdd(584, "ICON_SYM_REAL_SERVER")
        IconIndexAdd(585, "ICON_SYM_LOG_SERVER")
        IconIndexAdd(586, "ICON_SYM_ALT_SERVER")
        IconIndexAdd(587, "ICON_CONNECT")
        IconIndexAdd(588, "ICON_DISCONNECT")
        IconIndexAdd(589, "ICON_FILTER_UNDO")
        IconIndexAdd(590, "ICON_SET_SUM_UNDO")
        IconIndexAdd(591, "ICON_INTENSIFY_UNDO")
        IconIndexAdd(592, "ICON_SORT_UNDO")
        IconIndexAdd(593, "ICON_BW_DATA_MARTS")
        IconIndexAdd(594, "ICON_REMOVE_FROM_SELECTION")
        IconIndexAdd(595, "ICON_BW_CHARACTERISTICS_SAP")
        IconIndexAdd(596, "ICON_BW_KEYFIGURE_SAP")
        IconIndexAdd(597, "ICON_BW_INFO_OBJECT_UNITS_SAP")
        IconIndexAdd(598, "ICON_BW_TIME_SAP")
        IconIndexAdd(599, "ICON_BW_RULES_SAP")
        IconIndexAdd(600, "ICON_BW_REPORT_SAP")
        IconIndexAdd(601, "ICON_BW_VARIABLE_SAP")
        IconIndexAdd(602, "ICON_BW_REF_STRUCTURE_SAP")
        IconIndexAdd(603, "ICON_BW_SELECTION_SAP")
        IconIndexAdd(604, "ICON_INSPECTION_METHOD")
        IconIndexAdd(605, "ICON_CATALOG")
        IconIndexAdd(606, "ICON_INSERT_MULTIPLE_LINES")
        IconIndexAdd(607, "ICON_INSPECTION_CHARACTERISTIC")
        IconIndexAdd(608, "ICON_PHYSICAL_SAMPLE")
        IconIndexAdd(609, "ICON_BW_FORMULA_SAP")
        IconIndexAdd(610, "ICON_BW_INFO_CATALOGUE_SAP")
        IconIndexAdd(611, "ICON_BUDGET_STRUCTURE_ELEMENT")
        IconIndexAdd(612, "ICON_FINANCING")
        IconIndexAdd(613, "ICON_RECLASSIFICATION_RULE")
        IconIndexAdd(614, "ICON_RECLASSIFICATION")
        IconIndexAdd(615, "ICON_REMOVE")
        IconIndexAdd(616, "ICON_SPECIAL_PURPOSE")
        IconIndexAdd(617, "ICON_DEPUTY")
        IconIndexAdd(618, "ICON_BUDGET_UPDATE")
        IconIndexAdd(619, "ICON_BUDGET_TRANSFER")
        IconIndexAdd(620, "ICON_BW_SEGMENT_ACT")
        IconIndexAdd(621, "ICON_BW_SEGMENT_INA")
        IconIndexAdd(622, "ICON_BW_SEGMENT_SAP")
        IconIndexAdd(623, "ICON_MASS_CHANGE")
        IconIndexAdd(624, "ICON_INTENSIFY_CRITICAL")
        IconIndexAdd(625, "ICON_INTENSIFY_UNCRITICAL")
        IconIndexAdd(626, "ICON_CHOOSE_COLUMNS")
        IconIndexAdd(627, "ICON_TOTAL_UP")
        IconIndexAdd(628, "ICON_TOTAL_DOWN")
        IconIndexAdd(629, "ICON_PAGE_UP")
        IconIndexAdd(630, "ICON_PAGE_DOWN")
        IconIndexAdd(631, "ICON_READ_FILE")
        IconIndexAdd(632, "ICON_WRITE_FILE")
        IconIndexAdd(633, "ICON_EDIT_FILE")
        IconIndexAdd(634, "ICON_PS_MILESTONE")
        IconIndexAdd(635, "ICON_PS_PROJECT_TEXT")
        IconIndexAdd(636, "ICON_ELEMENT")
        IconIndexAdd(637, "ICON_STRUCTURE")
        IconIndexAdd(638, "ICON_WS_WHSE_STOCK")
        IconIndexAdd(639, "ICON_ROUTING")
        IconIndexAdd(640, "ICON_MATERIAL_ROUTING_ALLOC")
        IconIndexAdd(641, "ICON_ROUTING_SUB_OPERATION")
        IconIndexAdd(642, "ICON_ROUTING_REF_SUB_OPERATION")
        IconIndexAdd(643, "ICON_ROUTING_SEQUENCE")
        IconIndexAdd(644, "ICON_BOM_SUB_ITEM")
        IconIndexAdd(645, "ICON_EFFECTIVITY_PERIOD")
        IconIndexAdd(646, "ICON_KEY_DATE")
        IconIndexAdd(647, "ICON_SELECTION_PERIOD")
        IconIndexAdd(648, "ICON_EFF")
        IconIndexAdd(649, "ICON_SUPPLY_AREA")
        IconIndexAdd(650, "ICON_REPORT_CALL")
        IconIndexAdd(651, "ICON_ASSIGN")
        IconIndexAdd(652, "ICON_UNASSIGN")
        IconIndexAdd(653, "ICON_SYSTEM_START_RECORDING")
        IconIndexAdd(654, "ICON_SYSTEM_PLAY")
        IconIndexAdd(655, "ICON_TRANSLATION")
        IconIndexAdd(656, "ICON_TRANSLATION_SHOW")
        IconIndexAdd(657, "ICON_CHANGE_PASSWORD")
        IconIndexAdd(658, "ICON_DISTRIBUTE")
        IconIndexAdd(659, "ICON_SYSTEMS")
        IconIndexAdd(660, "ICON_ACTIVITY_GROUP")
        IconIndexAdd(661, "ICON_USERGROUP")
        IconIndexAdd(662, "ICON_UNLINK")
        IconIndexAdd(663, "ICON_CONTENT_OBJECT")
        IconIndexAdd(664, "ICON_OBJECT_LIST")
        IconIndexAdd(665, "ICON_FOLDER")
        IconIndexAdd(666, "ICON_DIFFERENCE")
        IconIndexAdd(667, "ICON_DIFFERENCE_BACK")
        IconIndexAdd(668, "ICON_SYSTEM_DESELECT")
        IconIndexAdd(669, "ICON_ADOPT")
        IconIndexAdd(670, "ICON_TERMINOLOGY")
        IconIndexAdd(671, "ICON_TRIANGULAR_RELATIONSHIP")
        IconIndexAdd(672, "ICON_AEW_PROJECT")
        IconIndexAdd(673, "ICON_SICKNESS")
        IconIndexAdd(674, "ICON_HOLIDAY")
        IconIndexAdd(675, "ICON_ROLE")
        IconIndexAdd(676, "ICON_PERSONNEL_ADMINISTRATION")
        IconIndexAdd(677, "ICON_PDF")
        IconIndexAdd(678, "ICON_BMP")
        IconIndexAdd(679, "ICON_FAX_DOC")
        IconIndexAdd(680, "ICON_GIF")
        IconIndexAdd(681, "ICON_HLP")
        IconIndexAdd(682, "ICON_HTT")
        IconIndexAdd(683, "ICON_ITS")
        IconIndexAdd(684, "ICON_JPG")
        IconIndexAdd(685, "ICON_MSG")
        IconIndexAdd(686, "ICON_XLS")
        IconIndexAdd(687, "ICON_XLV")
        IconIndexAdd(688, "ICON_HTM")
        IconIndexAdd(689, "ICON_PPT")
        IconIndexAdd(690, "ICON_DOT")
        IconIndexAdd(691, "ICON_DOC")
        IconIndexAdd(692, "ICON_EML")
        IconIndexAdd(693, "ICON_RTF")
        IconIndexAdd(694, "ICON_TIF")
        IconIndexAdd(695, "ICON_WRI")
        IconIndexAdd(696, "ICON_LWP")
        IconIndexAdd(697, "ICON_LOTUS")
        IconIndexAdd(698, "ICON_VSD")
        IconIndexAdd(699, "ICON_DEFAULT_WINDOWS")
        IconIndexAdd(700, "ICON_DISPLAY_TREE")
        IconIndexAdd(701, "ICON_EXTENDED_SEARCH")
        IconIndexAdd(702, "ICON_CLOSE_OBJECT")
        IconIndexAdd(703, "ICON_OPEN")
        IconIndexAdd(704, "ICON_POLICY")
        IconIndexAdd(705, "ICON_PAYMENT")
        IconIndexAdd(706, "ICON_CATASTROPHE")
        IconIndexAdd(707, "ICON_AGGREGATE")
        IconIndexAdd(708, "ICON_SUBCLAIM_PERSONAL_INJURY")
        IconIndexAdd(709, "ICON_SUB_INTELLECTUAL_PROPERTY")
        IconIndexAdd(710, "ICON_SUBCLAIM_VEHICLE")
        IconIndexAdd(711, "ICON_SUB_PERSONAL_PROPERTY")
        IconIndexAdd(712, "ICON_SUBCLAIM_BUILDING")
        IconIndexAdd(713, "ICON_SUB_BODILY_INJURY_TREAT")
        IconIndexAdd(714, "ICON_SUBCLAIM_BODILY_INJURY")
        IconIndexAdd(715, "ICON_SUB_ENVRONMENTAL_SITE")
        IconIndexAdd(716, "ICON_SUB_FINANCIAL_IMPAIRMENT")
        IconIndexAdd(717, "ICON_BW_PROCESS")
        IconIndexAdd(718, "ICON_BW_SIMULATE")
        IconIndexAdd(719, "ICON_BW_PROCESS_CANCEL")
        IconIndexAdd(720, "ICON_BW_SIMULATE_CANCEL")
        IconIndexAdd(721, "ICON_DATA_AREA_EXPAND")
        IconIndexAdd(722, "ICON_DATA_AREA_COLLAPSE")
        IconIndexAdd(723, "ICON_SCRAP")
        IconIndexAdd(724, "ICON_IMPORT_ALL_REQUESTS")
        IconIndexAdd(725, "ICON_IMPORT_TRANSPORT_REQUEST")
        IconIndexAdd(726, "ICON_TOGGLE_DISPLAY")
        IconIndexAdd(727, "ICON_TOGGLE_FUNCTION")
        IconIndexAdd(728, "ICON_PERSONAL_SETTINGS")
        IconIndexAdd(729, "ICON_PROJECT")
        IconIndexAdd(730, "ICON_INCLUDE_OBJECTS")
        IconIndexAdd(731, "ICON_TRANSFER")
        IconIndexAdd(732, "ICON_DISTRIBUTE_CONFIGURATION")
        IconIndexAdd(733, "ICON_ADJUST_CONFIGURATION")
        IconIndexAdd(734, "ICON_STANDARD_CONFIGURATION")
        IconIndexAdd(735, "ICON_MODIFIED_OBJECT")
        IconIndexAdd(736, "ICON_SELECT_WITH_CONDITION")
        IconIndexAdd(737, "ICON_ADDRESS_LIST")
        IconIndexAdd(738, "ICON_APPOINTMENT_COMPARISON")
        IconIndexAdd(739, "ICON_BUSINESS_PARTNER_MASTER_D")
        IconIndexAdd(740, "ICON_INCOMPLETION_LOG")
        IconIndexAdd(741, "ICON_MESSAGE")
        IconIndexAdd(742, "ICON_TELEPHONE_CALL")
        IconIndexAdd(743, "ICON_VISIT")
        IconIndexAdd(744, "ICON_LETTER")
        IconIndexAdd(745, "ICON_OPERATOR")
        IconIndexAdd(746, "ICON_SYSTEM_ADMINISTRATOR")
        IconIndexAdd(747, "ICON_SAP")
        IconIndexAdd(748, "ICON_PUBLIC")
        IconIndexAdd(749, "ICON_SUMMARIZE")
        IconIndexAdd(750, "ICON_SUMMARIZE_UNDO")
        IconIndexAdd(751, "ICON_SUM_RED")
        IconIndexAdd(752, "ICON_UNSPECIFIED_ONE")
        IconIndexAdd(753, "ICON_UNSPECIFIED_TWO")
        IconIndexAdd(754, "ICON_UNSPECIFIED_THREE")
        IconIndexAdd(755, "ICON_UNSPECIFIED_FOUR")
        IconIndexAdd(756, "ICON_UNSPECIFIED_FIVE")
        IconIndexAdd(757, "ICON_HR_MANAGER")
        IconIndexAdd(758, "ICON_TBH")
        IconIndexAdd(759, "ICON_TBH_HOLD")
        IconIndexAdd(760, "ICON_NEW_EMPLOYEE")
        IconIndexAdd(761, "ICON_INCOMING_EMPLOYEE")
        IconIndexAdd(762, "ICON_OUTGOING_EMPLOYEE")
        IconIndexAdd(763, "ICON_OBSOLETE_POSITION")
        IconIndexAdd(764, "ICON_TERMINATED_POSITION")
        IconIndexAdd(765, "ICON_SHARED_POSITION")
        IconIndexAdd(766, "ICON_OBSOLETE_SHARED_POSITION")
        IconIndexAdd(767, "ICON_TERMINATED_SHARED_POSITIO")
        IconIndexAdd(768, "ICON_HR_POSITION")
        IconIndexAdd(769, "ICON_CREATE_POSITION")
        IconIndexAdd(770, "ICON_HR_ORG_UNIT")
        IconIndexAdd(771, "ICON_TERMINATED_ORG_UNIT")
        IconIndexAdd(772, "ICON_NEW_ORG_UNIT")
        IconIndexAdd(773, "ICON_OUTGOING_ORG_UNIT")
        IconIndexAdd(774, "ICON_INCOMING_ORG_UNIT")
        IconIndexAdd(775, "ICON_NEW_TASK")
        IconIndexAdd(776, "ICON_TERMINATED_TASK")
        IconIndexAdd(777, "ICON_OUTGOING_TASK")
        IconIndexAdd(778, "ICON_INCOMING_TASK")
        IconIndexAdd(779, "ICON_OUTGOING_JOB")
        IconIndexAdd(780, "ICON_INCOMING_JOB")
        IconIndexAdd(781, "ICON_NEW_JOB")
        IconIndexAdd(782, "ICON_TERMINATED_JOB")
        IconIndexAdd(783, "ICON_INCOMING_OBJECT")
        IconIndexAdd(784, "ICON_OUTGOING_OBJECT")
        IconIndexAdd(785, "ICON_WS_START_WHSE_PROC_BACKGR")
        IconIndexAdd(786, "ICON_WS_START_WHSE_PROC_FOREGR")
        IconIndexAdd(787, "ICON_WS_CONFIRM_WHSE_PROC_BACK")
        IconIndexAdd(788, "ICON_WS_CONFIRM_WHSE_PROC_FORE")
        IconIndexAdd(789, "ICON_HOLD")
        IconIndexAdd(790, "ICON_HOLD_UNDO")
        IconIndexAdd(791, "ICON_ALV_VARIANTS")
        IconIndexAdd(792, "ICON_TE_FLAT_RATE")
        IconIndexAdd(793, "ICON_BIW_SOURCE_SYS_OWN")
        IconIndexAdd(794, "ICON_WORKFLOW_JOIN")
        IconIndexAdd(795, "ICON_WORKFLOW_PROCESS")
        IconIndexAdd(796, "ICON_BACKGROUND_JOB")
        IconIndexAdd(797, "ICON_JOB_DETAIL")
        IconIndexAdd(798, "ICON_SYSTEMTYPE")
        IconIndexAdd(799, "ICON_COMPOSITE_ACTIVITYGROUP")
        IconIndexAdd(800, "ICON_TREND_DOWN")
        IconIndexAdd(801, "ICON_TREND_DECREASING")
        IconIndexAdd(802, "ICON_TREND_UNCHANGED")
        IconIndexAdd(803, "ICON_TREND_RISING")
        IconIndexAdd(804, "ICON_TREND_UP")
        IconIndexAdd(805, "ICON_STATUS_ALERT")
        IconIndexAdd(806, "ICON_STATUS_OK")
        IconIndexAdd(807, "ICON_STATUS_BEST")
        IconIndexAdd(808, "ICON_NO_STATUS")
        IconIndexAdd(809, "ICON_DRAW_SELECT")
        IconIndexAdd(810, "ICON_DRAW_FREEHAND")
        IconIndexAdd(811, "ICON_DRAW_ARROW")
        IconIndexAdd(812, "ICON_DRAW_LINE")
        IconIndexAdd(813, "ICON_DRAW_POLYLINE")
        IconIndexAdd(814, "ICON_DRAW_ELLIPSE")
        IconIndexAdd(815, "ICON_DRAW_POLYGON")
        IconIndexAdd(816, "ICON_DRAW_RECTANGLE")
        IconIndexAdd(817, "ICON_DRAW_ANGULAR")
        IconIndexAdd(818, "ICON_DRAW_LINEAR")
        IconIndexAdd(819, "ICON_DRAW_RADIAL")
        IconIndexAdd(820, "ICON_BW_EXCEPTION_MONITOR")
        IconIndexAdd(821, "ICON_BOOKMARK")
        IconIndexAdd(822, "ICON_TRANSFER_STRUCTURE_INA")
        IconIndexAdd(823, "ICON_EXCEPTION")
        IconIndexAdd(824, "ICON_RANKING")
        IconIndexAdd(825, "ICON_PPE_BHNODE")
        IconIndexAdd(826, "ICON_PPE_AENODE")
        IconIndexAdd(827, "ICON_PPE_ANODE")
        IconIndexAdd(828, "ICON_PPE_CVNODE")
        IconIndexAdd(829, "ICON_PPE_SNODE")
        IconIndexAdd(830, "ICON_PPE_ENODE")
        IconIndexAdd(831, "ICON_PPE_APNODE")
        IconIndexAdd(832, "ICON_PPE_VNODE")
        IconIndexAdd(833, "ICON_PPE_MODNODE")
        IconIndexAdd(834, "ICON_PPE_AANODE")
        IconIndexAdd(835, "ICON_PPE_AAEXPNODE")
        IconIndexAdd(836, "ICON_PPE_OPNODE")
        IconIndexAdd(837, "ICON_PPE_ACTNODE")
        IconIndexAdd(838, "ICON_PPE_VACTNODE")
        IconIndexAdd(839, "ICON_PPE_VANODE")
        IconIndexAdd(840, "ICON_PPE_LSEG")
        IconIndexAdd(841, "ICON_PPE_PLINE")
        IconIndexAdd(842, "ICON_PPE_BPNODE")
        IconIndexAdd(843, "ICON_GIS_BAR")
        IconIndexAdd(844, "ICON_GIS_COLOR_SHADING")
        IconIndexAdd(845, "ICON_GIS_DEMOTE")
        IconIndexAdd(846, "ICON_GIS_DOT_DENSITY")
        IconIndexAdd(847, "ICON_GIS_LAYER_PROPERTIES")
        IconIndexAdd(848, "ICON_GIS_PAN")
        IconIndexAdd(849, "ICON_GIS_PIE")
        IconIndexAdd(850, "ICON_GIS_PROMOTE")
        IconIndexAdd(851, "ICON_GIS_SPATIAL_SELECT")
        IconIndexAdd(852, "ICON_GIS_SYMBOL")
        IconIndexAdd(853, "ICON_CALL_ANSWER")
        IconIndexAdd(854, "ICON_CALL_ALTERNATE")
        IconIndexAdd(855, "ICON_CALL_HOLD")
        IconIndexAdd(856, "ICON_CALL_DEFLECT")
        IconIndexAdd(857, "ICON_CALL_CONSULT")
        IconIndexAdd(858, "ICON_CALL_CONFERENCE")
        IconIndexAdd(859, "ICON_CALL_BLIND_TRANSFER")
        IconIndexAdd(860, "ICON_CALL_RECONNECT")
        IconIndexAdd(861, "ICON_CALL_RETRIEVE")
        IconIndexAdd(862, "ICON_CALL_WARM_TRANSFER")
        IconIndexAdd(863, "ICON_CREATE_CALLBACK")
        IconIndexAdd(864, "ICON_PROCESS_CALLBACK")
        IconIndexAdd(865, "ICON_BW_RA_SETTING_ACTIVE")
        IconIndexAdd(866, "ICON_BW_RA_SETTING_INACTIVE")
        IconIndexAdd(867, "ICON_SNC_INFO")
        IconIndexAdd(868, "ICON_DELIVERY")
        IconIndexAdd(869, "ICON_PPE_ASSY_POS")
        IconIndexAdd(870, "ICON_PPE_ASSY_HEAD")
        IconIndexAdd(871, "ICON_PPE_PARTOF_ALT_ACT")
        IconIndexAdd(872, "ICON_BINARY_DOCUMENT")
        IconIndexAdd(873, "ICON_ANY_DOCUMENT")
        IconIndexAdd(874, "ICON_OTF_DOCUMENT")
        IconIndexAdd(875, "ICON_TEXT_FIELD")
        IconIndexAdd(876, "ICON_FIELD_WITH_TEXT")
        IconIndexAdd(877, "ICON_SIMPLE_FIELD")
        IconIndexAdd(878, "ICON_TRANSPORT_PROPOSAL")
        IconIndexAdd(879, "ICON_HELPASSISTENT_ON")
        IconIndexAdd(880, "ICON_HELPASSISTENT_OFF")
        IconIndexAdd(881, "ICON_DIALGHELP")
        IconIndexAdd(882, "ICON_DIALOGHELPACTIV")
        IconIndexAdd(883, "ICON_STATUS_CRITICAL")
        IconIndexAdd(884, "ICON_SYSTEM_SERVICE_FILLED")
        IconIndexAdd(885, "ICON_SYSTEM_SERVICE_OFF")
        IconIndexAdd(886, "ICON_SYSTEM_SERVICE_EMPTY")
        IconIndexAdd(887, "ICON_CONSUMPTION_ALTERNATIVE")
        IconIndexAdd(888, "ICON_PROCUREMENT_ALTERNATIVE")
        IconIndexAdd(889, "ICON_PROCUREMENT_PROCESS")
        IconIndexAdd(890, "ICON_WORKFLOW")
        IconIndexAdd(891, "ICON_DOCUMENT_MODEL_SPACE")
        IconIndexAdd(892, "ICON_RELATION_CLASS")
        IconIndexAdd(893, "ICON_IO_ATTRIBUTE")
        IconIndexAdd(894, "ICON_VIRTUAL_RELATION_CLASS")
        IconIndexAdd(895, "ICON_CLASS_CONNECTION_SPACE")
        IconIndexAdd(896, "ICON_IO_PREDEFINED_VALUE")
        IconIndexAdd(897, "ICON_CONTEXT_CLASS")
        IconIndexAdd(898, "ICON_LOIO_CLASS")
        IconIndexAdd(899, "ICON_VIRTUAL_LOIO_CLASS")
        IconIndexAdd(900, "ICON_PHIO_CLASS")
        IconIndexAdd(901, "ICON_VIRTUAL_PHIO_CLASS")
        IconIndexAdd(902, "ICON_PARAGRAPH")
        IconIndexAdd(903, "ICON_MC_CONTENTINDICATOR")
        IconIndexAdd(904, "ICON_BSC_CONTENTINDICATOR")
        IconIndexAdd(905, "ICON_RATING_MINUSMINUS")
        IconIndexAdd(906, "ICON_RATING_MINUS")
        IconIndexAdd(907, "ICON_RATING_NEUTRAL")
        IconIndexAdd(908, "ICON_RATING_POSITIVE")
        IconIndexAdd(909, "ICON_RATING_POSITIVEPOSITIVE")
        IconIndexAdd(910, "ICON_WORKFLOW_WEB_ACTIVITY")
        IconIndexAdd(911, "ICON_DELIVERY_NO_CONFIRMATION")
        IconIndexAdd(912, "ICON_SNAP_TO_GRID")
        IconIndexAdd(913, "ICON_GRID")
        IconIndexAdd(914, "ICON_MAIN_GRID")
        IconIndexAdd(915, "ICON_TARGET_GROUP")
        IconIndexAdd(916, "ICON_DELIVERY_INBOUND")
        IconIndexAdd(917, "ICON_PPE_LBAL")
        IconIndexAdd(918, "ICON_PPE_ENTOBJ")
        IconIndexAdd(919, "ICON_PAW_TEST")
        IconIndexAdd(920, "ICON_PAW_SUBTEST")
        IconIndexAdd(921, "ICON_PAW_PU")
        IconIndexAdd(922, "ICON_PAW_ITEM")
        IconIndexAdd(923, "ICON_BUSINESS_AREA")
        IconIndexAdd(924, "ICON_DATABASE_TABLE")
        IconIndexAdd(925, "ICON_DATABASE_TABLE_INA")
        IconIndexAdd(926, "ICON_CONNECTION_OBJECT")
        IconIndexAdd(927, "ICON_CONTRACT_ACCOUNT")
        IconIndexAdd(928, "ICON_REGISTER")
        IconIndexAdd(929, "ICON_INSTALLATION")
        IconIndexAdd(930, "ICON_BORDER_TOP")
        IconIndexAdd(931, "ICON_BORDER_RIGHT")
        IconIndexAdd(932, "ICON_BORDER_OUTSIDE")
        IconIndexAdd(933, "ICON_BORDER_LEFT")
        IconIndexAdd(934, "ICON_BORDER_BOTTOM")
        IconIndexAdd(935, "ICON_BORDER_INSIDE")
        IconIndexAdd(936, "ICON_DELETE_TEMPLATE")
        IconIndexAdd(937, "ICON_SAVE_AS_TEMPLATE")
        IconIndexAdd(938, "ICON_PATIENT_SMARTCARD")
        IconIndexAdd(939, "ICON_INITIAL")
        IconIndexAdd(940, "ICON_GENERAL_RECIPE")
        IconIndexAdd(941, "ICON_WORKFLOW_ADHOC_ANCHOR")
        IconIndexAdd(942, "ICON_PRICE_ANALYSIS")
        IconIndexAdd(943, "ICON_COST_COMPONENTS")
        IconIndexAdd(944, "ICON_VAL_QUANTITY_STRUCTURE")
        IconIndexAdd(945, "ICON_REVALUATED_CONS_ALTERNAT")
        IconIndexAdd(946, "ICON_PACKAGE_QUERY")
        IconIndexAdd(947, "ICON_PACKAGE_DYNAMIC")
        IconIndexAdd(948, "ICON_PACKAGE_STANDARD")
        IconIndexAdd(949, "ICON_PACKAGE_APPLICATION")
        IconIndexAdd(950, "ICON_LINKED_DOCUMENT")
        IconIndexAdd(951, "ICON_CLOSED_LINKED_FOLDER")
        IconIndexAdd(952, "ICON_OPEN_LINKED_FOLDER")
        IconIndexAdd(953, "ICON_REPORT_TEMPLATE")
        IconIndexAdd(954, "ICON_INFOSET_ACT")
        IconIndexAdd(955, "ICON_INFOSET_INA")
        IconIndexAdd(956, "ICON_CHARACTERISTICS_FML")
        IconIndexAdd(957, "ICON_CHARACTERISTICS_HIER")
        IconIndexAdd(958, "ICON_HIERARCHY_RED")
        IconIndexAdd(959, "ICON_HIERARCHY_VAR_GREEN")
        IconIndexAdd(960, "ICON_HIERARCHY_VAR_RED")
        IconIndexAdd(961, "ICON_KEYFIGURE_FML")
        IconIndexAdd(962, "ICON_VAR_EQUAL_GREEN")
        IconIndexAdd(963, "ICON_VAR_EQUAL_RED")
        IconIndexAdd(964, "ICON_VAR_GR_EQUAL_GREEN")
        IconIndexAdd(965, "ICON_VAR_GREATER_GREEN")
        IconIndexAdd(966, "ICON_VAR_LESS_EQUAL_GREEN")
        IconIndexAdd(967, "ICON_VAR_LESS_GREEN")
        IconIndexAdd(968, "ICON_VAR_INT_INCLUDE_GREEN")
        IconIndexAdd(969, "ICON_VAR_INT_INCLUDE_RED")
        IconIndexAdd(970, "ICON_MULTI_DATA_PROVIDER")
        IconIndexAdd(971, "ICON_MULTI_DATA_PROVIDER_INA")
        IconIndexAdd(972, "ICON_BW_SOURCE_SYS_DB")
        IconIndexAdd(973, "ICON_BW_SOURCE_SYS_WEB")
        IconIndexAdd(974, "ICON_BW_DATASOURCE")
        IconIndexAdd(975, "ICON_BW_WEB_REPORT")
        IconIndexAdd(976, "ICON_XML_DOC")
        IconIndexAdd(977, "ICON_DROPDOWNLIST")
        IconIndexAdd(978, "ICON_RADIOBUTTON")
        IconIndexAdd(979, "ICON_CHECKBOX")
        IconIndexAdd(980, "ICON_GEO_CHARACTERISTIC")
        ' Last entry; numbers above 981 have no name and are cached under FakeIconKey keys such as
        ' "K982".
        IconIndexAdd(981, "ICON_GEO_CHARACTERISTIC_INA")

    End Sub


End Class
