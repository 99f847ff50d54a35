' Builds one row of the value table from four kinds of source: a loaded selection value (plain
' value or hierarchy node), a variable, an already selected value, or a status value. Each
' constructor sets the row's value type and its main key/text value. It also keeps the source
' object as Tag, so a caller can get back to the original from a row. Only rows built from a
' selection value carry attribute values; the others get an empty list.
Imports dramevel.bi.et.selector.api

''' <summary>
''' Summary of SelUITableRow.
''' </summary>
Friend Class SelUITableRow
    Implements ISelUITableRow

    'Members
    Private mValueType As SelUIKeyTextValueType
    Private mValue As ISelUIKeyTextValue
    Private mAttributeValues As SelUIKeyTextValueList
    Private mTag As Object

    ' Construction
    Public Sub New(ByVal iValue As ISelSelectionValue, _
        ByVal iInfoObject As ISelInfoObject, _
        ByVal iIsHierNode As Boolean)
        MyBase.New()
        With iValue
            ' The caller's flag alone decides node versus plain value; the value itself is not
            ' inspected.
            If iIsHierNode Then
                mValueType = SelUIKeyTextValueType.FixNode
            Else
                mValueType = SelUIKeyTextValueType.FixValue
            End If
            ' The key comes from SelUIUtil.ToTechnicalName, using the technical name, the external
            ' value and the info object's concatenation and compound flags. The text is the
            ' display text, which falls back to the quoted key when empty.
            mValue = New SelUIKeyTextValue(SelUIUtil.ToTechnicalName( _
                .TechName, .ExternalValueNC, iInfoObject.UseConcatenatedValue, iInfoObject.IsCompoundCharacteristic), _
                .DisplayText)
            ' Needs the info object as well as the value, because the info object decides which
            ' attributes are read.
            mAttributeValues = GetAttributeValues(iValue, iInfoObject)
            mTag = iValue
        End With
    End Sub

    ''' <summary>
    ''' The key is the variable's technical name, and a variable row has no attribute values.
    ''' </summary>
    Public Sub New(ByVal pVariable As ISelVariable)
        MyBase.New()
        With pVariable
            mValueType = SelUIKeyTextValueType.VariableValue
            mValue = New SelUIKeyTextValue(.TechName, .DisplayText)
            mAttributeValues = New SelUIKeyTextValueList
            mTag = pVariable
        End With
    End Sub

    Public Sub New(ByVal pSelectionRow As ISelFullSelectedValue, _
        ByVal iInfoObject As ISelInfoObject)
        MyBase.New()
        With pSelectionRow
            ' A Value low flag gives FixValue and a Variable low flag gives VariableValue; any
            ' other flag gives AutoNode. Key and text are built only from the low-side fields of
            ' the selected value.
            If .LowFlag = SELTLowHighFlag.Value Then
                mValueType = SelUIKeyTextValueType.FixValue
            ElseIf .LowFlag = SELTLowHighFlag.Variable Then
                mValueType = SelUIKeyTextValueType.VariableValue
            Else
                mValueType = SelUIKeyTextValueType.AutoNode
            End If

            mValue = New SelUIKeyTextValue(SelUIUtil.ToTechnicalName(pSelectionRow.ValueLowExt, pSelectionRow.ValueLowExtNC, iInfoObject.UseConcatenatedValue, iInfoObject.IsCompoundCharacteristic), _
                pSelectionRow.ValueLowText)
            mAttributeValues = New SelUIKeyTextValueList
            mTag = pSelectionRow
        End With
    End Sub

    ''' <summary>
    ''' Key and text are taken directly from the status value, without technical-name conversion.
    ''' </summary>
    Friend Sub New(ByVal iStatusValue As SelUIStatusValue)
        MyBase.New()

        mValueType = SelUIKeyTextValueType.StatusValue
        mValue = New SelUIKeyTextValue(iStatusValue.Key, iStatusValue.Text)
        mAttributeValues = New SelUIKeyTextValueList
        mTag = iStatusValue
    End Sub

    ' Property Region.
    Public ReadOnly Property ValueType() As SelUIKeyTextValueType Implements ISelUITableRow.ValueType
        Get
            Return mValueType
        End Get
    End Property

    Public ReadOnly Property Value() As ISelUIKeyTextValue Implements ISelUITableRow.Value
        Get
            Return mValue
        End Get
    End Property

    Public ReadOnly Property AttributeValues() As SelUIKeyTextValueList Implements ISelUITableRow.AttributeValues
        Get
            Return mAttributeValues
        End Get
    End Property

    Public ReadOnly Property Tag() As Object Implements ISelUITableRow.Tag
        Get
            Return mTag
        End Get
    End Property

    ' Functions
    Private Function GetAttributeValues(ByVal iValue As ISelSelectionValue, _
        ByVal iInfoObject As ISelInfoObject) As SelUIKeyTextValueList
        Dim rVal As New SelUIKeyTextValueList
        Dim lAttrValue As SelUIKeyTextValue
        Dim lAttr As ISelAttribute
        ' One entry per visible attribute, in the order the info object lists them, with key and
        ' text looked up by the attribute's technical name. For example, three attributes with two
        ' visible give two entries.
        For Each lAttr In iInfoObject.Attributes
            If lAttr.Visible Then
                lAttrValue = New SelUIKeyTextValue(iValue.AttributeKey(lAttr.TechName), iValue.AttributeText(lAttr.TechName))
                rVal.Add(lAttrValue)
            End If
        Next
        Return rVal
    End Function
End Class
