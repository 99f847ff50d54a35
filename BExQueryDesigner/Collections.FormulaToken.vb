' Collection of QDbFormulaToken entries. In the formula editing area it is shown through a token
' view instead of the base view. Its typed members delegate to QDcCollectionBase, and adds and
' inserts never ask for duplicates. ElementsGet turns tokens back into query elements: it keeps
' the tokens whose ModelObject passes the type check and adds those model objects, not the tokens,
' to the caller's element collection.
Imports dramevel.bi.et.common.appl
Imports System.Diagnostics.CodeAnalysis


Friend Class QDcFormulaToken
    Inherits QDcCollectionBase

    '************************************************* Variables *************************************************

    Public Shared Empty As New QDcElement("QDcElement-Empty instance")

    '************************************************* Methods *************************************************

#Region "INIT, EXIT,..."
    Private Sub Init()
        ' Marks the collection as holding query elements; set right after the base constructor.
        IsContainingQueryElements = True
    End Sub
    Public Sub New(ByVal iDebugId As String)
        MyBase.New(iDebugId)
        Init()
    End Sub
#End Region

#Region "Add, Remove,..."
    Public Overloads Function Add(ByVal iValue As QDbFormulaToken) As Integer
        Add = MyBase.Add(iValue, False)
    End Function


    Public Overloads Sub Remove(ByVal iValue As QDbFormulaToken)
        MyBase.Remove(iValue)
    End Sub


    Public Overloads Function Contains(ByVal iValue As QDbFormulaToken) As Boolean
        Contains = MyBase.Contains(iValue)
    End Function


    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbFormulaToken)
        Insert(iIndex, iValue, False)
    End Sub
#End Region

    '************************************************* Properties *************************************************

#Region "Access to collection entries"
    Default Public Overloads Property Item(ByVal iIndex As Integer) As QDbFormulaToken
        Get
            Return MyBase.Item(iIndex)
        End Get
        Set(ByVal Value As QDbFormulaToken)
            MyBase.Item(iIndex) = Value
        End Set
    End Property


    Default Public Overloads Property Item(ByVal iKey As String) As QDbFormulaToken
        Get
            Return MyBase.Item(iKey)
        End Get
        Set(ByVal Value As QDbFormulaToken)
            MyBase.Item(iKey) = Value
        End Set
    End Property


    Public Overloads Property IndexOf(ByVal iValue As QDbFormulaToken) As Integer
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property
#End Region

    '************************************************* Nutzen /Dienste *************************************************


#Region "Anzeige-Dienste: die Detail-Abweichungsliste"
    Public Overrides Function ToDisplayViewGet(ByVal iDisplayContext As QDbDisplayContext, Optional ByVal iKeyExtension As String = "") As IQDView
        ' Only the FormulaEdit area gets the token view; every other area uses the base view
        ' lookup unchanged.
        If iDisplayContext.AreaType = QDeAreaType.FormulaEdit Then
            ' The view key is this context's pool id followed by iKeyExtension, so callers can
            ' vary the key through the extension. Setting ModelObject then ties the view back to
            ' this collection.
            ToDisplayViewGet = QDbViewToken.Create(iDisplayContext, ViewPoolId(iDisplayContext) & iKeyExtension)
            ToDisplayViewGet.ModelObject = Me
        Else
            ToDisplayViewGet = MyBase.ToDisplayViewGet(iDisplayContext, iKeyExtension)
        End If
    End Function
#End Region

#Region "Collect the elements contained in an expression etc."
    ''' <summary> Get the elements of the collection </summary>
    ''' <param name="cElements"> Collections where the found elements will be collected </param>
    ''' <param name="iType"> Optional parameter: if one is set the only type is returned </param>
    Public Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As Type = Nothing)
        Dim mFormulaToken As QDbFormulaToken

        For Each mFormulaToken In Me
            '**** Check for type ****
            If QDgGlobal.TypeChecks.IsType(mFormulaToken.ModelObject, iType, True) Then
                ' Duplicates are allowed, so a model object held by several tokens is added once
                ' per token. Example: two tokens that refer to the same element add it twice.
                cElements.Add(CType(mFormulaToken.ModelObject, QDbElement), True)
            End If
        Next
    End Sub
#End Region

End Class
