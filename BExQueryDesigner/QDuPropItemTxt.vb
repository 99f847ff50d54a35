' Property-grid text items. QDuPropItemNamedObject shows an IQDNamedObject by its Name and turns
' the edited text back into a value through CreateValue. QDuPropItemDate does the same for dates,
' but first checks the typed text on the server during the Validating event. ValidateDate sends
' the text as a member through an RFC call, collects server errors as messages, and returns the
' resulting text or Nothing; TextValidatingHandler turns that into a new Value or a cancelled
' validation. Both items show the pooled "(Different texts selected)" text for a multiple
' selection and map it back to the multiple marker.
Option Strict Off
Option Explicit On 
Imports System.ComponentModel
Imports dramevel.bi.et.Communication
Imports SAP.Connector

#Region "QDuPropItemNamedObject"
''' <summary>
''' Erlaubt die Selektion von key-lang1-text einer MetaBase</summary>
Friend Class QDuPropItemNamedObject
    Inherits QDuPropItemTextBox

#Region "Behaviour"
    ''' <summary>
    ''' Sets or gets the value</summary>
    <Description("Sets or gets the value of the control"), _
     DefaultValue(""), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
     EditorBrowsable(EditorBrowsableState.Always)> _
    Public Shadows Property Value() As IQDNamedObject
        Get
            'neu: mit MetaBase als Realbased
            Return pValue
        End Get
        Set(ByVal Value As IQDNamedObject)
            ' The object is not kept: pValue writes only its Name into the text box, and reading
            ' Value later rebuilds a value from that text.
            pValue = Value
        End Set
    End Property
#End Region

#Region "protected"
    Protected Overrides Property pValue() As Object
        Get
            '=================
            'Constants Global
            '=================
            Const cFunctionName As String = QDgGlobal.cFunctionName & "PValueGet" ' : Object"
            Const cFunctionVersion As Int16 = 1  '10.06.2004

#If DEBUG Then
            If gDebugTraceUserFunction Then
                QDgGlobal.TraceUserFunctionEntry(cFunctionName, cFunctionVersion)
            End If
#End If
            '===========
            'Implementation
            '===========
            If Me.oEdit.Text = QDgGlobal.TextPool("248", "(Different texts selected)") Then
                ' The placeholder text stands for several differing values, so it is mapped back
                ' to the multiple marker instead of being converted.
                Return QDgConstants.Values.Multiple
            End If

            'aus Ownertext text holen und CreateValue aufrufen
            Return QDgGlobal.CreateValue(QDeLowHighFlag.Value, _
                                         Me.oEdit.Text, _
                                         CType(QDmMetaBase.MetaValue, QDbCharacteristic))

        End Get
        Set(ByVal Value As Object)
            '=================
            'Constants Global
            '=================
            Const cFunctionName As String = QDgGlobal.cFunctionName & "PValueSet" ' : Object"
            Const cFunctionVersion As Int16 = 1  '10.06.2004

#If DEBUG Then
            If gDebugTraceUserFunction Then
                QDgGlobal.TraceUserFunctionEntry(cFunctionName, cFunctionVersion)
            End If
#End If
            '===========
            'Implementation
            '===========
            If QDgConstants.Values.IsMultiple(Value) Then
                Me.oEdit.Text = QDgGlobal.TextPool("248", "(Different texts selected)")
            Else

                'aus MetaBase Ownertext-Text holen, daraus zielformat erzeugen und text setzen
                If Value Is Nothing Then
                    ' Nothing clears the box, while values of any other type leave the current
                    ' text as it was.
                    Me.oEdit.Text = ""
                ElseIf TypeOf Value Is IQDNamedObject Then
                    Me.oEdit.Text = CType(Value, IQDNamedObject).Name
                End If
            End If

        End Set
    End Property
#End Region

End Class
#End Region

#Region "QDuPropItemDate"
''' <summary>
''' Property-Item für ein Datum, das am Server validiert wird</summary>
Friend Class QDuPropItemDate
    Inherits QDuPropItemTextBox

#Region "Behaviour"

