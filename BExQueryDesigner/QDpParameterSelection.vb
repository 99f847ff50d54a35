' Two enumerator properties of a query variable. QDpParameterSelection holds the selection kind
' code, and QDpProcessingType holds the processing kind code. Each one offers only the codes that
' suit the owning QDbVariable's VariableType. A QDpParameterSelection built with a
' QDpProcessingType reads that property's value to narrow its own choices and to pick its initial
' value. Setting the processing type rewrites the owner's replacement object, input flag,
' characteristic and, for some variable types, its parameter selection. That last write passes
' through QDpParameterSelection's setter, which may clear the ranges of the variable's first
' selection line.
Option Explicit On 
Option Strict On


''' <summary>
''' Selection kind of a variable, stored as one of the letter constants below. When the owner is not
''' a QDbVariable, ValuesAllowed offers nothing and ValueInitial gives Nil.
''' </summary>
Friend Class QDpParameterSelection
    Inherits QDpEnumeratorBase
#Region " Class Members "
    'Unchanged names
    Const cPropertyName As String = "ParameterSelection"
    'Values for property
    Public Const Nil As String = ""
    Public Const SingleValue As String = "P"
    Public Const Interval As String = "I"
    Public Const SelectOption As String = "S"
    Public Const Query As String = "Q"
    Public Const Table As String = "T"
    Public Const MultipleSingle As String = "M"

    ''' <summary>
    ''' Linked processing-type property, set only by the third constructor. With the other
    ''' constructors it stays Nothing, so a variable of type "1" then gets no allowed codes and the
    ''' Nil initial value.
    ''' </summary>
    Private mProcessingType As QDpProcessingType = Nothing
#End Region 'Class Members

#Region " Class Implementation "
    Protected Overrides Sub Init()
        Me.pValuesAllowedRestricted = True
        Me.pCharacteristic = QDmMetaBase.MetaParameterSelection
        Me.pDisplayText = QDgGlobal.TextPool("ZXI", "Variable Represents")
    End Sub
    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub
    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub
    ''' <summary>
    ''' This is the only constructor that links a processing type, and it is also the only one of
    ''' the three that calls Init itself here.
    ''' </summary>
    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iProcessingType As QDpProcessingType)
        MyBase.New(iOwner, cPropertyName)
        mProcessingType = iProcessingType
        Me.Init()
    End Sub
#End Region 'Class Implementation

    Protected Overrides Property pValue() As Object
        Get
            Return MyBase.pValue 'String
        End Get
        Set(ByVal Value As Object)
            Dim v As QDbVariable = Nothing
            If MyBase.pValue.ToString <> Value.ToString Then
                If TypeOf pOwner Is QDbVariable Then
                    v = CType(pOwner, QDbVariable)
                    If v.SelectionLinesSpace.Count > 0 Then
                        If Not v.Initializing Then
                            v.SelectionLinesSpace(0).Ranges.Clear()
                        End If
                    End If
                End If
            End If
            MyBase.pValue = Value
        End Set
    End Property 'pValue

    ''' <summary>
    ''' Derives the starting code from the variable's replacement object, but only for variable type
    ''' "1" with a linked processing type equal to ReplacementPath. Example: processing type "1"
    ''' with ReplaceObject "Q" gives Query ("Q"), and ReplaceObject "V" gives SingleValue ("P"). Any
    ''' other replacement object, variable type or processing type leaves Nil.
    ''' </summary>
    Protected Overrides Function ValueInitial() As String
        Dim v As QDbVariable = Nothing
        Dim vReturn As String = Nil

        If TypeOf pOwner Is QDbVariable Then
            v = CType(pOwner, QDbVariable)
            If v.VariableType.Value = "1" AndAlso _
                Me.mProcessingType IsNot Nothing Then
                If Me.mProcessingType.Value = QDpProcessingType.ReplacementPath Then
                    If v.ReplaceObject.Value = "Q" Then
                        vReturn = QDpParameterSelection.Query
                    ElseIf v.ReplaceObject.Value = "V" Then
                        vReturn = QDpParameterSelection.SingleValue
                    End If
                End If
            End If
        End If

        Return vReturn
    End Function 'ValueInitial

    ''' <summary>
    ''' Builds the offered codes from the variable type and, for type "1", from the linked
    ''' processing type. An owner that is not a QDbVariable, or a variable type outside "1" to "5",
    ''' yields an empty collection.
    ''' </summary>
    Public Overrides Function ValuesAllowed() As QDcValue
        Dim meta As QDmParameterSelection = QDmMetaBase.MetaParameterSelection
        Dim res As QDcValue = New QDcValue(meta, QDgGlobal.DisplayClassAndMethod())
        Dim var As QDbVariable = Nothing

        If TypeOf Me.pOwner Is QDbVariable Then
            var = CType(pOwner, QDbVariable)
            ' Called ahead of the meta.Values lookups by code below, and only when the owner is a
            ' variable.
            meta.GetValues(False)

            Select Case var.VariableType.Value
                Case "1"

                    ' With no linked processing type, or an unset or empty one, type "1" gets no
                    ' codes at all.
                    If Me.mProcessingType IsNot Nothing AndAlso Me.mProcessingType.Value <> Nothing Then
                        Select Case Me.mProcessingType.Value
                            ' Query is offered only in this case. QDpProcessingType's setter turns
                            ' a Query selection back into SingleValue when the processing type
                            ' leaves ReplacementPath, which keeps the two properties consistent.
                            Case QDpProcessingType.ReplacementPath
                                res.Add(meta.Values(QDpParameterSelection.Query), False)
                                res.Add(meta.Values(QDpParameterSelection.SingleValue), False)

                            Case QDpProcessingType.Authority
                                '"P - Single Value; M - Multiple Single Values; I - Interval; S - Selection Option ")
                                res.Add(meta.Values(QDpParameterSelection.SingleValue), False)
                                res.Add(meta.Values(QDpParameterSelection.MultipleSingle), False)
                                res.Add(meta.Values(QDpParameterSelection.Interval), False)
                                res.Add(meta.Values(QDpParameterSelection.SelectOption), False)
                            ' Every other processing type, including Nil "0", gets Table on top of
                            ' the four codes offered for Authority.
                            Case Else
                                '"P - Single Value; M - Multiple Single Values; I - Interval; S - Selection Option, T - Value table")
                                res.Add(meta.Values(QDpParameterSelection.SingleValue), False)
                                res.Add(meta.Values(QDpParameterSelection.MultipleSingle), False)
                                res.Add(meta.Values(QDpParameterSelection.Interval), False)
                                res.Add(meta.Values(QDpParameterSelection.SelectOption), False)
                                res.Add(meta.Values(QDpParameterSelection.Table), False)
                        End Select
                    End If

                ' Types "3", "4" and "5" allow only SingleValue; QDpProcessingType's setter also
                ' forces SingleValue for type "4".
                Case "4"
                    '"P - Single Value; ")
                    res.Add(meta.Values(QDpParameterSelection.SingleValue), False)

                Case "3"
                    '"P - Single Value; ")
                    res.Add(meta.Values(QDpParameterSelection.SingleValue), False)

                Case "5"
                    '"P - Single Value; ")
                    res.Add(meta.Values(QDpParameterSelection.SingleValue), False)

                ' Type "2" allows single and multiple single values, but no interval, selection
                ' option or table.
                Case "2"
                    res.Add(meta.Values(QDpParameterSelection.SingleValue), False)
                    res.Add(meta.Values(QDpParameterSelection.MultipleSingle), False)

            End Select
        End If

        Return res
    End Function 'ValuesAllowed 
