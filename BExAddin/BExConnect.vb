' Exposes a COM-visible class that keeps the late-bound Excel Application object and routes menu,
' toolbar, worksheet-function and legacy macro calls to BExMenu, BExTools, BExThreads and
' BExExcelApplication. It also calls macros in the add-in workbook through Application.Run. The
' first instance constructed becomes the shared psConnect, and the shared members reach Excel only
' through that instance's stored application object. SetExcel has to run before most members,
' because ExcelApplication returns Nothing until it does. Close saves settings, stops background
' threads and calls Dispose, which puts back the add-in's installed state and releases the shared
' references.
Option Explicit On 

Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports Microsoft.Win32
Imports dramevel.bi.et.common
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et

''' <summary>
''' ComClass takes these three constants as the class, interface and event-interface identities, so
''' they stay fixed from build to build instead of being generated.
''' </summary>
<ComClass(BExConnect.ClassId, BExConnect.InterfaceId, BExConnect.EventsId)> _
Public NotInheritable Class BExConnect

#Region "GUIDs/ComDescriptions"

    Public Const ClassId As String = "7B262C9C-1B8C-4BC6-82A8-8AFAED94DDDC"
    Public Const InterfaceId As String = "14E4FA32-C7F1-47E7-9198-05C155BB4BD5"
    Public Const EventsId As String = "5133D904-C554-41AA-9820-BAD7D014FC4B"

#End Region

#Region "Constants"

    ''' <summary>
    ''' File name of the add-in workbook. It is used as the key into ExcelApplication.Workbooks, as
    ''' the substring IsAddin looks for in add-in names, and by OnOpen to skip that workbook.
    ''' </summary>
    Friend Const cBExAnalzyer As String = "BExAnalyzer.xla"
    ''' <summary>
    ''' Index passed to Application.International by ListSeparator for Excel versions below 11.
    ''' </summary>
    Private Const cxlListSeparator As Integer = 5
    '--- Registry Keys
    Friend Const cLaunchVersion As String = "LAUNCH_VERSION"
    Friend Const cLaunchVersionLegacy As String = "LEGACY"
#End Region


#Region "Private variables"

    ''' <summary>
    ''' Excel Application object stored by SetExcel. Because it is late bound, every member call on
    ''' it is resolved at run time. Shared code reaches it only through ExcelApplication on the
    ''' psConnect instance.
    ''' </summary>
    Private pApplicationObject As Object
    ''' <summary>
    ''' Set by the first SetExcel call, so the culture, manifest, registry and status bar setup in
    ''' that method runs once while the type stays loaded.
    ''' </summary>
    Private Shared psAlreadyCalled As Boolean
    Private Shared psBar As Microsoft.Office.Core.CommandBar
    ''' <summary>
    ''' The single registered instance. Dispose sets it back to Nothing, after which Connect and
    ''' ExcelApplication return Nothing and a newly constructed instance can register again.
    ''' </summary>
    Private Shared psConnect As BExConnect
    Private Shared psIsProcessing As Boolean
    ''' <summary>
    ''' Lock object for the constructor's SyncLock. It is shared, so every instance takes the same
    ''' lock.
    ''' </summary>
    Private Shared psLockString As String = "LockMe"
    Private Shared psRegKey As RegistryKey
    ''' <summary>
    ''' Read once when the type is initialized. Temp returns this value and does not read the
    ''' environment again.
    ''' </summary>
    Private Shared psTemp As String = Environment.GetEnvironmentVariable("TEMP")
    Private Shared psTrcSwitch As TraceSwitch
    ''' <summary>
    ''' Runs ShowSplash. Only the first instance's constructor starts it, and SetExcel joins it and
    ''' then clears it.
    ''' </summary>
    Private Shared psSplashThread As System.Threading.Thread
    ''' <summary>
    ''' Add-in installed state captured by SetExcel. Dispose compares it with psIsAddinCurrently.
    ''' </summary>
    Private Shared psIsAddinStart As Boolean
    Private Shared psIsAddinCurrently As Boolean
    ''' <summary>
    ''' Set when a second instance is constructed while psConnect is held. SetExcel then returns
    ''' False for every instance other than psConnect.
    ''' </summary>
    Private Shared psAlreadyInstantiated As Boolean

#End Region

#Region "Constructor"

    ''' <summary>
    ''' The first instance registers itself as psConnect, starts the splash thread, initializes
    ''' CommunicationFactory and adds the trace listener. Any later instance only sets
    ''' psAlreadyInstantiated.
    ''' </summary>
    Public Sub New()
        Dim mStartTicks As Int64 = Now.Ticks

        ' A thread object is created for every instance, but only the registering instance starts
        ' it.
        psSplashThread = New System.Threading.Thread(AddressOf ShowSplash)

        ' The lock stops two instances constructed at the same time from both finding psConnect
        ' empty and both registering.
        SyncLock psLockString
            If psConnect IsNot Nothing Then
                Trace.WriteLine("BExConnect.New: There was already a Connect Object.")
                psAlreadyInstantiated = True
            Else
                psConnect = Me
                psSplashThread.Start()
                Communication.CommunicationFactory.DoInit()
                'DB: 24.05.2005: WriteTrace fro Excel, e.g. for XML
                BExExcelTraceListener.AddListener()
            End If
        End SyncLock

        ' Ticks are 100 ns, so dividing by 1,000,000 gives tenths of a second. For example, a 2.5
        ' s construction (25,000,000 ticks) traces 25.
        Trace.WriteLine("BExConnect.constructor2: " + ((Now.Ticks - mStartTicks) / 1000000.0).ToString())

    End Sub

#End Region


#Region "Static Connect class"

    Friend Shared ReadOnly Property Connect() As BExConnect
        Get
            Return psConnect
        End Get
    End Property

#End Region