#Region "Entwurfszeitfunktionalität (Validierung des Inhalts, ValueChanged)"
    Protected Overrides Sub TextValidatingHandler(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        '=================
        'Constants Global
        '=================
        Const cFunctionName As String = QDgGlobal.cFunctionName & "TextValidatingHandler" ' : Object"
        Const cFunctionVersion As Int16 = 1  '10.06.2004

#If DEBUG Then
        If gDebugTraceUserFunction Then
            QDgGlobal.TraceUserFunctionEntry(cFunctionName, cFunctionVersion)
        End If
#End If

        ' The base validation runs first. A Nothing result from ValidateDate then clears Value and
        ' cancels the event, so focus stays in the field. An empty result accepts the field and
        ' leaves Value alone. Any other text becomes a new value built with the MetaDate
        ' characteristic.
        MyBase.TextValidatingHandler(sender, e)

        Dim ls As String = ValidateDate()

        'neu !! mit=MetaBase als RealBased
        If Not ls Is Nothing Then
            If ls <> "" Then
                ' Assigning through Value runs pValue's setter, which writes the new value's Name
                ' back into the text box.
                Value = QDgGlobal.CreateValue(QDeLowHighFlag.Value, ls, CType(QDmMetaBase.MetaDate, QDbCharacteristic))
            End If
            e.Cancel = False
        Else
            Value = Nothing
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    '''     Den eingetragenen Member validieren</summary>
    '''
    ''' <returns>
    '''     Call OK: Member, Call NOK: Nothing</returns>
    Private Function ValidateDate() As String

        Dim lMember As RZX0.RSZX_MEMBER = Nothing
        Dim lMemberTable As RZX0.RSZX_MEMBERTable = Nothing
        Dim lResult As String = Nothing
        Dim lMessage As QDcMessage

        lMemberTable = New RZX0.RSZX_MEMBERTable
        lMember = New RZX0.RSZX_MEMBER

        lMessage = Nothing
#If DEBUG Then
        If gDebugTraceUserFunction Then
            QDgGlobal.TraceUserFunctionEntry("ValidateMember", 4)
        End If
#End If

        Dim iRetCode As Integer
        ' Empty text is accepted as it is, and no RFC call is made for it.
        If Me.oEdit.Text <> "" Then
            ' One member row is sent, carrying the fixed object name in IOBJNM and the user's text
            ' in MEMBER_EXT.
            lMember.IOBJNM = "0DATE"
            lMember.MEMBER_EXT = Me.oEdit.Text
            lMemberTable.Add(lMember)

            Dim lRfcException As RfcException = Nothing
            Try
                Dim lRZX0 As IRZX0 = CommunicationFactory.RZX0
                Dim lDepTable As RZX0.RSRDEPTable
                Dim lTextTable As RZX0.RSZX_EPAR_MMTEXT_GETTable = Nothing

                lDepTable = Nothing
                ' Only the member table carries input here; the text and dependency tables start
                ' as Nothing and are not read afterwards.
                lRZX0.rszxMultiMemberTextGet(Nothing, lTextTable, lMemberTable, lDepTable, iRetCode)
            Catch ex As RfcException
                lRfcException = ex
                ' An RFC failure is turned into the generic call-error code, so that the message
                ' step below reports it together with the caught exception.
                iRetCode = CommunicationFactory.CRfcError.RfcErrorCall
            End Try

            ' Turns the return code, and any caught exception, into messages in lMessage; their
            ' count decides the result below.
            QDbMessageManager.GetServerError(iRetCode, lRfcException, lMessage, 1, "")

            ' Any message at all counts as failure. Only the first one is attached to this
            ' item's property.
            If lMessage.Count = 0 Then
                ' The first row of the table is read back rather than the text box, so whatever
                ' text that row holds after the call becomes the result.
                lMember = lMemberTable(0)
                lResult = lMember.MEMBER_EXT
                mIsError = False
            Else
                mIsError = True
                Me.mProperty.Messages.Add(lMessage(0), False)
            End If
            mIsError = False
        Else
            lResult = ""
        End If

        Return lResult
    End Function
#End Region

#End Region

#Region "QDuPropItem-Implementation"
    '''<summary>
    '''Sets or gets the value</summary>
    <Description("Sets or gets the value of the control"), _
     DefaultValue(""), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
     EditorBrowsableAttribute(EditorBrowsableState.Always)> _
    Public Shadows Property Value() As IQDNamedObject
        Get
            '=================
            'Constants Global
            '=================
            Const cFunctionName As String = QDgGlobal.cFunctionName & "ValueGet" ' : IQDNamedObject"
            Const cFunctionVersion As Int16 = 1  '13.08.2004

#If DEBUG Then
            If gDebugTraceUserFunction Then
                QDgGlobal.TraceUserFunctionEntry(cFunctionName, cFunctionVersion)
            End If
#End If
            '===========
            'Implementation
            '===========
            Return CType(pValue, IQDNamedObject)

        End Get
        Set(ByVal Value As IQDNamedObject)
            '=================
            'Constants Global
            '=================
            Const cFunctionName As String = QDgGlobal.cFunctionName & "ValueSet" ' : IQDNamedObject"
            Const cFunctionVersion As Int16 = 1  '13.08.2004

#If DEBUG Then
            If gDebugTraceUserFunction Then
                QDgGlobal.TraceUserFunctionEntry(cFunctionName, cFunctionVersion)
            End If
#End If
            '===========
            'Implementation
            '===========
            pValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets or gets the value</summary>
    Protected Overrides Property pValue() As Object
        Get
            '=================
            'Constants Global
            '=================
            Const cFunctionName As String = QDgGlobal.cFunctionName & "PValueGet" ' : Object"
            Const cFunctionVersion As Int16 = 1  '10.06.2004

#If DEBUG Then
            If gDebugTraceUserFunction Then
                QDgGlobal.TraceUserFunctionEntry(cFunctionName, cFunctionVersion)
            End If
#End If
            '===========
            'Implementation
            '===========
            If Me.oEdit.Text = QDgGlobal.TextPool("248", "(Different texts selected)") Then
                Return QDgConstants.Values.Multiple
            Else
                ' Unlike in the named-object item, the error flag makes this getter return
                ' Nothing; otherwise the text is converted with the MetaDate characteristic.
                If Me.mIsError Then
                    Return Nothing
                Else
                    'aus Ownertext text holen und CreateValue aufrufen
                    Return QDgGlobal.CreateValue(QDeLowHighFlag.Value, Me.oEdit.Text, CType(QDmMetaBase.MetaDate, QDbCharacteristic))
                End If
            End If

        End Get
        Set(ByVal Value As Object)
            '=================
            'Constants Global
            '=================
            Const cFunctionName As String = QDgGlobal.cFunctionName & "PValueSet" ' : Object"
            Const cFunctionVersion As Int16 = 1  '10.06.2004

#If DEBUG Then
            If gDebugTraceUserFunction Then
                QDgGlobal.TraceUserFunctionEntry(cFunctionName, cFunctionVersion)
            End If
#End If
            '===========
            'Implementation
            '===========
            If QDgConstants.Values.IsMultiple(Value) Then
                Me.oEdit.Text = QDgGlobal.TextPool("248", "(Different texts selected)")
            Else
                'aus MetaBase Ownertext-Text holen, daraus zielformat erzeugen und text setzen
                If TypeOf Value Is IQDNamedObject Then
                    ' Only an IQDNamedObject or the multiple marker changes the text; Nothing and
                    ' other types leave the box as it was, because this setter has no branch that
                    ' clears it.
                    Me.oEdit.Text = CType(Value, IQDNamedObject).Name
                End If
            End If

        End Set
    End Property

#End Region

#Region "private"
    ''' <summary>
    ''' Checked by the pValue getter, which returns Nothing while this is True; ValidateDate writes
    ''' it.
    ''' </summary>
    Private mIsError As Boolean = False
#End Region

    ''' <summary>
    ''' Adds nothing beyond the debug entry trace.
    ''' </summary>
    Public Sub New()
        '=================
        'Constants Global
        '=================
        Const cFunctionName As String = QDgGlobal.cFunctionName & "New"
        Const cFunctionVersion As Int16 = 1  '31.05.2005

#If DEBUG Then
        If gDebugTraceUserFunction Then
            QDgGlobal.TraceUserFunctionEntry(cFunctionName, cFunctionVersion)
        End If
#End If

    End Sub
End Class
#End Region
