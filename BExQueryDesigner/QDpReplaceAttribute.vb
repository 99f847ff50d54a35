' Implements the property holding the replacement attribute of a variable. Its value and allowed
' list depend on the owner's ReplaceWith, which must be "4" (AttributeValue) or "6"
' (HierarchyAttributeValue) in QDpReplaceWith terms. Otherwise the getter hides the stored value
' and the list has no characteristic attributes. ValuesAllowed finds a reference characteristic
' from the owner's ReplaceObject: "I" uses the variable's CharacteristicReference and "V" uses the
' characteristic of the variable named in ReplaceSourceText. It then lists the attributes of that
' characteristic plus pseudo entries. QDpReplaceWith writes CharacteristicReference or
' SignInversion into the owner's ReplaceSourceAttribute when its own value changes.
#Region "Imports"


#End Region

#Region "QDpReplaceAttribute"

''' <remarks>
''' 		Creation Date		:   05.05.2009
''' <br></br><br></br>
''' 		<b>Change History</b>
''' 		<list type="table">
''' 			<listheader>
''' 				<term>Date</term>
''' 				<description>Description</description>
''' 			</listheader>
''' 			<item>
''' 				<term>12.04.2011</term>
''' 				<description>Restructuring.</description>
''' 			</item>
''' 		</list>
''' <br></br>
'''     </remarks>
Friend Class QDpReplaceAttribute : Inherits QDpEnumeratorBase

