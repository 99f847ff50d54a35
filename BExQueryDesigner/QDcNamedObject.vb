''' -----------------------------------------------------------------------------
''' Project	 : QueryDesigner
''' Class	 : QDcNamedObject
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Helpclass for combined Named Collections
''' </summary>
''' -----------------------------------------------------------------------------
Class QDcNamedObject
    Inherits QDcCollectionBase

#Region "Initialisation"
    '------------------------------------------------------------------------------------------------------------ external access
    Public Sub New(ByVal iDebugId As String)

        ' Only the debug id is passed on; the collection keeps no state of its own.
        MyBase.New(iDebugId)

    End Sub
#End Region

#Region "Collection Methods"
    ' ------------------------------------------------------------------------------------------------------------------------ Add
    Public Shadows Function Add(ByVal iValue As IQDNamedObject) As Integer

        ' Accepts any IQDNamedObject, so objects of different classes can sit in one list; Add
        ' always passes False for duplicates.
        Add = MyBase.Add(iValue, False)

    End Function

    ' --------------------------------------------------------------------------------------------------------------------- Remove
    Public Shadows Sub Remove(ByVal iValue As IQDNamedObject)

        MyBase.Remove(iValue)

    End Sub

    '-------------------------------------------------------------------------------------------------------------------- Contains
    Public Shadows Function Contains(ByVal iValue As IQDNamedObject) As Boolean

        Contains = MyBase.Contains(iValue)

    End Function
    ' --------------------------------------------------------------------------------------------------------------------- Insert
    Public Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As IQDNamedObject)

        ' Insert also passes False, so neither entry point asks the base for duplicates.
        MyBase.Insert(iIndex, iValue, False)

    End Sub
    ' ----------------------------------------------------------------------------------------------------------------- Item (1)
    Default Public Shadows Property Item(ByVal iIndex As Integer) As IQDNamedObject

        Get
            Return MyBase.Item(iIndex)

        End Get

        Set(ByVal Value As IQDNamedObject)

            MyBase.Item(iIndex) = Value

        End Set

    End Property
    ' ----------------------------------------------------------------------------------------------------------------- Item (2)
    Default Public Shadows Property Item(ByVal iKey As String) As IQDNamedObject

        Get
            ' Key lookup returns the base result typed as IQDNamedObject.
            Return MyBase.Item(iKey)

        End Get

        Set(ByVal Value As IQDNamedObject)

            MyBase.Item(iKey) = Value
        End Set

    End Property
    ' ---------------------------------------------------------------------------------------------------------------------- IndexOf
    Public Shadows Property IndexOf(ByVal iValue As IQDNamedObject) As Integer

        Get
            IndexOf = MyBase.IndexOf(iValue)
        End Get

        Set(ByVal Value As Integer)
            ' The setter passes the new position straight to the base.
            MyBase.IndexOf(iValue) = Value
        End Set

    End Property

#End Region

End Class
