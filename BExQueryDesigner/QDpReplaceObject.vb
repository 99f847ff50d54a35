#Region "Imports"


#End Region

#Region "QDpReplaceObject"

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
Friend Class QDpReplaceObject : Inherits QDpEnumeratorBase

#Region "Properties"

    Private Const cPropertyName As String = "ReplaceObject"

    Public Const Nil As String = ""
    Public Const InfoObject As String = "I"
    Public Const Query As String = "Q"
    Public Const Variable As String = "V"

    ''' <summary>
    ''' Filled only by the long constructor; this class reads mProcessingType and mReplaceSource.
    ''' With the owner-only constructor they stay Nothing, so the getter never hides the value and
    ''' the setter does not clear a source text.
    ''' </summary>
    Private mProcessingType As QDpProcessingType = Nothing
    Private mReplaceSource As QDpText = Nothing
    Private mReplaceWith As QDpReplaceWith = Nothing
    Private mReplaceAttribute As QDpReplaceAttribute = Nothing
    Private mParameterSelection As QDpParameterSelection = Nothing
    Private mInputAllowed As QDpBoolean = Nothing

    Protected Overrides Sub Init()
        pValuesAllowedRestricted = True
        pCharacteristic = QDmMetaBase.MetaReplaceObject
        pDisplayText = QDgGlobal.TextPool("531", "Replace from")
    End Sub

#End Region

#Region "Public Methods"

    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iProcessingType As QDpProcessingType, ByVal iReplaceSource As QDpText, ByVal iReplaceWith As QDpReplaceWith, ByVal iReplaceAttribute As QDpReplaceAttribute, ByVal iParameterSelection As QDpParameterSelection, ByVal iInputAllowed As QDpBoolean)
        MyBase.New(iOwner, cPropertyName)

        mProcessingType = iProcessingType
        mReplaceSource = iReplaceSource
        mReplaceWith = iReplaceWith
        mReplaceAttribute = iReplaceAttribute
        mParameterSelection = iParameterSelection
        mInputAllowed = iInputAllowed

        Init()
    End Sub

    ''' <summary>
    ''' Example: a variable owner with VariableType "1" gets [Q, V], and any other type gets [I, V].
    ''' An owner that is not a variable gets an empty list.
    ''' </summary>
    Public Overrides Function ValuesAllowed() As QDcValue
        Dim lMetaReplaceObject As QDmReplaceObject = QDmMetaBase.MetaReplaceObject
        Dim lValues As QDcValue = New QDcValue(lMetaReplaceObject, QDgGlobal.DisplayClassAndMethod())
        Dim lVariable As QDbVariable = Nothing


        lMetaReplaceObject.GetValues(False)

        If TypeOf pOwner Is QDbVariable Then
            lVariable = CType(pOwner, QDbVariable)

            If lVariable.VariableType.Value = "1" Then
                lValues.Add(lMetaReplaceObject.Values.Item(Query), False)
            Else
                lValues.Add(lMetaReplaceObject.Values.Item(InfoObject), False)

            End If

            lValues.Add(lMetaReplaceObject.Values.Item(Variable), False)
        End If

        Return lValues
    End Function

    Protected Overrides Property pValue() As Object
        Get
            ' A linked processing type other than "1" masks the value as Nil; without a linked
            ' processing type the stored value is returned.
            If Not mProcessingType Is Nothing AndAlso mProcessingType.Value <> "1" Then

                Return Nil
            End If

            Return MyBase.pValue
        End Get
        Set(ByVal Value As Object)
            ' Side effects run only when the new value's string differs from the current Value;
            ' assigning Nothing or the same code just stores it.
            Dim lVariable As QDbVariable = Nothing
            ' did the variable got a new type?
            ' clear Replace Source
            If Not Value Is Nothing AndAlso
            Value.ToString <> Me.Value Then
                If Not mReplaceSource Is Nothing Then
                    ' The old source text refers to the previous kind of source, so it is emptied
                    ' before the new source applies.
                    mReplaceSource.Value = Nil
                End If
                If TypeOf pOwner Is QDbVariable Then
                    lVariable = CType(pOwner, QDbVariable)
                    ' Switching the source clears the links kept for the other source. "Q"
                    ' sets parameter selection "Q" and drops the reference. "V" sets "P" and
                    ' drops the query ids.
                    If lVariable.ProcessingType.Value = "1" Then
                        If Value.ToString = "Q" Then
                            lVariable.ParameterSelection.Value = "Q"
                            lVariable.ReferenceUID = ""
                            lVariable.ReferenceAction = ""
                        ElseIf Value.ToString = "V" Then
                            lVariable.ParameterSelection.Value = "P"
                            lVariable.QueryCompId = ""
                            lVariable.QueryInfoCube = ""
                            lVariable.QueryGenUniId = ""
                        End If
                    End If
                End If
            End If

            ' Stored after the linked properties are adjusted, also when nothing else changed.
            MyBase.pValue = Value
        End Set
    End Property
#End Region

End Class 'QDpReplaceObject

#End Region