#Region "Properties"

    ''' <summary>
    ''' Passed to the base by the owner-only constructor and by the one taking the two linked
    ''' properties; the four-argument constructor takes its name from the caller instead.
    ''' </summary>
    Private Const cPropertyName As String = "ReplaceAttribute"

    Public Const Nil As String = ""

    ''' <summary>
    ''' Pseudo attribute codes that ValuesAllowed looks up in the meta values directly, independent
    ''' of the reference characteristic's attributes.
    ''' </summary>
    Public Const CharacteristicReference As String = "1ATTRREF"
    Public Const SignInversion As String = "0SIGNCH"
    Public Const AttrKey As String = "1ATTRKEY"

    ''' <summary>
    ''' Linked properties from the longer constructors; only mReplaceWith is read here, by
    ''' ValueInitial, and it stays Nothing for the owner-only constructor, which makes ValueInitial
    ''' return Nil.
    ''' </summary>
    Private mReplaceWith As QDpReplaceWith = Nothing
    Private mReferenceCharacteristic As QDpCharacteristicReference = Nothing

    ''' <summary>
    ''' Restricting values means the choice is limited to the list built by ValuesAllowed.
    ''' </summary>
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = True
        pCharacteristic = QDmMetaBase.MetaReplaceAttribute
        pDisplayText = QDgGlobal.TextPool("177", "Attribute")
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Unlike the other constructors, this one does not call Init itself and leaves both linked
    ''' properties Nothing.
    ''' </summary>
    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iReplaceWith As QDpReplaceWith, ByVal iReferenceCharacteristic As QDpCharacteristicReference)
        MyBase.new(iOwner, cPropertyName)

        mReplaceWith = iReplaceWith
        mReferenceCharacteristic = iReferenceCharacteristic
        Init()
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String, ByVal iReplaceWith As QDpReplaceWith, ByVal iReferenceCharacteristic As QDpCharacteristicReference)
        MyBase.New(iOwner, iPropertyName)

        mReplaceWith = iReplaceWith
        mReferenceCharacteristic = iReferenceCharacteristic
        Init()
    End Sub

    ''' <summary>
    ''' For a variable owner whose ReplaceWith is neither "4" nor "6", the getter returns Nothing,
    ''' so a stale attribute is not shown; the stored value is kept and reappears when ReplaceWith
    ''' returns to "4" or "6". Non-variable owners always read the stored value.
    ''' </summary>
    Protected Overrides Property pValue() As Object
        Get
            Dim lVariable As QDbVariable = Nothing

            If TypeOf pOwner Is QDbVariable Then
                lVariable = CType(pOwner, QDbVariable)
                If Not lVariable Is Nothing Then
                    If lVariable.ReplaceWith.Value <> "4" AndAlso _
                        lVariable.ReplaceWith.Value <> "6" Then
                        Return Nothing
                    End If
                End If
            End If
            Return MyBase.pValue
        End Get
        Set(ByVal Value As Object)
            MyBase.pValue = Value

        End Set
    End Property

    ''' <summary>
    ''' Uses the ReplaceWith passed to the constructor, not the owner's: "4" gives
    ''' CharacteristicReference, "6" gives SignInversion, and any other value or a missing link
    ''' gives Nil.
    ''' </summary>
    Protected Overrides Function ValueInitial() As String
        Dim lValueInitial As String = Nil

        If Not mReplaceWith Is Nothing AndAlso mReplaceWith.Value <> Nil Then
            If mReplaceWith.Value = "4" Then
                lValueInitial = CharacteristicReference
            ElseIf mReplaceWith.Value = "6" Then
                lValueInitial = SignInversion
            End If
        End If
        Return lValueInitial
    End Function

    ''' <summary>
    ''' Retrieves the value list of the property restricted to the values which are allowed 
    ''' for the owner object.
    ''' </summary> 
    ''' <returns>The value list of the property restricted to the values which are allowed 
    ''' for a certain object</returns>
    Public Overrides Function ValuesAllowed() As QDcValue
        Dim lValues As QDcValue

        Dim lMetaReplaceAttribute As QDmReplaceAttribute
        Dim lMetaItemAttribute As QDbAttributeMeta
        Dim lMetaValueAttribute As QDbValue
        Dim lReferenceCharacteristic As QDbCharacteristic
        Dim lReferenceVariable As QDbVariable
        Dim lVariable As QDbVariable
        '--------------------------------------------------------------------------------'
        lMetaReplaceAttribute = QDmMetaBase.MetaReplaceAttribute
        ' A new list on every call; an owner that is not a QDbVariable gets it back empty.
        lValues = New QDcValue(lMetaReplaceAttribute, QDgGlobal.DisplayClassAndMethod())

        lReferenceCharacteristic = Nothing
        lVariable = Nothing
        lMetaValueAttribute = Nothing
        lMetaItemAttribute = Nothing
        lReferenceVariable = Nothing

        ' Add Values of ReplaceWith
        If TypeOf pOwner Is QDbVariable Then
            lVariable = CType(pOwner, QDbVariable)
        End If

        ' Add values which are allowed for certain characteristic
        ' (in this call the characteristic should not be dynamic)
        If Not lVariable Is Nothing Then
            ' For any other ReplaceWith value the reference characteristic stays Nothing, so the
            ' filtering loop below is skipped and no attributes are listed.
            If lVariable.ReplaceWith.Value = "4" OrElse _
                lVariable.ReplaceWith.Value = "6" Then
                ' "I" takes the characteristic reference of the variable. "V" takes the
                ' characteristic of the variable named in ReplaceSourceText.
                If lVariable.ReplaceObject.Value = "I" Then

                    ' A Nothing or empty reference leaves no characteristic, so only the pseudo
                    ' entries can appear.
                    If Not lVariable.CharacteristicReference.Value Is Nothing AndAlso _
                        lVariable.CharacteristicReference.Value <> Nil Then
                        lReferenceCharacteristic = QDbCharacteristic.Create(lVariable.CharacteristicReference.Value)
                    End If
                    '--------------------------------------------------------------------------------'
                ElseIf lVariable.ReplaceObject.Value = "V" Then
                    ' If no variable of that name is found, no characteristic is set and no
                    ' attributes are listed.
                    lReferenceVariable = QDbVariable.GetVariableFromName(lVariable.ReplaceSourceText.Value, "0")
                    If Not lReferenceVariable Is Nothing Then
                        lReferenceCharacteristic = lReferenceVariable.Characteristic
                    End If
                End If
                '--------------------------------------------------------------------------------'
            End If

            ' The shared meta object gets its Characteristic overwritten on every call from a
            ' variable owner, including with Nothing, before its values are reloaded.
            lMetaReplaceAttribute.Characteristic = lReferenceCharacteristic
            lMetaReplaceAttribute.GetValues(False)

            If Not lReferenceCharacteristic Is Nothing Then
                ' Keeps only meta values whose name is also an attribute of the reference
                ' characteristic, in meta order.
                For Each lMetaValueAttribute In lMetaReplaceAttribute.Values
                    lMetaItemAttribute = lReferenceCharacteristic.Attributes.Item(lMetaValueAttribute.Name)
                    If Not lMetaItemAttribute Is Nothing Then
                        lValues.Add(lMetaValueAttribute, False)
                    End If
                Next lMetaValueAttribute
            End If

            ' Reference Characteristic
            If lVariable.ReplaceWith.Value = "4" Then
                ' Both inserts go to the front, so with VariableType "4" the list starts with
                ' AttrKey and then CharacteristicReference. Example: [A, B] becomes [1ATTRREF, A,
                ' B] and then [1ATTRKEY, 1ATTRREF, A, B].
                lValues.Insert(0, lMetaReplaceAttribute.Values.Item(CharacteristicReference))
                ' Hierarchy Position
                If lVariable.VariableType.Value = "4" Then
                    lValues.Insert(0, lMetaReplaceAttribute.Values.Item(AttrKey))
                End If
            ElseIf lVariable.ReplaceWith.Value = "6" Then
                ' With ReplaceWith "6", SignInversion is appended after the characteristic
                ' attributes rather than placed first.
                lValues.Add(lMetaReplaceAttribute.Values.Item(SignInversion), False)
            End If
        End If

        ' if the attribute is not included in the returned collection,
        ' the assigned attribute should be added.
        If TypeOf pOwner Is QDbVariable Then
            lVariable = CType(pOwner, QDbVariable)
            ' Keeps an attribute that is already assigned but not derived above still selectable,
            ' passing its code for both arguments of the new entry. The pseudo codes are excluded
            ' because they are added above only for the matching ReplaceWith.
            If lVariable.ReplaceSourceAttribute.Value <> Nil _
                AndAlso lVariable.ReplaceSourceAttribute.Value <> CharacteristicReference _
                AndAlso lVariable.ReplaceSourceAttribute.Value <> SignInversion _
                AndAlso Not lValues.Contains(lVariable.ReplaceSourceAttribute.Value) Then
                lValues.Add(New QDbValue(lVariable.ReplaceSourceAttribute.Value, lVariable.ReplaceSourceAttribute.Value), False)
            End If
        End If

        Return lValues
    End Function


    ''' <summary>
    ''' No check is offered for this property, whatever the owner.
    ''' </summary>
    Public Overrides Function IsCheckAllowed() As Boolean
        Return False
    End Function

#End Region

End Class 'QDpReplaceAttribute

#End Region