End Class 'QDpParameterSelection
    ''' <summary>
    ''' Processing kind of a variable, stored as a code string from the constants below. Its setter
    ''' keeps the owning variable's replacement object, input flag, characteristic and parameter
    ''' selection in step with the chosen code.
    ''' </summary>
    Friend Class QDpProcessingType
        Inherits QDpEnumeratorBase


#Region " Class Members "
        'Unchanged names
        Const cPropertyName As String = "ProcessingType"
        'Values for property
        Public Const Nil As String = "0"
        Public Const ReplacementPath As String = "1"
        Public Const CustomerExit As String = "3"
        Public Const SapExit As String = "4"
        Public Const ManualEntry As String = "5"
        Public Const Authority As String = "6"
        ' Planning kinds named by the dimension sign and entry type; codes apart from the ones above.
        Public Const EntryType As String = "7"
        Public Const SingleValueList As String = "8"
        Public Const OptionalList As String = "9"
        Public Const OptionalSingleValue As String = "A"
#End Region 'Class Members

#Region " Class Implementation "
        Protected Overrides Sub Init()
            Me.pValuesAllowedRestricted = True
            Me.pCharacteristic = QDmMetaBase.MetaProcessingType
            Me.pDisplayText = QDgGlobal.TextPool("ZXL", "Process As")
        End Sub
        Public Sub New(ByVal iOwner As IQDNamedObject)
            MyBase.New(iOwner, cPropertyName)
        End Sub
#End Region 'Class Implementation

        ''' <summary>
        ''' A new processing type starts as Nil "0", which ValuesAllowed never offers for any
        ''' variable type.
        ''' </summary>
        Protected Overrides Function ValueInitial() As String
            Return Nil '"0"
        End Function 'ValueInitial

        ''' <summary>
        ''' Offers processing codes by variable type; the codes EntryType through
        ''' OptionalSingleValue are never offered here. Example: a new type "4" variable outside an
        ''' SAP system gets ManualEntry, ReplacementPath and CustomerExit, because SapExit is
        ''' removed below.
        ''' </summary>
        Public Overrides Function ValuesAllowed() As QDcValue
            Dim meta As QDmProcessingType = QDmMetaBase.MetaProcessingType
            Dim res As QDcValue = New QDcValue(meta, QDgGlobal.DisplayClassAndMethod)
            Dim var As QDbVariable = Nothing
            meta.GetValues(False)

            If TypeOf pOwner Is QDbVariable Then

                var = CType(pOwner, QDbVariable)

                Select Case var.VariableType.Value
                    Case "1"
                        res.Add(meta.Values(QDpProcessingType.ManualEntry), False)
                        res.Add(meta.Values(QDpProcessingType.ReplacementPath), False)
                        res.Add(meta.Values(QDpProcessingType.CustomerExit), False)
                        res.Add(meta.Values(QDpProcessingType.SapExit), False)
                        res.Add(meta.Values(QDpProcessingType.Authority), False)
                    Case "4"
                        res.Add(meta.Values(QDpProcessingType.ManualEntry), False)
                        res.Add(meta.Values(QDpProcessingType.ReplacementPath), False)
                        res.Add(meta.Values(QDpProcessingType.CustomerExit), False)
                        res.Add(meta.Values(QDpProcessingType.SapExit), False)
                    Case "3"
                        res.Add(meta.Values(QDpProcessingType.ManualEntry), False)
                        res.Add(meta.Values(QDpProcessingType.ReplacementPath), False)
                        res.Add(meta.Values(QDpProcessingType.CustomerExit), False)
                        res.Add(meta.Values(QDpProcessingType.SapExit), False)
                    Case "5"
                        res.Add(meta.Values(QDpProcessingType.ManualEntry), False)
                        res.Add(meta.Values(QDpProcessingType.CustomerExit), False)
                        res.Add(meta.Values(QDpProcessingType.SapExit), False)
                    Case "2"
                        res.Add(meta.Values(QDpProcessingType.ManualEntry), False)
                        res.Add(meta.Values(QDpProcessingType.CustomerExit), False)
                        res.Add(meta.Values(QDpProcessingType.SapExit), False)
                        res.Add(meta.Values(QDpProcessingType.Authority), False)

                End Select

                ' SapExit is withheld only from new variables when not running against an SAP
                ' system, so an existing variable keeps it in its list.
                If Not QDgGlobal.IsSAPSystem AndAlso var.IsNew AndAlso res.Contains(QDpProcessingType.SapExit) Then
                    res.Remove(QDpProcessingType.SapExit)
                End If
            End If

            Return res

        End Function 'ValuesAllowed

        Protected Overrides Property pValue() As Object
            Get
                Return MyBase.pValue
            End Get
            Set(ByVal Value As Object)
                Dim CharacteristicCollection As QDmCharacteristic
                Dim infoObject As QDbCharacteristic
                Dim var As QDbVariable = Nothing
                Dim c As QDbCharacteristic = Nothing
                ' The check is by reference and skips Nothing, so an equal code held in a
                ' different string instance still reruns the adjustments below. The value is
                ' stored first, so it is in place before the variable's other properties change.
                If Value IsNot MyBase.pValue AndAlso Value IsNot Nothing Then
                    infoObject = Nothing
                    CharacteristicCollection = QDmMetaBase.MetaCharacteristic
                    MyBase.pValue = Value
                    If TypeOf pOwner Is QDbVariable Then
                        var = CType(pOwner, QDbVariable)
                        ' Type "1": ReplacementPath sets replacement object "Q" and turns off
                        ' VarInput. Any other code clears the replacement object and downgrades a
                        ' Query selection, which QDpParameterSelection offers only under
                        ' ReplacementPath.
                        If var.VariableType.Value = "1" Then
                            If Value.ToString() = "1" Then
                                var.ReplaceObject.Value = "Q"
                                var.VarInput.Value = False
                            Else
                                var.ReplaceObject.Value = ""
                                If var.ParameterSelection.Value = QDpParameterSelection.Query Then
                                    var.ParameterSelection.Value = QDpParameterSelection.SingleValue
                                End If
                            End If
                        ElseIf var.VariableType.Value = "4" Then
                            If Value.ToString() = "1" Then
                                var.ReplaceObject.Value = "I"
                                var.VarInput.Value = False
                                ' Defaults the reference to the first non-technical
                                ' characteristic, if there is one. It then binds the variable's
                                ' Characteristic to the matching info object when the lookup
                                ' returns one.
                                If CharacteristicCollection.ValuesNonTechnical(QDeInfoObjectFilter.All).Count > 0 Then
                                    var.CharacteristicReference.Value = CharacteristicCollection.ValuesNonTechnical(QDeInfoObjectFilter.All)(0).Name
                                End If
                                If Not var.CharacteristicReference.IsInitial Then
                                    infoObject = CType(QDgGlobal.InfoObjects.Item(var.CharacteristicReference.Value), QDbCharacteristic)
                                    If Not infoObject Is Nothing Then
                                        var.Characteristic = infoObject
                                    End If
                                End If
                            Else
                                ' Any code other than ReplacementPath binds the variable to the
                                ' fixed "1FORMULA" info object and reference.
                                c = CType(QDgGlobal.InfoObjects("1FORMULA"), QDbCharacteristic)
                                var.Characteristic = c
                                var.CharacteristicReference.Value = "1FORMULA"
                            End If
                            ' Forced for every code on type "4". The write goes through
                            ' QDpParameterSelection's setter, which clears the first selection
                            ' line's ranges when the code actually changes and the variable is not
                            ' initializing.
                            var.ParameterSelection.Value = QDpParameterSelection.SingleValue
                        ElseIf var.VariableType.Value = "3" Then
                            ' Type "3" mirrors type "4", but it falls back to "1TEXT" and leaves
                            ' the parameter selection alone.
                            If Value.ToString() = "1" Then
                                var.ReplaceObject.Value = "I"
                                var.VarInput.Value = False
                                If CharacteristicCollection.ValuesNonTechnical(QDeInfoObjectFilter.All).Count > 0 Then
                                    var.CharacteristicReference.Value = CharacteristicCollection.ValuesNonTechnical(QDeInfoObjectFilter.All)(0).Name
                                End If
                                If Not var.CharacteristicReference.IsInitial Then
                                    infoObject = CType(QDgGlobal.InfoObjects.Item(var.CharacteristicReference.Value), QDbCharacteristic)
                                    If Not infoObject Is Nothing Then
                                        var.Characteristic = infoObject
                                    End If
                                End If
                            Else
                                c = CType(QDgGlobal.InfoObjects("1TEXT"), QDbCharacteristic)
                                var.Characteristic = c
                                var.CharacteristicReference.Value = "1TEXT"
                            End If
                        ElseIf var.VariableType.Value = "5" Then
                        ElseIf var.VariableType.Value = "2" Then
                        End If
                    End If
                End If
            End Set
        End Property 'pValue
    End Class 'QDpProcessingType