#Region "Properties"

    ''' <summary>
    ''' Returns the active workbook's name, or an empty string when no application is stored or no
    ''' workbook is active. A COMException is traced and any other exception goes through
    ''' RaiseXMessage, and both cases lead to another attempt after 500 ms. i counts failed
    ''' attempts: the first failure makes it 1, the second 2, and the third makes it 3, which is
    ''' above 2 and raises the "Can't Retrieve" message.
    ''' </summary>
    Public Shared ReadOnly Property ActiveWorkbookName() As String

        Get
            Dim i As Integer
            While True
                Try
                    If ExcelApplication IsNot Nothing _
                    AndAlso ExcelApplication.ActiveWorkbook IsNot Nothing Then
                        Return CStr(ExcelApplication.ActiveWorkbook.Name)
                    Else
                        Return ""
                    End If
                Catch ex As COMException
                    Trace.WriteLine("ErrorCode: " + ex.ErrorCode.ToString())
                Catch ex As Exception
                    BExXMessage.RaiseXMessage(ex)
                End Try
                Threading.Thread.Sleep(500)
                i += 1
                If i > 2 Then
                    BExXMessage.RaiseXMessage(New Exception("Can't Retrieve Active WorkbookName"))
                End If
            End While
        End Get

    End Property

    ''' <summary>
    ''' Passes straight through to Excel's AlertBeforeOverwriting, with no error handling.
    ''' </summary>
    Friend Shared Property AlertBeforeOverwriting() As Boolean
        Get
            Return CBool(ExcelApplication.AlertBeforeOverwriting)
        End Get
        Set(ByVal Value As Boolean)
            ExcelApplication.AlertBeforeOverwriting = Value
        End Set
    End Property

    ''' <summary>
    ''' Looks up the wrapper for the named workbook. A DeleteMe exception is only traced, and any
    ''' other exception is reported. In both error cases the property ends without a Return, so the
    ''' caller receives Nothing.
    ''' </summary>
    Public Overloads ReadOnly Property Application(ByVal iWorkbookName As String) As BExExcelApplication
        Get
            Try
                Return BExExcelApplication.BExApplication(iWorkbookName)
            Catch objBexAppDel As BExApplication.DeleteMe
                Trace.WriteLine("============================ ERRORS!! ===========================")
                Trace.WriteLine("Probably workbook with the name not found in the application")
                Trace.WriteLine("============================ ERRORS!! ===========================")
                Trace.WriteLine(objBexAppDel.Message)
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Assigns the enum value to Excel's Cursor property. The value travels as its Integer.
    ''' </summary>
    Friend Shared WriteOnly Property Cursor() As MousePointer
        Set(ByVal value As MousePointer)
            ExcelApplication.cursor = value
        End Set
    End Property

    ''' <summary>
    ''' The getter repeats the read until it succeeds. Each COMException is traced, and the read is
    ''' repeated at once with no pause between attempts.
    ''' </summary>
    Friend Shared Property EnableEvents() As Boolean
        Get
            While True
                Try
                    Return CBool(ExcelApplication.EnableEvents)
                Catch ex As COMException
                    Trace.WriteLine("BExConnect.Get_EnableEvents: " + ex.Message)
                End Try
            End While
        End Get
        Set(ByVal Value As Boolean)
            ' Start of loop removed as it seems to be caused by change of sub formulas
            While True
                Try
                    ExcelApplication.EnableEvents = Value
                Catch ex As COMException
                    Trace.WriteLine("BExConnect.Set_EnableEvents: " + ex.Message)
                    Continue While
                End Try
                Exit While
            End While
        End Set
    End Property

    ''' <summary>
    ''' Every access sets the calling thread's culture to en-US before returning. Late-bound calls
    ''' and CStr, CLng or CInt conversions made on the result therefore run under that culture. The
    ''' property returns Nothing before SetExcel has stored an application and after Dispose.
    ''' </summary>
    Friend Shared ReadOnly Property ExcelApplication() As Object
        Get
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")

            If Connect IsNot Nothing Then
                Return Connect.pApplicationObject
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' CLng converts Excel's version text under the en-US culture set by ExcelApplication, so
    ''' "11.0" reads as 11.
    ''' </summary>
    Friend Shared ReadOnly Property ExcelVersion() As Long
        Get
            Return CLng(ExcelApplication.Version)
        End Get
    End Property

    ''' <summary>
    ''' Gets the main window handle from Hwnd. If that member is missing or the COM call fails, it
    ''' looks the window up through BExWinAPI.FindWindow with the class name XLMAIN and the
    ''' application caption. On any other exception, mHandle still holds its initial 0 when the code
    ''' continues past RaiseXMessage.
    ''' </summary>
    Friend Shared ReadOnly Property ExcelWindow() As IWin32Window

        Get
            Dim mHandle As Integer
            Try
                mHandle = CType(ExcelApplication.Hwnd, Integer)
            Catch ex As COMException
                mHandle = BExWinAPI.FindWindow("XLMAIN", CStr(ExcelApplication.Caption))
            Catch ex As MissingMemberException
                mHandle = BExWinAPI.FindWindow("XLMAIN", CStr(ExcelApplication.Caption))
            Catch ex As MissingFieldException
                mHandle = BExWinAPI.FindWindow("XLMAIN", CStr(ExcelApplication.Caption))
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
            ' Wraps the handle in IWin32Window so Excel's window can be passed wherever Windows
            ' Forms expects an owner.
            Return New WindowWrapper(mHandle)
        End Get

    End Property

    ''' <summary>
    ''' The getter returns True when any entry in Addins has a name containing cBExAnalzyer and is
    ''' installed. Because the match is on a substring, a name with extra text around it also
    ''' matches.
    ''' </summary>
    Private Shared Property IsAddin() As Boolean
        Get
            Dim mAddin As Object
            Dim mName As String
            For Each mAddin In ExcelApplication.Addins
                mName = CStr(mAddin.name)
                If mName.IndexOf(cBExAnalzyer) <> -1 AndAlso CBool(mAddin.installed) Then
                    Return True
                End If
            Next
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Dim mAddin As Object
            Dim mName As String
            Try
                For Each mAddin In ExcelApplication.Addins
                    mName = CStr(mAddin.name)
                    If mName.IndexOf(cBExAnalzyer) <> -1 Then
                        mAddin.installed = Value
                        Exit Property
                    End If
                Next
                mAddin = ExcelApplication.AddIns.Add(Filename:=ExcelApplication.workbooks(cBExAnalzyer).Path)
                mAddin.Installed = Value
            Catch ex As COMException
                Trace.WriteLine("BExConnect.set_IsAddin: " + ex.Message)
                Trace.Flush()
            End Try
        End Set
    End Property

    ''' <summary>
    ''' State the session wants for the add-in. Dispose writes it to Excel through IsAddin only when
    ''' it differs from psIsAddinStart.
    ''' </summary>
    Friend Shared Property IsAddinCurrently() As Boolean
        Get
            Return psIsAddinCurrently
        End Get
        Set(ByVal Value As Boolean)
            psIsAddinCurrently = Value
        End Set
    End Property

    ''' <summary>
    ''' From version 11 on, this reads the thread culture's list separator. The ExcelApplication
    ''' access in the If condition has just set that culture to en-US, so the en-US separator is
    ''' returned. Older versions ask Excel's International with cxlListSeparator.
    ''' </summary>
    Public Shared ReadOnly Property ListSeparator() As String
        Get
            If CInt(ExcelApplication.Version) >= 11 Then
                Return Threading.Thread.CurrentThread.CurrentCulture.TextInfo.ListSeparator
            Else
                Return CStr(ExcelApplication.International(cxlListSeparator))
            End If
        End Get
    End Property

    Friend Shared ReadOnly Property Location() As String
        Get
            Dim mThisAssembly As System.Reflection.Assembly
            mThisAssembly = System.Reflection.Assembly.GetAssembly(GetType(dramevel.bi.et.analyzer.api.BExApplication))
            ' Replace is case-sensitive, so the path changes only if it holds exactly
            ' "bexapi.dll". Otherwise the assembly path comes back unchanged.
            Return mThisAssembly.Location.Replace("bexapi.dll", "BExApi.tlb")
        End Get
    End Property

    Friend Shared ReadOnly Property Shape(ByVal iName As String) As Object
        Get
            ' Looks the shape up by name on the "BEx" sheet of the add-in workbook. Errors are not
            ' caught here, so a missing workbook, sheet or shape throws to the caller.
            Return ExcelApplication.Workbooks(cBExAnalzyer).Sheets("BEx").Shapes.Item(iName)
        End Get
    End Property

    Public Shared ReadOnly Property Temp() As String
        Get
            Return psTemp
        End Get
    End Property

    Public Shared ReadOnly Property Version() As String
        Get
            Dim mVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)
            Return mVersion.FileMajorPart & "." & mVersion.FileMinorPart & "." & mVersion.FilePrivatePart
        End Get
    End Property

#End Region


#Region "Methods"

    ''' <summary>
    ''' The order matters. Toolbar and trace settings are saved while the application object is
    ''' still set, and the background threads are stopped before Dispose clears the shared state
    ''' they might use.
    ''' </summary>
    Public Sub Close()
        ' DB: 02.09.2005
        ' DB: We removed the statistic entry for singed in
        BExMenu.SaveToolbarSettings()

        'DB 3.7.2006
        BExExcelTraceListener.SaveTraceSetting()
        BExThreads.TerminateThreads()
        Dispose()

    End Sub

    ''' <summary>
    ''' A NullReferenceException, as thrown when no application is stored, is only traced. Any other
    ''' failure is reported.
    ''' </summary>
    Public Sub AdjustToolbar(ByVal iCloseOperation As Boolean)
        Try
            BExMenu.AdjustToolbars(iCloseOperation)
        Catch ex As NullReferenceException
            Trace.WriteLine("BExConnect.AdjustToolbar1:" + ex.Message)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Registered with the AppDomain in SetExcel. It passes the exception object, cast to
    ''' Exception, to the shared handler.
    ''' </summary>
    Private Sub AppDomainUnhandledException(ByVal iSender As Object, _
                                            ByVal iEventArgs As System.UnhandledExceptionEventArgs)
        HandleUnhandledException(DirectCast(iEventArgs.ExceptionObject, Exception))
    End Sub

    ''' <summary>
    ''' Runs the add-in's AssignStyle macro with the arguments in this order. Failures are reported
    ''' through RaiseXMessage.
    ''' </summary>
    Public Shared Sub AssignStyle(ByVal iWorkbookName As String, ByVal iWorksheetName As String, _
                                  ByVal iRangeAddress As String, ByVal iStyleName As String)
        Try
            ExcelApplication.Run("BExAnalyzer.xla!AssignStyle", _
                                 iWorkbookName, iWorksheetName, iRangeAddress, iStyleName)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Failures are only written to the trace, so callers never learn that the autofit did not
    ''' happen.
    ''' </summary>
    Friend Shared Sub AutoFitRanges(ByVal iWorkbookName As String, ByVal iSheetName As String, ByVal iRangeAddress As String)
        Try
            ExcelApplication.Run("BExAnalyzer.xla!AutoFitRanges", iWorkbookName, iSheetName, iRangeAddress)
        Catch ex As Exception
            Trace.WriteLine("BExConnect.SetColor01: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' iDataprovider is either "Workbook!Provider" or just a provider name, which then refers to
    ''' the active workbook. Split with a count of 2 keeps any further "!" in the provider part, so
    ''' "Book1.xls!DP!X" gives "Book1.xls" and "DP!X". A missing object or a DeleteMe exception
    ''' yields the text "#NV".
    ''' </summary>
    Public Function BexGetCellData(ByVal iMemberX As String, ByVal iMemberY As String, _
                                   ByVal iDataprovider As String) As String
        Try
            Dim mArray As String()
            Dim mDataprovider As String
            Dim mWorkbookName As String
            If iDataprovider.IndexOf("!"c) <> -1 Then
                mArray = iDataprovider.Split(New Char() {"!"c}, 2)
                mDataprovider = mArray(1)
                mWorkbookName = mArray(0)
            Else
                mDataprovider = iDataprovider
                mWorkbookName = CStr(ExcelApplication.ActiveWorkbook.Name)
            End If
            Return CStr(BExExcelApplication.BExApplication(mWorkbookName).BExGetCellData(iMemberX, iMemberY, mDataprovider))
        Catch nvCellError As NullReferenceException
            Return "#NV"
        Catch objBexAppDel As BExApplication.DeleteMe
            Return "#NV"
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the cell key list from iArray, resolves the workbook and data provider the same way
    ''' as BexGetCellData, and asks the grid for the value. The result is a Double, the raw result,
    ''' or "#NV" for the exception types caught below.
    ''' </summary>
    Public Function BexGetData(ByVal iDataprovider As String, ByVal iArray As Object) As Object
        Dim mBexCellsList As ArrayList
        Dim mDataprovider As String
        Dim mFlatValue As Double
        Dim mResult As Object
        Dim mWorkbookName As String
        Dim o As Object
        Dim s As String()

        Try
            mBexCellsList = New ArrayList()
            ' For each element, the late-bound value member's text is used. An element with no
            ' such member, such as a plain string or number, raises MissingMemberException and
            ' falls back to its own text.
            For Each o In iArray
                Try
                    mBexCellsList.Add(o.value.ToString())
                Catch nsMem As MissingMemberException
                    'DB14.01.2004: BEX-type private Member	value value is not set
                    mBexCellsList.Add(o.ToString())
                End Try
            Next

            If iDataprovider.IndexOf("!"c) <> -1 Then
                s = iDataprovider.Split(New Char() {"!"c}, 2)
                mDataprovider = s(1)
                mWorkbookName = s(0)
            Else
                mDataprovider = iDataprovider
                mWorkbookName = CStr(ExcelApplication.ActiveWorkbook.Name)
            End If
            ' DirectCast needs a real String(), which is why ToArray is given the String type
            ' instead of returning Object().
            mResult = BExExcelApplication.BExApplication(mWorkbookName) _
                .DataProviders(mDataprovider).Result.Grid.GetData( _
                            DirectCast(mBexCellsList.ToArray(GetType(String)), String()))
            ' The server writes the values with the decimal separator of the client's culture
            ' and without group separators, so "1234", "12.5" or "-3" come back as a Double;
            ' any other text, such as "#NA", is returned unchanged.
            If [Double].TryParse(mResult.ToString(), Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowCurrencySymbol, _
                                 Globalization.NumberFormatInfo.CurrentInfo, mFlatValue) Then
                Return mFlatValue
            Else
                Return mResult
            End If

        Catch objBexAppDel As BExApplication.DeleteMe
            Return "#NV"
        Catch nvCellError As NullReferenceException
            Return "#NV"
        Catch ex As IndexOutOfRangeException
            Return "#NV"
        Catch ex As COMException
            Trace.WriteLine("BExConnect.BExGetData: " + ex.Message)
            Return "#NV"
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Function

#Region "Method bDataProvider.BexSetData"

    ''' <summary>
    ''' Works like BexGetData but writes iValue through Grid.SetData. Here ArgumentException is also
    ''' mapped to "#NV". COMException has no branch of its own, so it reaches the general handler
    ''' and is reported.
    ''' </summary>
    Public Function BexSetData(ByVal iValue As Double, ByVal iDataprovider As String, ByVal iArray As Object) As Object
        Dim mBexCellsList As ArrayList
        Dim mDataprovider As String
        Dim mFlatValue As Double
        Dim mResult As Object
        Dim mWorkbookName As String
        Dim o As Object
        Dim s As String()

        Try
            mBexCellsList = New ArrayList()

            If iDataprovider.IndexOf("!") <> -1 Then
                s = iDataprovider.Split(New Char() {"!"c}, 2)
                mDataprovider = s(1)
                mWorkbookName = s(0)
            Else
                mDataprovider = iDataprovider
                mWorkbookName = CStr(ExcelApplication.ActiveWorkbook.Name)
            End If
            For Each o In iArray
                Try
                    mBexCellsList.Add(o.value.ToString())
                Catch nsMem As MissingMemberException
                    'DB14.01.2004: BEX-type private Member	value value is not set
                    mBexCellsList.Add(o.ToString())
                End Try
            Next
            mResult = BExExcelApplication.BExApplication(mWorkbookName) _
                .DataProviders(mDataprovider).Result.Grid.SetData( _
                iValue, _
                          DirectCast(mBexCellsList.ToArray(GetType(String)), String()))
            ' Only plain digit strings, optionally with the currency symbol, turn into a Double.
            ' Any other result is passed back as it came.
            If [Double].TryParse(mResult.ToString(), Globalization.NumberStyles.AllowCurrencySymbol, _
                                 New Globalization.NumberFormatInfo, mFlatValue) Then
                Return mFlatValue
            Else
                Return mResult
            End If

        Catch objBexAppDel As BExApplication.DeleteMe
            Return "#NV"
        Catch nvCellError As NullReferenceException
            Return "#NV"
        Catch ex As IndexOutOfRangeException
            Return "#NV"
        Catch ex As ArgumentException
            Return "#NV"
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Function

#End Region

    Public Sub CloseWorkbook(ByVal iWorkbook As Object)
        Try
            ' The flush comes before the close, so entries written so far reach the listeners even
            ' if closing fails.
            Trace.Flush()
            BExExcelApplication.CloseWorkbook(iWorkbook)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closes a workbook by name through the add-in's CloseWorkbookVBA macro.
    ''' </summary>
    Public Shared Sub CloseWorkbookVBA(ByVal iWorkbookName As String)
        Try
            ExcelApplication.Run("BExAnalyzer.xla!CloseWorkbookVBA", _
                                 iWorkbookName)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the embedded EXCEL.EXE.manifest resource into the folder given by the application's
    ''' Path when no such file exists there yet. Any failure is swallowed, so SetExcel carries on
    ''' either way.
    ''' </summary>
    Private Sub CopyManifest()
        Dim mBuffer() As Byte
        Dim mResName As String = "EXCEL.EXE.manifest"
        Dim mFileName As String
        Try
            mFileName = CStr(pApplicationObject.Path & "\" & mResName)
            If Not IO.File.Exists(mFileName) Then
                Dim mFileStream As IO.FileStream
                Dim mAssembly As System.Reflection.Assembly
                Dim mManifest As IO.Stream
                mAssembly = System.Reflection.Assembly.GetExecutingAssembly()
                mManifest = mAssembly.GetManifestResourceStream(mResName)
                mFileStream = IO.File.Create(mFileName)
                ' ReDim with an upper bound of n creates n+1 elements. For a 1,000-byte resource
                ' the buffer has 1,001 elements, and the Write call with Length-1 writes exactly
                ' 1,000 bytes.
                ReDim mBuffer(CType(mManifest.Length, Int32))
                mManifest.Read(mBuffer, 0, CInt(mManifest.Length))
                mFileStream.Write(mBuffer, 0, mBuffer.Length - 1)
                mFileStream.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Passes iCount and mArray to the CreateArray macro and returns mArray afterwards. After a
    ''' COMException it traces, sleeps 500 ms and returns whatever mArray holds, which is Nothing if
    ''' the macro never ran.
    ''' </summary>
    Friend Overloads Shared Function CreateArray(ByVal iCount As Integer) As Object
        Dim mArray() As Object
        Try
            ExcelApplication.Run("BExAnalyzer.xla!CreateArray", iCount, mArray)
        Catch ex As COMException
            Trace.WriteLine("BExConnect.GetShape 01: " + ex.ErrorCode.ToString())
            Threading.Thread.Sleep(500)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
        Return mArray
    End Function

    ''' <summary>
    ''' The order of these steps matters, as the comments below explain.
    ''' </summary>
    Friend Overloads Shared Sub Dispose()
        BExUserSettings.Save()
        psBar = Nothing
        psRegKey = Nothing
        ' This has to run while pApplicationObject is still set, because the IsAddin setter
        ' reaches Excel through ExcelApplication.
        If psIsAddinStart <> psIsAddinCurrently Then IsAddin = psIsAddinCurrently
        ' Connect still returns this instance at this point. Once psConnect is cleared two lines
        ' below, this reference could no longer be reached.
        Connect.pApplicationObject = Nothing
        Trace.WriteLine("BExConnect.Dispose: Disposing BExConnect")
        Trace.Flush()
        psConnect = Nothing
        BExStatusBar.Dispose()
        ' After this call the Trace class has no listeners, so the trace lines below are not
        ' written anywhere.
        System.Diagnostics.Trace.Listeners.Clear()
        ' Forces a collection and waits for finalizers, so objects released above are finalized
        ' before Dispose returns.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Trace.WriteLine("BExConnect.Dispose: Finsished all the Disposing stuff")
        Trace.Flush()
    End Sub


    ''' <summary>
    ''' Passes itFormats to the add-in's FormatRanges macro unchanged. Failures are reported.
    ''' </summary>
    Friend Shared Sub FormatRanges(ByVal iWorkbookName As String, ByVal iWorksheetName As String, _
                                       ByVal iRangeAddress As String, ByVal itFormats As Object)
        Try
            ExcelApplication.Run("BExAnalyzer.xla!FormatRanges", _
                                 iWorkbookName, iWorksheetName, iRangeAddress, itFormats)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Has no error handling, so a failed lookup or F4 value help call throws back to the COM
    ''' caller.
    ''' </summary>
    Public Sub F4ValueHelp(ByVal iWorkbookName As String, ByVal iSheetName As String, ByVal iRangeAddress As String)
        With BExExcelApplication.BExApplication(iWorkbookName)
            .RaiseF4ValueHelp(iSheetName, iRangeAddress)
        End With
    End Sub

    ''' <summary>
    ''' Retries the GetShape macro after a 500 ms pause whenever it raises a COMException. mCounter
    ''' counts failed attempts and equals 2 only once, so the "counter expired" message is raised at
    ''' most once, on the second failure.
    ''' </summary>
    Friend Overloads Shared Function GetShape(ByVal iName As String, ByVal iWorkbookName As String) As Object
        Dim mCounter As Integer
        Dim mReturnValue As Object
        Do
            Try
                mReturnValue = ExcelApplication.Run("BExAnalyzer.xla!GetShape", iName, iWorkbookName)
                Exit Do
            Catch ex As COMException
                Trace.WriteLine("BExConnect.GetShape 01: " + ex.ErrorCode.ToString())
                Threading.Thread.Sleep(500)
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
            mCounter += 1
            If mCounter = 2 Then BExXMessage.RaiseXMessage(New Exception("BExConnect : GetShape - counter expired"))
        Loop
        Return mReturnValue
    End Function

    ''' <summary>
    ''' Shared target of both unhandled-exception handlers registered in SetExcel.
    ''' </summary>
    Private Sub HandleUnhandledException(ByVal iException As Exception)
        BExXMessage.RaiseXMessage(iException)
    End Sub

    Public Sub HookStatusBar()
        BExStatusBar.Hook()

    End Sub

    ''' <summary>
    ''' Hands the icon name, together with the wrapper for the active workbook, to
    ''' BExThreads.Process.
    ''' </summary>
    Public Sub IconCLicked(ByVal iIconName As String)
        BExThreads.Process(iIconName, _
                           BExExcelApplication.BExApplication(CStr(ExcelApplication.ActiveWorkbook.Name)))
    End Sub

    Friend Shared Sub InsertShape(ByVal iShape As Object)
        ExcelApplication.Run("BExAnalyzer.xla!InsertShape", iShape)
    End Sub

    ''' <summary>
    ''' A NullReferenceException, which occurs when no application is stored, and a COM failure are
    ''' only traced. Anything else is reported.
    ''' </summary>
    Friend Overloads Shared Sub InvokeHookStatusBar()
        Try
            ExcelApplication.Run("BExAnalyzer.xla!HookStatusBar")
        Catch ex As NullReferenceException
            Trace.WriteLine("BExConnect.InvokeHookStatusBar: " + ex.Message)
        Catch ex As COMException
            Trace.WriteLine("BExConnect.InvokeHookStatusBar: " + ex.Message)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    Friend Shared Sub Logon()


        LogOnInternal()
    End Sub

    ''' <summary>
    ''' Logs on only when CommunicationFactory is not already connected, and times the logon for the
    ''' performance counter. A back end that fails the component version check is logged off again
    ''' at once. Only a back end that passes the check gets its themes loaded.
    ''' </summary>
    Private Shared Sub LogOnInternal()
        Dim mQCShipment As Int64

        ' DB: 02.09.2005
        ' DB: We removed the statistic entry for singed in
        Try
            If Not Communication.CommunicationFactory.Connected Then


                ' When already connected, this line is skipped and mQCShipment stays 0. The trace
                ' at the end then prints the raw current ticks scaled, not an elapsed time.
                mQCShipment = Now.Ticks
                ' DB: 23.02.2005
                Communication.CommunicationFactory.LogOn(BExUserSettings.LogOnWithGUIAttached, _
                                    ExcelApplication.Hwnd, BExUserSettings.CollectStatisticInformation)


                If Communication.CommunicationFactory.Connected Then Trace.WriteLine( _
                        "BExConnect.LogOnInternal: Logged on Gui attached " + _
                        Communication.CommunicationFactory.SAPConnection.IsGUIAttached.ToString())
                ' The counter is incremented with the elapsed ticks even when the logon did not
                ' connect.
                BExPerformanceCounter.IncreaseLogOn(Now.Ticks - mQCShipment)
                If Communication.CommunicationFactory.Connected Then
                    If Not Communication.CommunicationFactory.CheckComponentVersion( _
                                Communication.Application.BW_Front_End, Nothing) Then
                        Communication.CommunicationFactory.LogOff()

                        Trace.WriteLine("BExConnect.LogOn: " + CStr((Now.Ticks - mQCShipment) / 1000000.0))
                        Exit Sub
                    Else

                        BExThemes.LoadFromBackend()

                    End If
                End If
            End If

            Trace.WriteLine("BExConnect.LogOn: " + CStr((Now.Ticks - mQCShipment) / 1000000.0))

        Catch fs As Communication.BExSAPConnection.ForeignSystem
            MsgBox(BExAddInTexts.TheSystemIsNotABWSystem, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
        Catch objBexApp As BExApplication.BExConnectionLostException
            BExTools.ShowServerErrorBox(objBexApp)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try

    End Sub

    Public Sub MenuAbout()
        BExMenu.About()
    End Sub

    Public Sub MenuHelp()
        BExMenu.Help()
    End Sub

    Public Sub MenuItem(ByVal iIndex As Integer)
        BExMenu.MenuItem(iIndex)
    End Sub

    Public Sub MenuRefresh()
        ' Join blocks the calling thread until the refresh queued on BExThreads has finished on
        ' BackEndThread.
        BExThreads.Process(New BExThreads.Sub(AddressOf BExMenu.Refresh))
        BExThreads.BackEndThread.Join()
    End Sub

    ''' <summary>
    ''' Removes the path from iFileName, makes every window of that workbook visible, optionally
    ''' applies the variables for precalculation, and then refreshes while blocking the caller.
    ''' </summary>
    Public Sub MenuRefreshPrecalc(ByVal iVariables As Object, ByVal iFileName As String)
        ' Due to a change in Excel 2000, the QualifiedWorkbookName is without path
        Dim mIndex As Int32 = iFileName.LastIndexOf("\") + 1
        iFileName = iFileName.Substring(mIndex)
        With (BExExcelApplication.BExApplication(iFileName))
            Dim mCount As Int32 = CType(.Workbook.windows.count, Integer)
            ' Excel's Windows collection starts at 1, so the loop runs from 1 to Count.
            For mW As Int32 = 1 To mCount
                Trace.WriteLine("BExExcelApplication - OpenWorkbookOpenTheSavedWorkbook ---- Windows visible is set to true")
                .Workbook.windows(mW).Visible = True
            Next
        End With

        If iVariables IsNot Nothing Then
            ' Variables go to the active workbook, not to iFileName's workbook. With no active
            ' workbook, the method returns before the refresh.
            If ExcelApplication.ActiveWorkbook Is Nothing OrElse ActiveWorkbookName = "" Then Exit Sub

            With BExExcelApplication.BExApplication(ActiveWorkbookName)
                ' Precalculation is set before SetVariables, so the variables are applied with
                ' that flag already on.
                .Precalculation = True
                .SetVariables(CType(iVariables, System.Data.DataTable))
            End With
        End If
        BExThreads.Process(New BExThreads.Sub(AddressOf BExMenu.Refresh))
        BExThreads.BackEndThread.Join()
    End Sub

    Public Sub MenuNewBlankWorkbook()
        BExMenu.NewBlankWorkbook()
    End Sub

    Public Sub MenuOpenHistory(ByVal iIndex As Integer)
        ' History entries are offset by 2: iIndex 3 reads QueryHistory(1). A Nothing entry is
        ' replaced by a new QueryDescription through If.
        Dim mQueryDescription As QueryDescription = _
            CType(If(BExUserSettings.QueryHistory(iIndex - 2), New QueryDescription), QueryDescription)
        BExMenu.OpenHistory(mQueryDescription)
    End Sub

    Public Sub MenuOpenQuery()
        BExMenu.OpenQuery("", "")
    End Sub

    Public Sub MenuOpenWorkbook()
        BExMenu.OpenWorkbook("")
    End Sub

    Public Sub MenuToolsPlanningWorkbench()
        BExMenu.OpenPlanningWorkbench()
    End Sub


    Public Sub MenuSaveExistingWorkbook()
        BExMenu.SaveExistingWorkbook()
    End Sub

    Public Sub MenuSaveNewWorkbook()
        BExMenu.SaveNewWorkbook()
    End Sub

    Public Sub MenuSaveView()
        BExMenu.SaveView()
    End Sub

    Public Sub MenuServerConnection()
        BExMenu.ServerConnection()
    End Sub

    Public Sub MenuServerInformation()
        BExMenu.ServerInformation()
    End Sub

    Public Sub MenuToolsBroadcaster()
        Try
            ' Exits quietly unless there is a connection, an active workbook, and a wrapper for it
            ' that was loaded from the server. Only then is the Broadcaster started with that
            ' workbook's ID.
            If Not Communication.CommunicationFactory.Connected Then Exit Sub
            If ExcelApplication.ActiveWorkbook Is Nothing Then Exit Sub
            If Not BExExcelApplication.BExApplication(CStr(ExcelApplication.ActiveWorkbook.Name)).LoadedFromServer Then Exit Sub
            BExTools.StartBroadcaster(BExExcelApplication.BExApplication(CStr(ExcelApplication.ActiveWorkbook.Name)).WorkbookID)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    Public Sub MenuToolsPDF()
        BExMenu.ViewToPDF()
    End Sub

    ''' <summary>
    ''' When there is no active workbook, no wrapper or no active data provider, the Query Designer
    ''' starts with an empty query ID, and mGenUniId is still Nothing. Otherwise it gets the active
    ''' provider's query and GenUniId.
    ''' </summary>
    Public Sub MenuToolsQueryDesigner()
        Dim mApplication As BExExcelApplication
        Dim mGenUniId As String
        Try
            Dim mQueryID As String
            If ActiveWorkbookName <> "" Then
                mApplication = BExExcelApplication.BExApplication(ActiveWorkbookName)

            End If
            If mApplication Is Nothing _
            Then
                mQueryID = ""
            ElseIf mApplication.ActiveDataProvider Is Nothing Then
                mQueryID = ""
            ElseIf mApplication.ActiveDataProvider Is Nothing Then
                mQueryID = ""
                mGenUniId = ""
            Else
                mQueryID = mApplication.ActiveDataProvider.Query
                mGenUniId = mApplication.ActiveDataProvider.GenUniId
            End If
            BExTools.StartQueryDesigner(mQueryID, mGenUniId)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    Public Sub MenuToolsReportDesigner()

        Dim mApplication As BExExcelApplication
        ' A new view ID is generated on every call but used only when the workbook has an active
        ' item.
        Dim mViewID As String = "PDF_" & BExGUID.GetGuid25()
        '#Save Query Views befor sending workbook to Report Designer
        If ActiveWorkbookName <> "" Then
            mApplication = BExExcelApplication.BExApplication(ActiveWorkbookName)

            If mApplication IsNot Nothing Then
                If mApplication.ActiveItem IsNot Nothing Then
                    ' The view is saved under the generated ID before the designer starts, so the
                    ' designer is given a view that exists. The SaveView call is outside the Try,
                    ' so its exceptions reach the caller.
                    mApplication.ActiveDataProvider.SaveView(mViewID, mApplication.ActiveDataProvider.Request.Properties.QueryDescription, False)
                    Try
                        Trace.WriteLine("BExConnect.MenuToolsReportDesigner: Start RD with QV " + mViewID)
                        Trace.Flush()
                        BExTools.StartReportDesigner(mViewID)
                    Catch ex As Exception
                        BExXMessage.RaiseXMessage(ex)
                    End Try
                Else
                    BExTools.StartReportDesigner("")
                End If
            Else
                BExTools.StartReportDesigner("")
            End If
        Else
            BExTools.StartReportDesigner("")

        End If
    End Sub

    Public Sub MenuToolsWebAnalyzer()
        BExMenu.WebAnalyzer()
    End Sub

    Public Sub MenuToolsWebApplicationDesigner()
        Try
            BExTools.StartWebApplicationDesigner()
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    Public Sub MenuTrace()
        BExMenu.EnableTrace()
    End Sub

    Public Sub OnOpen(ByVal iWorkbook As Object)
        Try
            ' For every workbook except the add-in itself, the empty With block only evaluates
            ' BExExcelApplication.BExApplication for the workbook's name. Only the effect of that
            ' call matters, since its result is never used.
            If Not iWorkbook.name = cBExAnalzyer Then
                With BExExcelApplication.BExApplication(CStr(iWorkbook.Name))
                End With
            End If
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub


    Public Sub OpenWorkbook(ByVal iWorkbookId As String)
        BExMenu.OpenWorkbook(iWorkbookId)
    End Sub

    Public Sub OpenQuery(ByVal iId As String)
        ' Builds the open request from the technical name and the query object type, and passes
        ' empty strings for the other two arguments.
        Dim mObjectInformation As New dramevel.bi.et.BExOpenSaveServices.OSObjectInformation With {.ObjTechName = iId, .ObjType = common.BExObjects.BExObjectType.Query}
        BExExcelApplication.OpenQuery(mObjectInformation, "", "")
    End Sub

    ''' <summary>
    ''' Registered with Windows Forms' ThreadException in SetExcel, and routes to the same handler
    ''' as the AppDomain one.
    ''' </summary>
    Private Sub OnGuiUnhandledException(ByVal iSender As Object, _
                                        ByVal iEventArgs As System.Threading.ThreadExceptionEventArgs)
        HandleUnhandledException(iEventArgs.Exception())
    End Sub

    ''' <summary>
    ''' Friend, so only code in this assembly can handle it. RaiseWorkbookBeforeSave is the
    ''' COM-visible way to raise it.
    ''' </summary>
    Friend Event BeforeSave(ByVal iWorkbookName As String)

    Public Sub RaiseWorkbookBeforeSave(ByVal iWorkbookName As String)
        RaiseEvent BeforeSave(iWorkbookName)
    End Sub

    ''' <summary>
    ''' Reads a value under a fixed key in HKEY_CURRENT_USER, opened read-only. A missing key gives
    ''' an empty string. A missing value makes GetValue return Nothing, so ToString throws; the
    ''' general handler reports that and also returns an empty string.
    ''' </summary>
    Friend Shared Function RegistryGet(ByVal iSubKeyName As String) As String
        Dim mRegKey As RegistryKey
        Dim mKey As String = "Software\SAP\BEx\Analyzer"
        Try
            mRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(mKey, False)
            If mRegKey Is Nothing Then Return ""
            Return mRegKey.GetValue(iSubKeyName).ToString()
        Catch ex As Security.SecurityException
            Trace.WriteLine("BExConnect.RegistrySet: " + ex.Message)
            Return ""
        Catch ex As UnauthorizedAccessException
            Trace.WriteLine("BExConnect.RegistrySet: " + ex.Message)
            Return ""
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' Opens or creates a subkey named after iSubKeyName under HKEY_CLASSES_ROOT and stores
    ''' iSubKeyValue there. Security or access denials are only traced, because writing to that hive
    ''' can be refused.
    ''' </summary>
    Private Shared Sub RegistrySet(ByVal iSubKeyName As String, ByVal iSubKeyValue As String)
        Dim mRegKey As RegistryKey
        Dim mKey As String = "SAP.BusinessExplorer.Analyzer\" & iSubKeyName
        Try
            mRegKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(mKey, True)
            If mRegKey Is Nothing Then
                Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(mKey)
                mRegKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(mKey, True)
            End If
            mRegKey.SetValue("", iSubKeyValue)
        Catch ex As Security.SecurityException
            Trace.WriteLine("BExConnect.RegistrySet: " + ex.Message)
        Catch ex As UnauthorizedAccessException
            Trace.WriteLine("BExConnect.RegistrySet: " + ex.Message)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Has no error handling. Failures of the RenderBorders macro reach the caller.
    ''' </summary>
    Friend Overloads Shared Sub RenderBorders(ByVal iWorkBookName As String, ByVal iWorksheetName As String, ByVal iAddress() As String)
        ExcelApplication.Run("BExAnalyzer.xla!RenderBorders", iWorkBookName, iWorksheetName, iAddress)
    End Sub

    ''' <summary>
    ''' Runs any macro named by iFunction with no arguments and no error handling.
    ''' </summary>
    Friend Shared Sub Run(ByVal iFunction As String)
        ExcelApplication.Run(iFunction)
    End Sub


    Public Sub RunQuery(ByVal iQuery As String)


        Dim mObjectInformation As New dramevel.bi.et.BExOpenSaveServices.OSObjectInformation With {.ObjTechName = iQuery, .ObjType = common.BExObjects.BExObjectType.Query}
        BExExcelApplication.OpenQuery(mObjectInformation, "", "")

    End Sub

    ''' <summary>
    ''' Opens the workbook by ID with False and an empty string as the second and third arguments.
    ''' </summary>
    Public Sub RunWorkbook(ByVal iWbid As String)
        BExExcelApplication.OpenWorkbook(iWbid, False, "")

    End Sub

    ''' <summary>
    ''' Calls the add-in's SelectPicture macro. After a COMException it traces and waits 500 ms, but
    ''' does not retry.
    ''' </summary>
    Friend Shared Sub SelectShape(ByVal iWorkbookName As String, _
                                  ByVal iSheetName As String, _
                                  ByVal iShapeName As String)
        Try
            ExcelApplication.Run("BExAnalyzer.xla!SelectPicture", iWorkbookName, iSheetName, iShapeName)
        Catch ex As COMException
            Trace.WriteLine("BExConnect.GetShape 01: " + ex.ErrorCode.ToString())
            Threading.Thread.Sleep(500)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Labels the caller leaves out go to the SetBalloonText macro as empty strings.
    ''' </summary>
    Friend Shared Sub SetBalloonText(Optional ByVal iLabel1 As String = "", _
                                             Optional ByVal iLabel2 As String = "", _
                                             Optional ByVal iLabel3 As String = "", _
                                             Optional ByVal iHeading As String = "")
        ExcelApplication.Run("BExAnalyzer.xla!SetBalloonText", iLabel1, iLabel2, iLabel3, iHeading)
    End Sub

    ''' <summary>
    ''' Unlike the similar wrappers, this one traces and then rethrows, so the caller sees the
    ''' failure.
    ''' </summary>
    Friend Shared Sub SetColor(ByVal iWorkbookName As String, ByVal iColorIndex As Integer, ByVal iRGB As Double)
        Try
            ExcelApplication.Run("BExAnalyzer.xla!SetColor", _
                         iWorkbookName, iColorIndex, iRGB)
        Catch ex As Exception
            Trace.WriteLine("BExConnect.SetColor01: " + ex.Message)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Hands an existing COM connection object to CommunicationFactory in place of an interactive
    ''' logon.
    ''' </summary>
    Public Sub SetConnectionFromHandle(ByVal iComConnection As Object)


        Communication.CommunicationFactory.LogOnCOM(iComConnection)
    End Sub

    ''' <summary>
    ''' Attaches this instance to Excel. It shows the splash screen, stores the application object,
    ''' registers the exception handlers, runs the one-time setup on the first call, sets up the
    ''' toolbars, waits for the splash thread, captures the add-in state and hides the splash. It
    ''' returns True on success. If anything throws, it reports the exception and returns the
    ''' default False.
    ''' </summary>
    Public Function SetExcel(ByVal iExcel As Object) As Boolean

        Dim mStartTicks As Int64 = Now.Ticks
        ' DB: The next line of code avoids multible logons
        If psAlreadyInstantiated AndAlso psConnect IsNot Me Then Return False

        Try
            Dim mThisAssembly As System.Reflection.Assembly
            Dim mVersion As FileVersionInfo
            Dim mImageList As Object
            mThisAssembly = System.Reflection.Assembly.GetExecutingAssembly()
            mVersion = Nothing
            mVersion = FileVersionInfo.GetVersionInfo(mThisAssembly.Location)
            BExControls.BExSplashScreen.ShowSplashScreen(BExControls.BExApps.Analyzer, mVersion, "")
            ' Both shared image lists are read only for what their getters do on access. The
            ' stored value is replaced right away.
            mImageList = BExSharedImageList.LargeImageList
            mImageList = BExSharedImageList.SmallImageList

            ' Stored before anything below uses ExcelApplication, because that property returns
            ' this field through psConnect.
            pApplicationObject = iExcel

            'DB:25.02.2005
            ' DB: Add the AppDomain exception handler
            Dim mCurrentAppDomain As AppDomain = AppDomain.CurrentDomain
            ' The handlers are added on every call to SetExcel.
            AddHandler mCurrentAppDomain.UnhandledException, _
                       AddressOf AppDomainUnhandledException
            ' DB: Add the GUI thread exception handler
            AddHandler System.Windows.Forms.Application.ThreadException, _
                       AddressOf OnGuiUnhandledException

            If Not psAlreadyCalled Then
                psAlreadyCalled = True
                ' CreateSpecificCulture is used here. ExcelApplication later sets the same culture
                ' again on each access.
                Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en-US")
                ' Excel's version is compared late-bound with 10, so the manifest is copied only
                ' for versions above 10.
                If iExcel.Version > 10 Then CopyManifest()

                Try
                    'DB 20041018
                    ' These lines of code may not optimal for application servers.
                    RegistrySet("ApolloPath", CStr(ExcelApplication.Workbooks(cBExAnalzyer).path))
                Catch ex As Security.SecurityException
                    Trace.WriteLine("BExConnect.SetExcel: " + ex.Message)
                Catch ex As UnauthorizedAccessException
                    Trace.WriteLine("BExConnect.SetExcel: " + ex.Message)
                Catch ex As COMException
                    Trace.WriteLine("BExConnect.SetExcel: " + ex.Message)
                End Try

                BExStatusBar.Initialize()

            End If

            ' Toolbars are attached and adjusted on every successful call, not only the first one.
            BExMenu.AttachToolbar()
            BExMenu.AdjustToolbars(False)

            ' Waits for the splash thread's work, including its CommunicationFactory.DoInit call,
            ' to finish before continuing.
            If psSplashThread.IsAlive Then
                psSplashThread.Join()
            End If
            psSplashThread = Nothing

            ' The state captured here is what Dispose compares psIsAddinCurrently against when
            ' deciding whether to change the add-in's installed state.
            psIsAddinStart = IsAddin
            psIsAddinCurrently = psIsAddinStart
            Trace.WriteLine("ListSeparator: " & ListSeparator)

            BExControls.BExSplashScreen.HideSplashScreen()
            ExcelApplication.screenupdating = True

            Return True
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' iValue is ByRef, but Application.Run receives it as a plain argument.
    ''' </summary>
    Friend Shared Sub SetRange(ByVal iRange As Object, ByRef iValue As Object)
        Try
            ExcelApplication.Run("BExAnalyzer.xla!SetRange", iRange, iValue)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Invalid COM object, COM and null-reference failures are only traced. Any other exception
    ''' type reaches the caller.
    ''' </summary>
    Friend Shared Sub SetStatusBar(ByVal iString As String)
        Try
            ExcelApplication.Run("BExAnalyzer.xla!SetStatusBar", iString)
        Catch ex As InvalidComObjectException
            Trace.WriteLine("BExConnect.SetStatusBar1: " + ex.Message)
        Catch ex As COMException
            Trace.WriteLine("BExConnect.SetStatusBar2: " + ex.Message)
        Catch ex As NullReferenceException
            Trace.WriteLine("BExConnect.SetStatusBar3: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the invoker object to the add-in's ShowForm macro. Failures are reported.
    ''' </summary>
    Friend Shared Sub ShowForm(ByVal iInvoker As BExInvoker)
        Try
            ExcelApplication.Run("BExAnalyzer.xla!ShowForm", iInvoker)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on psSplashThread. It reads this assembly's file version and calls
    ''' CommunicationFactory.DoInit. Failures are reported and rethrown on that thread.
    ''' </summary>
    Private Shared Sub ShowSplash()
        Dim mThisAssembly As System.Reflection.Assembly
        Dim mVersion As FileVersionInfo

        mThisAssembly = System.Reflection.Assembly.GetAssembly(GetType(BExConnect))
        mVersion = Nothing
        Try

            mVersion = FileVersionInfo.GetVersionInfo(mThisAssembly.Location)
            Communication.CommunicationFactory.DoInit()
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
            Throw ex
        End Try
    End Sub

    Public Sub WriteToTrace(ByVal iTextLine As String, Optional ByVal iTimeStamp As Boolean = False)
        ' Adds the "XLA: " prefix, then either the time in hh:mm:ss followed by a space, or a tab
        ' followed by a space, before the text.
        Trace.WriteLine("XLA: " & IIf(iTimeStamp, Format(Now, "hh:mm:ss") & " ", vbTab & " ") & iTextLine)
    End Sub

#Region "BEx to Upgrade"  'nav063

#Region "Methods"

    ''' <summary>
    ''' Without icharName, it returns the range of the first item whose name contains "ITEM_GRID_"
    ''' plus the query ID. With icharName, it looks for "ITEM_NAVBLOCK_" plus the query ID, "_" and
    ''' the characteristic. InStr compares case-insensitively and any position above 0 counts as a
    ''' match. If no item matches, the function ends without a Return and yields Nothing.
    ''' </summary>
    Public Function SAPBEXgetResultRangeByID(ByVal iWorkbookName As String, ByVal iqueryID As String, Optional ByVal icharName As String = "") As Object
        Dim mItem As BExExcelItem
        With Application(iWorkbookName)

            If icharName = "" Then
                For Each mItem In .Items
                    If InStr(mItem.Name, "ITEM_GRID_" & iqueryID, CompareMethod.Text) Then
                        Return mItem.Range
                    End If
                Next
            Else
                For Each mItem In .Items
                    If InStr(mItem.Name, "ITEM_NAVBLOCK_" & iqueryID & "_" & icharName, CompareMethod.Text) Then
                        Return mItem.Range
                    End If
                Next
            End If
        End With
    End Function

    Public Function SAPBEXgetWorkbookID(ByVal iWorkbookName As String) As String
        Try
            ' Any exception, including a Nothing result from Application, yields an empty string.
            Return Application(iWorkbookName).WorkbookID
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Opens the workbook and ends without a Return, so the caller always receives Nothing.
    ''' </summary>
    Public Function SAPBEXreadWorkbook(ByVal iWorkbookID As String) As String
        BExMenu.OpenWorkbook(iWorkbookID)
    End Function

    ''' <summary>
    ''' Finds the navigation block under iAtCell and returns its dimension's filter through the
    ''' ByRef arguments. The result is -1 when the cell is not in a navigation block, and 0
    ''' otherwise, because the function ends without a Return.
    ''' </summary>
    Public Function SAPBEXgetFilterValue(ByVal iWorkbookName As String, ByRef iIntValue As String, ByRef iHierValue As String, Optional ByVal iAtCell As Object = Nothing) As Integer
        Dim mDataProvider As BExDataProvider
        Dim mItem As BExExcelItem
        Dim mBexApp As BExExcelApplication
        Dim mDimension As BExDimension

        mBexApp = Application(iWorkbookName)

        mItem = Me.GetItemByRange(iWorkbookName, iAtCell)
        Try
            With CType(mItem, BExItemNavBlock)
                mDataProvider = .DataProvider
                ' The dimension name is whatever follows the first "_" at or after index 21. For
                ' "ITEM_NAVBLOCK_Q000001_CHAR1", that underscore is at index 21, so the name is
                ' "CHAR1".
                mDimension = mDataProvider.Request.Dimensions(.Name.Substring(.Name.IndexOf("_", 21) + 1))
            End With
        Catch ex As Exception
            Trace.WriteLine("Upgrade Service : SAPBEXgetFilterValue : Item cannot be cast to Navigation Block Item: Invalid Cell")
            Return -1
        End Try

        ' With more than one filter, both outputs become "*". Otherwise the filter text, cut off
        ' at 1000 characters, is returned, plus the first filter's High value when a hierarchy is
        ' active.
        If mDimension.Filters.Count > 1 Then
            iIntValue = "*"
            iHierValue = "*"
        Else
            iIntValue = mDimension.GetFilterText(1000)
            If mDimension.HierarchyActive Then
                iHierValue = mDimension.Filters(0).High
            Else
                iHierValue = ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Replaces the navigation block dimension's filters with a single value and hierarchy node,
    ''' then synchronizes and updates the frontend. It returns -1 for a cell outside a navigation
    ''' block, 700 when setting the value or refreshing fails, and 0 otherwise, because the function
    ''' ends without a Return.
    ''' </summary>
    Public Function SAPBEXsetFilterValue(ByVal iWorkbookName As String, ByVal iIntValue As String, ByVal iHierValue As String, Optional ByVal iAtCell As Object = Nothing) As Integer
        Dim mFilters As Collections.ArrayList = New Collections.ArrayList
        Dim mFiltervalue As BExFilters.BexFilterDescription
        Dim mDataProvider As BExDataProvider
        Dim mItem As BExExcelItem
        Dim mBexApp As BExExcelApplication
        Dim mDimension As BExDimension
        Dim mBexExecuter As BExThreads.BExExecuter

        mBexApp = Application(iWorkbookName)
        mItem = Me.GetItemByRange(iWorkbookName, iAtCell)
        Try
            With CType(mItem, BExItemNavBlock)
                mDataProvider = .DataProvider
                mDimension = mDataProvider.Request.Dimensions(.Name.Substring(.Name.IndexOf("_", 21) + 1))
            End With
        Catch ex As Exception
            Trace.WriteLine("Upgrade Service : SAPBEXsetFilterValue : Item cannot be cast to Navigation Block Item: Invalid Cell")
            Return -1
        End Try

        Try
            mFiltervalue.Value = iIntValue
            mFiltervalue.NodeName = iHierValue
            mFilters.Add(mFiltervalue)
            mBexExecuter = New BExThreads.ProcessSetFilterValuesExecuter(mDimension.Filters, mFilters, "", False)
            ' The executer runs synchronously here, so the frontend update below sees the new
            ' filter.
            mBexExecuter.Execute()

            mBexApp.Synchronize = True
            mBexApp.FrontendUpdate(False, False)
        Catch ex As Exception
            Trace.WriteLine("Upgrade Service : SAPBEXsetFilterValue : Could not set the filter value/Problems in Refresh")
            Trace.WriteLine(ex.Message)
            Trace.WriteLine(ex.StackTrace)
            Return CInt(700)
        End Try
    End Function

    ''' <summary>
    ''' Maps the dimension's axis to 2 for columns, 1 for rows and 0 for free. Any other axis leaves
    ''' iCurrentState unchanged. The return value is -1 for an invalid cell and 0 otherwise.
    ''' </summary>
    Public Function SAPBEXgetDrillState(ByVal iWorkbookName As String, ByRef iCurrentState As Integer, Optional ByVal iAtCell As Object = Nothing) As Integer
        Dim mDataProvider As BExDataProvider
        Dim mItem As BExExcelItem
        Dim mBexApp As BExExcelApplication
        Dim mDimension As BExDimension

        mBexApp = Application(iWorkbookName)
        mItem = Me.GetItemByRange(iWorkbookName, iAtCell)
        Try
            With CType(mItem, BExItemNavBlock)
                mDataProvider = .DataProvider
                mDimension = mDataProvider.Request.Dimensions(.Name.Substring(.Name.IndexOf("_", 21) + 1))
            End With
        Catch ex As Exception
            Trace.WriteLine("Upgrade Service : SAPBEXgetDrillState : Invalid Cell")
            Return -1
        End Try
        Select Case mDimension.Axis
            Case BExDimension.BExAxis.Columns
                iCurrentState = 2
            Case BExDimension.BExAxis.Rows
                iCurrentState = 1
            Case BExDimension.BExAxis.Free
                iCurrentState = 0
        End Select
        Return CInt(0)
    End Function

    ''' <summary>
    ''' Uses the same state codes as SAPBEXgetDrillState: 0 moves the dimension to free, 1 to rows
    ''' and 2 to columns. Any other value runs no executer, but the workbook is still synchronized
    ''' and updated. The result is -1 for an invalid cell, 700 on failure and 0 otherwise.
    ''' </summary>
    Public Function SAPBEXsetDrillState(ByVal iWorkbookName As String, ByVal iNewState As Integer, Optional ByVal iAtCell As Object = Nothing) As Integer
        Dim mDataProvider As BExDataProvider
        Dim mItem As BExExcelItem
        Dim mBexApp As BExExcelApplication
        Dim mDimension As BExDimension
        Dim mBexExecuter As BExThreads.BExExecuter

        mBexApp = Application(iWorkbookName)
        mItem = Me.GetItemByRange(iWorkbookName, iAtCell)
        Try
            With CType(mItem, BExItemNavBlock)
                mDataProvider = .DataProvider
                mDimension = mDataProvider.Request.Dimensions(.Name.Substring(.Name.IndexOf("_", 21) + 1))
            End With
        Catch ex As Exception
            Trace.WriteLine("Upgrade Service : SAPBEXgetDrillState : Invalid Cell")
            Return -1
        End Try
        Try
            Select Case iNewState
                Case 0
                    mBexExecuter = New BExThreads.ProcessExpandExecuter(mDimension, BExDimension.BExAxis.Free, "")
                    mBexExecuter.Execute()
                Case 1
                    mBexExecuter = New BExThreads.ProcessExpandExecuter(mDimension, BExDimension.BExAxis.Rows, "")
                    mBexExecuter.Execute()
                Case 2
                    mBexExecuter = New BExThreads.ProcessExpandExecuter(mDimension, BExDimension.BExAxis.Columns, "")
                    mBexExecuter.Execute()
            End Select
            mBexApp.Synchronize = True
            mBexApp.FrontendUpdate(False, False)
        Catch ex As Exception
            Trace.WriteLine("Upgrade Service : SAPBEXgetDrillState : Errors during Setting the Drillstate")
            Trace.WriteLine(ex.Message)
            Return CInt(700)
        End Try

        Return CInt(0)
    End Function

    ''' <summary>
    ''' Returns the first item whose range intersects iRange according to Excel's Intersect. If no
    ''' item intersects, the function ends without a Return and yields Nothing.
    ''' </summary>
    Public Function GetItemByRange(ByVal iWorkbookName As String, ByVal iRange As Object) As BExExcelItem
        Dim mResult As Object
        Dim mItem As BExItem
        Dim mBexApp As BExExcelApplication
        mBexApp = Application(iWorkbookName)
        For Each mItem In mBexApp.Items
            mResult = mBexApp.Workbook.Application.Intersect(CType(mItem, BExExcelItem).Range, iRange)
            If Not (mResult Is Nothing) Then
                Return CType(mItem, BExExcelItem)
            End If
        Next
    End Function

#End Region

#End Region

#End Region

    ''' <summary>
    ''' Adapts a raw window handle to IWin32Window so Excel's main window can act as the owner of
    ''' Windows Forms dialogs.
    ''' </summary>
    Private Class WindowWrapper
        Implements System.Windows.Forms.IWin32Window

        Private pHwnd As IntPtr

        Public Sub New(ByVal iHandle As Integer)
            pHwnd = New IntPtr(iHandle)
        End Sub

        Public ReadOnly Property Handle() As IntPtr Implements System.Windows.Forms.IWin32Window.Handle
            Get
                Return pHwnd
            End Get
        End Property

        ''' <summary>
        ''' Resets the stored handle to the default (zero) IntPtr. It has no other effect.
        ''' </summary>
        Public Sub Dispose()
            pHwnd = Nothing
        End Sub
    End Class

    Friend Class AlreadyInstantiated
        Inherits Exception
    End Class

    ''' <summary>
    ''' Values assigned through the Cursor property and passed to Excel's Cursor.
    ''' </summary>
    Friend Enum MousePointer As Integer
        [Default] = -4143
        IBeam = 3
        NorthwestArrow = 1
        Wait = 2
    End Enum

End Class
