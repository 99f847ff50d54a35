' Defines a closed set of seven message severities as shared BExMessageType instances. They are
' ordered by enum value from Success (0) to Abort (6), so callers compare severities and test
' categories such as optional, critical or fatal instead of comparing strings. BExMessageGlobal
' gives the rest of the program two entry points. BExMsgBox hands a message collection to one
' lazily created BExMessagePopup, which is reused on every later call.
' BExMsgHandleFatalServerError tells the user that the server session ended and logs off while a
' connection is still open.
Option Strict On
Option Explicit On 
Imports System
Imports System.Windows.Forms

Imports dramevel.bi.et.common.BExMsg
Imports dramevel.bi.et.Communication

Namespace BExMsg

    ''' <summary>
    ''' The constructor is private, so only the seven shared instances below can exist, and each
    ''' property returns the same object on every call.
    ''' </summary>
    Public NotInheritable Class BExMessageType

        Public Shared ReadOnly Property Success() As BExMessageType
            Get
                Return smSuccess
            End Get
        End Property
        Public Shared ReadOnly Property Information() As BExMessageType
            Get
                Return smInformation
            End Get
        End Property
        Public Shared ReadOnly Property SystemMessage() As BExMessageType
            Get
                Return smSystemMessage
            End Get
        End Property
        Public Shared ReadOnly Property Warning() As BExMessageType
            Get
                Return smWarning
            End Get
        End Property
        Public Shared ReadOnly Property [Error]() As BExMessageType
            Get
                Return smError
            End Get
        End Property
        Public Shared ReadOnly Property XMessage() As BExMessageType
            Get
                Return smXMessage
            End Get
        End Property
        Public Shared ReadOnly Property Abort() As BExMessageType
            Get
                Return smAbort
            End Get
        End Property

        ''' <summary>
        ''' Compares by enum ordinal, so Error.IsGreater(Warning) is True because 4 &gt; 3. piOther
        ''' must not be Nothing, because its IntVal is read directly.
        ''' </summary>
        Public Function IsGreater(ByVal piOther As BExMessageType) As Boolean
            Return mEnumVal > piOther.IntVal
        End Function
        Public Function IsGreaterOrEqual(ByVal piOther As BExMessageType) As Boolean
            Return mEnumVal >= piOther.IntVal
        End Function
        Public Function IsEqual(ByVal piOther As BExMessageType) As Boolean
            Return mEnumVal = piOther.IntVal
        End Function
        Public Function IsLess(ByVal piOther As BExMessageType) As Boolean
            Return mEnumVal < piOther.IntVal
        End Function
        Public Function IsLessOrEqual(ByVal piOther As BExMessageType) As Boolean
            Return mEnumVal <= piOther.IntVal
        End Function

        ''' <summary>
        ''' These numbers set the severity order used by every comparison and category test in this
        ''' class. Renumbering them changes which types count as optional, critical or fatal.
        ''' </summary>
        Public Enum [Enum]
            Success = 0
            Information = 1
            SystemMessage = 2
            Warning = 3
            [Error] = 4
            XMessage = 5
            Abort = 6
        End Enum
        ''' <summary>
        ''' Lets callers branch on the type with Select Case instead of comparing instances one by
        ''' one.
        ''' </summary>
        Public Function AsEnum() As BExMessageType.[Enum]
            Return mEnumVal
        End Function


#Region " Attributes "
        ''' <summary>
        ''' Shared initialisers build one instance per type when the class is first used, and the
        ''' properties above hand out exactly these objects.
        ''' </summary>
        Private Shared smSuccess As BExMessageType = New BExMessageType("Success", BExMessageType.[Enum].Success)
        Private Shared smInformation As BExMessageType = New BExMessageType("Information", BExMessageType.[Enum].Information)
        Private Shared smSystemMessage As BExMessageType = New BExMessageType("SystemMessage", BExMessageType.[Enum].SystemMessage)
        Private Shared smWarning As BExMessageType = New BExMessageType("Warning", BExMessageType.[Enum].Warning)
        Private Shared smError As BExMessageType = New BExMessageType("Error", BExMessageType.[Enum].[Error])
        Private Shared smXMessage As BExMessageType = New BExMessageType("XMessage", BExMessageType.[Enum].XMessage)
        Private Shared smAbort As BExMessageType = New BExMessageType("Abort", BExMessageType.[Enum].Abort)

        Private mStringVal As String
        Private mEnumVal As BExMessageType.[Enum]
