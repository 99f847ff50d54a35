' Implements the property choosing what a variable is replaced with, coded "1" Key to "8"
' Variable. A new variable gets an initial value from its VariableType and ReplaceObject; existing
' variables get Nil, so opening them changes nothing. The allowed list starts from the full meta
' list and removes codes according to variable type, processing type and replace object. When a
' variable with ProcessingType "1" and ReplaceObject "I" gets "4" or "6", the setter writes the
' matching pseudo attribute into its ReplaceSourceAttribute. QDpReplaceAttribute then shows and
' lists that attribute.
#Region "Imports"


#End Region

#Region "QDpReplaceWith"

''' <remarks>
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
Friend Class QDpReplaceWith : Inherits QDpEnumeratorBase

#Region "Properties"

    Private Const cPropertyName As String = "ReplaceWith"

    Public Const Nil As String = ""
    Public Const Key As String = "1"
    Public Const ExternalKey As String = "2"
    Public Const Text As String = "3"
    Public Const AttributeValue As String = "4"
    ''' <summary>
    ''' Constant used for Hierarchy Query Designer.
    ''' </summary>
    Public Const Query As String = "5"
    Public Const HierarchyAttributeValue As String = "6"
    Public Const Variable As String = "8"
    Public Const Date_Time As String = "7"

    Protected Overrides Sub Init()
        pValuesAllowedRestricted = True
        pCharacteristic = QDmMetaBase.MetaReplaceWith
        pDisplayText = QDgGlobal.TextPool("ZXB", "Replace with")
    End Sub

#End Region

#Region "Public Methods"

    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    ''' <summary>
    ''' Example for a new variable: VariableType "1" with ReplaceObject "Q" gives "5" (Query), with
    ''' "V" gives "1" (Key), and with any other ReplaceObject gives Nil. Any other VariableType
    ''' gives "1".
    ''' </summary>
    Protected Overrides Function ValueInitial() As String
        Dim lValueInitial As String
        Dim lVariable As QDbVariable = Nothing

        lValueInitial = Nil
        If TypeOf pOwner Is QDbVariable Then
            lVariable = CType(pOwner, QDbVariable)

            If lVariable.IsNew Then
                ' only if variable is new.
                ' existing variables must not change on opening.

                If lVariable.VariableType.Value = "1" Then

                    If lVariable.ReplaceObject.Value = "Q" Then
                        lValueInitial = "5"
                    ElseIf lVariable.ReplaceObject.Value = "V" Then

                        lValueInitial = "1"
                    End If
                Else
                    lValueInitial = "1"
                End If
            End If
        End If
        Return lValueInitial

    End Function

    Protected Overrides Property pValue() As Object
        Get
            Return MyBase.pValue
        End Get
        Set(ByVal Value As Object)
            Dim lVariable As QDbVariable = Nothing
            Dim lReferenceCharacteristic As QDbCharacteristic
            Dim lMetaReplaceAttribute As QDmReplaceAttribute
            ' Side effects are skipped for Nothing and when the very same object is assigned
            ' again; otherwise they run before the value is stored.
            If Not Value Is MyBase.pValue AndAlso Not Value Is Nothing Then

                lReferenceCharacteristic = Nothing
                lMetaReplaceAttribute = QDmMetaBase.MetaReplaceAttribute

                If TypeOf pOwner Is QDbVariable Then
                    lVariable = CType(pOwner, QDbVariable)
                    ' Only InfoObject sources with ProcessingType "1" are synchronised. "4"
                    ' selects CharacteristicReference and "6" selects SignInversion, and any other
                    ' code leaves ReplaceSourceAttribute as it is.
                    If lVariable.ProcessingType.Value = "1" _
                            AndAlso lVariable.ReplaceObject.Value = "I" Then
                        If Value.ToString = "4" Then
                            lVariable.ReplaceSourceAttribute.Value = QDpReplaceAttribute.CharacteristicReference
                        ElseIf Value.ToString = "6" Then

                            lVariable.ReplaceSourceAttribute.Value = QDpReplaceAttribute.SignInversion
                        End If

                    End If


                End If
            End If

            MyBase.pValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Retrieves the value list of the property restricted to the values which are allowed
    ''' for the owner object.
    ''' </summary>
    ''' <returns>The value list of the property restricted to the values which 
    ''' are allowed for a certain object</returns>
    Public Overrides Function ValuesAllowed() As QDcValue
        Dim lListValues As QDcValue
        Dim lVariable As QDbVariable = Nothing
        Dim lMetaReplaceWith As QDmReplaceWith = QDmMetaBase.MetaReplaceWith
        lListValues = New QDcValue(lMetaReplaceWith, QDgGlobal.DisplayClassAndMethod())

        lMetaReplaceWith.GetValues(False)
        ' Starts with every meta value; the branches below only remove codes, so owners that are
        ' not variables get the full list.
        lListValues.AddRange(lMetaReplaceWith.Values, False)

        If TypeOf pOwner Is QDbVariable Then
            lVariable = CType(pOwner, QDbVariable)

            lMetaReplaceWith.GetValues(False)
            ' for user exit variables replace with not allowed
            If lVariable.VariableType.Value = "1" Then
                ' if the variable is maintined for an infoObject restrict the list to
                ' some values
                If lVariable.ProcessingType.Value = "1" Then
                    ' For VariableType "1" and ProcessingType "1": source V drops
                    ' HierarchyAttributeValue and Query, source Q drops Key, ExternalKey, Text,
                    ' AttributeValue and HierarchyAttributeValue, and any other source drops
                    ' Query. VariableType "1" with another processing type keeps the full list.
                    If lVariable.ReplaceObject.Value = "V" Then
                        lListValues.Remove("6")
                        lListValues.Remove("5")
                    ElseIf lVariable.ReplaceObject.Value = "Q" Then
                        lListValues.Remove("1")
                        lListValues.Remove("2")
                        lListValues.Remove("3")
                        lListValues.Remove("4")
                        lListValues.Remove("6")
                    Else
                        lListValues.Remove("5")
                    End If
                End If
            Else
                ' Every VariableType other than "1" loses only Query.
                lListValues.Remove("5")
            End If
        End If

        Return lListValues
    End Function


    Public Overrides Property AbapValue() As String
        Get
            Return MyBase.AbapValue
        End Get
        Set(ByVal Value As String)
            ' An incoming "0" is stored as empty; other codes pass through unchanged.
            If Value = "0" Then
                MyBase.AbapValue = ""
            Else
                MyBase.AbapValue = Value
            End If
        End Set
    End Property

#End Region

End Class 'QDpReplaceWith

#End Region
