' Wraps one DataRow of selector values and reads its columns by the names supplied in a
' SelDataColumns object. The constructor copies the technical name, the long, medium and short
' texts and the node object name out of the row once. The internal values and the attribute
' lookups instead read the row on every call. Texts live in a SelTextObject whose longest
' available text serves as DisplayText, and the technical name doubles as the collection key.
Option Strict On

''' <summary>
''' Selector value with full text
''' </summary>
Friend Partial Class SelSelectionValue
    Inherits SelCollectionEntryBase
    Implements ISelSelectionValue


    ''' <summary>
    ''' FillText reads pDataRow and pColumnNames, so both are set before any FillText call. A
    ''' missing column leaves its target at its previous value, which is Nothing for a fresh object.
    ''' A column that is present but holds DBNull makes CStr throw an InvalidCastException, and
    ''' construction fails.
    ''' </summary>
    Friend Sub New(ByVal iValue As DataRow, _
                ByVal iSelColumnNames As SelDataColumns)
        pTextObject = New SelTextObject()
        pDataRow = iValue
        pColumnNames = iSelColumnNames
        'rule: the longest text should win and therefore the Longest Texts should be used as Displaytext
        FillText(pColumnNames.ExtColumnName, TechName)
        FillText(pColumnNames.TextLongColumnName, pTextObject.LongText)
        FillText(pColumnNames.TextMediumColumnName, pTextObject.MediumText)
        FillText(pColumnNames.TextShortColumnName, pTextObject.ShortText)
        FillText(pColumnNames.NodeInfoObjName, pNodeIObjName)
    End Sub

    ' texts and types of the variable
    Friend Property TextObject() As SelTextObject
        Get
            Return pTextObject
        End Get
        Set(ByVal Value As SelTextObject)
            pTextObject = Value
        End Set
    End Property

    ''' <summary>
    ''' Keyed by the technical name taken from the external column, so rows with the same external
    ''' value produce equal keys.
    ''' </summary>
    Protected Overrides ReadOnly Property _Key() As String
        Get
            Return pTechName
        End Get
    End Property

    Friend ReadOnly Property DataRow() As DataRow
        Get
            Return pDataRow
        End Get

    End Property

    Public Property TechName() As String Implements ISelSelectionValue.TechName
        Get
            Return pTechName
        End Get
        Set(ByVal iTechName As String)
            pTechName = iTechName
        End Set
    End Property

    Public Property NodeIObjName() As String Implements ISelSelectionValue.NodeIObjName
        Get
            Return pNodeIObjName
        End Get
        Set(ByVal iNodeIObjName As String)
            pNodeIObjName = iNodeIObjName
        End Set
    End Property

#Region "MEMBERS"

#Region "TEXT"
    Public Property LongText() As String Implements ISelSelectionValue.LongText
        Get
            Return TextObject.LongText
        End Get
        Set(ByVal Value As String)
            TextObject.LongText = Value
        End Set
    End Property

    ''' <summary>
    ''' Medium text
    ''' </summary>
    ''' <remarks>
    ''' <para>
    ''' Necessary for direct binding of the attribute in the selected valuattributes list
    ''' </para>
    ''' </remarks>
    Public Property MediumText() As String Implements ISelSelectionValue.MediumText
        Get
            Return TextObject.MediumText
        End Get

        Set(ByVal Value As String)
            TextObject.MediumText = Value
        End Set
    End Property

    ''' <summary>
    ''' Short text
    ''' </summary>
    ''' <remarks>
    ''' <para>
    ''' Necessary for direct binding of the attribute in the selected valuattributes list
    ''' </para>
    ''' </remarks>
    Public Property ShortText() As String Implements ISelSelectionValue.ShortText
        Get
            Return TextObject.ShortText
        End Get

        Set(ByVal Value As String)
            TextObject.ShortText = Value
        End Set
    End Property


#End Region

#End Region

    Public Property Children() As ISelSelectionValues Implements ISelSelectionValue.Children
        Get
            Return pChildren
        End Get
        Set(ByVal iValue As ISelSelectionValues)
            pChildren = iValue
        End Set
    End Property

    ''' <returns>String</returns>
    Public Function AttributeKey(ByVal iAttributeName As String) As String Implements ISelSelectionValue.AttributeKey
        ' The attribute column name is derived from iAttributeName. If the row's table has no such
        ' column, the function returns Nothing because its return variable is never assigned.
        If pDataRow.Table.Columns.IndexOf(pColumnNames.AttrExtColumnName(iAttributeName)) > -1 Then
            AttributeKey = CStr(pDataRow(pColumnNames.AttrExtColumnName(iAttributeName)))
        End If
    End Function

    ''' <returns>String</returns>
    Public Function AttributeText(ByVal iAttributeName As String) As String Implements ISelSelectionValue.AttributeText
        If pDataRow.Table.Columns.IndexOf(pColumnNames.AttrTextLongColumnName(iAttributeName)) > -1 Then
            AttributeText = CStr(pDataRow(pColumnNames.AttrTextLongColumnName(iAttributeName)))
        End If
    End Function


    Public ReadOnly Property DisplayText() As String Implements ISelSelectionValue.DisplayText
        Get
            Return TextObject.GetLongestAvailableText()
        End Get
    End Property

    ''' <summary>
    ''' Unlike the NC variants, this property does not check for the column first, so a table
    ''' without IntColumnName makes the row indexer throw.
    ''' </summary>
    Friend ReadOnly Property InternalValue() As String Implements ISelSelectionValue.InternalValue
        Get
            Return CStr(pDataRow(pColumnNames.IntColumnName))
        End Get
    End Property
    Public ReadOnly Property InternalValueNC() As String Implements ISelSelectionValue.InternalValueNC
        Get
            ' Falls back to the concatenated internal column when the table has no
            ' non-concatenated column. For such a table, InternalValueNC and InternalValue return
            ' the same string.
            If pDataRow.Table.Columns.Contains(pColumnNames.IntNonConcatenatedColumnName) Then
                Return CStr(pDataRow(pColumnNames.IntNonConcatenatedColumnName))
            Else
                Return CStr(pDataRow(pColumnNames.IntColumnName))
            End If
        End Get
    End Property

    Public ReadOnly Property ExternalValueNC() As String Implements ISelSelectionValue.ExternalValueNC
        Get
            ' Uses the same fallback for the external value, via ExtColumnName, the column
            ' TechName was filled from.
            If pDataRow.Table.Columns.Contains(pColumnNames.ExtNonConcatenatedColumnName) Then
                Return CStr(pDataRow(pColumnNames.ExtNonConcatenatedColumnName))
            Else
                Return CStr(pDataRow(pColumnNames.ExtColumnName))
            End If
        End Get
    End Property

    ''' <summary>
    ''' cText is ByRef so the constructor can pass fields and properties alike. For a property
    ''' argument, VB writes the value back through the property's setter after the call.
    ''' </summary>
    Private Sub FillText(ByVal iColumnName As String, ByRef cText As String)
        If pDataRow.Table.Columns.Contains(iColumnName) Then
            cText = CStr(pDataRow(iColumnName))
        End If
    End Sub
End Class