#End Region


#Region " Method "
        'return true, if the message type is optional
        'example: INFORMATIONS are optional, ERRORs are obligatory
        Public Function DisplayIsOptional() As Boolean
            ' Only Success (0) and Information (1) pass this test; Warning (3) gives False.
            Return CInt(AsEnum) <= BExMessageType.[Enum].Information
        End Function
        'return true, if the message type denotes a fatal error that terminates the server session
        Public Function IsFatalError() As Boolean
            ' True only for XMessage (5) and Abort (6).
            Return CInt(AsEnum) >= BExMessageType.[Enum].XMessage
        End Function
        'return true, if the message type denotes a critical error
        Public Function IsCriticalError() As Boolean
            ' True for Error, XMessage and Abort, so every fatal type is also critical.
            Return CInt(AsEnum) >= BExMessageType.[Enum].[Error]
        End Function
#End Region

#Region " Constructor "
        ''' <summary>
        ''' Private so that no instances beyond the shared ones can be created.
        ''' </summary>
        Private Sub New(ByVal piStringVal As String, ByVal piIntVal As BExMessageType.[Enum])
            mStringVal = piStringVal
            mEnumVal = piIntVal
        End Sub
#End Region

#Region " Properties "

#Region " Private "

        ''' <summary>
        ''' Gives the comparison methods access to the ordinal of the other instance.
        ''' </summary>
        Private ReadOnly Property IntVal() As Integer
            Get
                Return mEnumVal
            End Get
        End Property

#End Region

#End Region


    End Class


    '**************************************************************************************************************************
    '*
    '* Module			: BExMessageGlobal
    '*
    '**************************************************************************************************************************
    Public Module BExMessageGlobal

        '* Attributes *
        Private Const gcReportName As String = "RSOBJS_DIALOGTEXTS"
        ''' <summary>
        ''' Created on the first BExMsgBox call and kept for the life of the module, so later calls
        ''' show the same dialog instance again.
        ''' </summary>
        Private m_MessageBox As BExMessagePopup

        ''' <summary>
        ''' piFlagValue is ByRef. After the dialog closes it holds the checkbox state, but only when
        ''' piShowFlag is True; otherwise the caller's value stays unchanged.
        ''' </summary>
        Public Sub BExMsgBox( _
          ByVal piMessages As IBExMessages _
          , Optional ByVal piSummaryMessage As String = "" _
          , Optional ByVal piTitle As String = "" _
          , Optional ByVal piParentForm As Form = Nothing _
          , Optional ByVal piShowFlag As Boolean = False _
          , Optional ByVal piFlagText As String = "" _
          , Optional ByRef piFlagValue As Boolean = False _
          )

            If m_MessageBox Is Nothing Then
                m_MessageBox = New BExMessagePopup()
            End If

            m_MessageBox.Run(piMessages, piSummaryMessage, piTitle, piParentForm, piShowFlag, piFlagText, piFlagValue)

        End Sub

        Public Sub BExMsgHandleFatalServerError()
            Dim lText As String
            Dim lCaption As String

            ' Each text is looked up by number in the dialog text report, passing an English
            ' default text.
            lCaption = BExTextPool.BWTextReport(gcReportName, "904", "Critical Server Error")
            lText = BExTextPool.BWTextReport(gcReportName, "905", "The server session was terminated.") + vbCrLf _
              + BExTextPool.BWTextReport(gcReportName, "906", "The connection is being closed.")
            ' The message box is modal, so the logoff below happens only after the user has
            ' confirmed it.
            MsgBox(lText, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, lCaption)

            ' Guarded by Connected, so LogOff is attempted only while a connection is open.
            If CommunicationFactory.Connected Then
                CommunicationFactory.LogOff()
            End If

        End Sub

    End Module

End Namespace
