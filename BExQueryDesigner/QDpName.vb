' String property holding an object's technical name. Assigning a different value upper-cases it
' unless the owner is a value whose characteristic allows lower case, then clears the generated
' flag and raises NameChanged. Generate instead fills in a name built from an element-type code
' and a UTC timestamp, then marks it as generated.
Option Explicit On
Option Strict On

Imports dramevel.bi.et.common.appl

Class QDpName
    Inherits QDpString

#Region " constants "
    Private Const cPropertyName As String = "Name"
#End Region

#Region " events "
    Public Event NameChanged(ByVal source As Object, ByVal e As QDaEventArgs)
    Protected Sub OnNameChanged()
        RaiseEvent NameChanged(Me, QDaEventArgs.Empty)
    End Sub
#End Region

#Region " instance variables "
    ''' <summary>
    ''' True only while the current name came from Generate; any later change through pValue resets
    ''' it.
    ''' </summary>
    Private mIsGeneratedName As Boolean
#End Region

#Region " constructors "
    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub
#End Region

#Region " TechnicalNameGenerate "
    Private Shared Function NamePatternGet(ByVal iElement As QDbElement) As String
        'priority ordered (0 has highest prio)
        Const cPattern1 As String = "{1:3}_{0}"
        Const cPattern9 As String = "ANY_{0}"
        Dim lResult As String
        ' Queries, filters, structures, restricted and calculated keyfigures and variables get the
        ' element-type pattern; any other element gets the ANY_ prefix with the timestamp.
        Select Case True
            Case TypeOf iElement Is QDbQuery
                lResult = cPattern1
            Case TypeOf iElement Is QDbFilter
                lResult = cPattern1
            Case TypeOf iElement Is QDbStructure
                lResult = cPattern1
            Case TypeOf iElement Is QDbRestrictedKeyfigure
                lResult = cPattern1
            Case TypeOf iElement Is QDbCalculatedKeyfigure
                lResult = cPattern1
            Case TypeOf iElement Is QDbVariable
                lResult = cPattern1
            Case Else
                lResult = cPattern9
        End Select
        Return lResult
    End Function

    Public Shared Function TechnicalNameGenerate(ByVal iInfoProvider As QDbInfoProvider, ByVal iElement As QDbElement) As String
        ' Static, so one last timestamp is shared by all calls of this method.
        Static lLastTimeStamp As DateTime
        Dim lResult As String
        Dim lTimeStamp As DateTime = DateTime.UtcNow
        ' Each call moves at least one second past the previous one. If the last stamp was
        ' 10:00:00.4 and now is 10:00:00.6, the new stamp becomes 10:00:01.6 and formats as
        ' ...100001, so names made in quick succession stay distinct. A clock set back never
        ' reuses an earlier stamp.
        If lTimeStamp < lLastTimeStamp Then lTimeStamp = lLastTimeStamp
        If lTimeStamp < lLastTimeStamp.AddSeconds(1) Then lTimeStamp = lTimeStamp.AddSeconds(1)
        lLastTimeStamp = lTimeStamp
        lResult = lTimeStamp.ToString("yyyyMMddHHmmss")
        lResult = String.Format(NamePatternGet(iElement), lResult, QDgEnum.ToAbap(iElement.ElementType), iInfoProvider.Name.Value, QDgGlobal.UserName, QDgGlobal.BWSystemName)
        Return lResult
    End Function
    Public Shared Function TechnicalNameGenerate(ByVal iApplicationData As QDbApplicationData, ByVal iElement As QDbElement) As String
        Return TechnicalNameGenerate(iApplicationData.InfoProvider, iElement)
    End Function

    Public Sub Generate(ByVal iApplicationData As QDbApplicationData)
        ' The flag is set after the assignment because the value setter clears it on every real
        ' change.
        Value = TechnicalNameGenerate(iApplicationData, CType(pOwner, QDbElement))
        IsGeneratedName = True
    End Sub
#End Region

#Region " serialisation / value "
    Protected Overrides Property pValue() As Object
        Get
            Return MyBase.pValue
        End Get
        Set(ByVal Value As Object)
            ' Equal values are ignored, so assigning the same name again neither resets the flag
            ' nor raises NameChanged.
            If Not Value.Equals(MyBase.pValue) Then
                'we need to set the technical name to upper case (GFO requirement with "Name" only)
                Dim lValue As String = CType(Value, String)
                If TypeOf pOwner Is QDbValue AndAlso CType(pOwner, QDbValue).Characteristic IsNot Nothing AndAlso CType(pOwner, QDbValue).Characteristic.LowerCaseAllowed Then
                    MyBase.pValue = lValue
                Else
                    MyBase.pValue = lValue.ToUpper
                End If
                IsGeneratedName = False
                OnNameChanged()
            End If
        End Set
    End Property

    Public Property IsGeneratedName() As Boolean
        Get
            Return mIsGeneratedName
        End Get
        Set(ByVal Value As Boolean)
            mIsGeneratedName = Value
        End Set
    End Property

    Public Overrides Function ValueResolved() As String
        Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "- Do not call ValueResolved for technical names", "")
        Return MyBase.Value
    End Function

    Public Overrides Function ValueDefault() As String
        Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "- Do not call ValueResolved for technical names", "")
        Return MyBase.Value
    End Function

    ''' <summary>
    ''' Always False, since technical names come from no default source.
    ''' </summary>
    Public Overrides Function CanProvideDefault(Optional ByVal iParent As Object = Nothing) As Boolean
        Return False
    End Function
#End Region

End Class
