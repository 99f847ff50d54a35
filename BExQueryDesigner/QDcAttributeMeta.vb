''' <summary>
''' Collection of QDbAttributeMeta entries for the one characteristic given to the constructor.
''' Members forward to QDcValue and only narrow the element type.
''' </summary>
Friend Class QDcAttributeMeta
    Inherits QDcValue
    Private isSortNecessary As Boolean
    Public Sub New(ByVal iCharactersitic As QDbCharacteristic, ByVal iDebugId As String)
        MyBase.new(iCharactersitic, iDebugId)
    End Sub
    'kopierter Konstruktor von Eltern-Klasse

    Public Overloads Function Add(ByVal iValue As QDbAttributeMeta) As Integer
        Return MyBase.Add(iValue)
    End Function

    Public Overloads Function Add(ByVal iValue As QDbAttributeMeta, ByVal iWithDuplicates As Boolean) As Integer
        Return MyBase.Add(iValue, iWithDuplicates)
    End Function

    ''' <summary>
    ''' Removes the specified iValue from the collection
    ''' </summary>
    ''' <param name="iValue">Instance member to be removed</param>
    ''' <remarks></remarks>
    Public Overloads Sub Remove(ByVal iValue As QDbAttributeMeta)
        MyBase.Remove(iValue)
    End Sub
    ''' <summary>
    ''' Test if the specified iValue exists within the collection
    ''' </summary>
    ''' <param name="iValue">object with possible existance within the collection</param>
    ''' <returns>True if found, false otherwise</returns>
    ''' <remarks></remarks>
    Public Overloads Function Contains(ByVal iValue As QDbAttributeMeta) As Boolean
        Return MyBase.Contains(iValue)
    End Function

    ''' <summary>
    ''' the Insert method inserts an object into a collection at the specified index position
    ''' </summary>
    ''' <param name="iIndex">specifies the position</param>
    ''' <param name="iValue">the instance member to be inserted</param>
    ''' <remarks></remarks>
    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbAttributeMeta)
        MyBase.Insert(iIndex, iValue)
    End Sub

    ''' <summary>
    ''' the item property is default and allows index based access to the
    ''' collection by specifying the array index
    ''' </summary>
    ''' <param name="iIndex">array index</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public Overloads Property Item(ByVal iIndex As Integer) As QDbAttributeMeta
        Get
            ' Throws InvalidCastException if the entry at iIndex is not a QDbAttributeMeta.
            Return CType(MyBase.Item(iIndex), QDbAttributeMeta)
        End Get
        Set(ByVal Value As QDbAttributeMeta)
            MyBase.Item(iIndex) = Value
        End Set
    End Property

    ''' <summary>
    ''' the item property is default and allows key based access to the
    ''' collection by specifying the key
    ''' </summary>
    ''' <param name="iKey">key</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public Overloads Property Item(ByVal iKey As String) As QDbAttributeMeta
        Get
            Return CType(MyBase.Item(iKey), QDbAttributeMeta)
        End Get
        Set(ByVal Value As QDbAttributeMeta)
            MyBase.Item(iKey) = Value
        End Set
    End Property

    Public Overloads Property IndexOf(ByVal iValue As QDbAttributeMeta) As Integer
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property
    ''' <summary>
    ''' Loads only on the first call or when iReload is True. pLoaded takes the result of
    ''' GetAttributes, so a failed load leaves it False and the next call tries again.
    ''' </summary>
    Public Overrides Function GetValues(Optional ByVal iReload As Boolean = False) As Boolean
        If Not pLoaded Or iReload Then
            pLoaded = Me.Characteristic.GetAttributes(iReload)
            ' The sort flag and the redisplay are raised after every load attempt, also when
            ' GetAttributes returned False.
            isSortNecessary = True
            OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
        End If
        Return pLoaded
    End Function
End Class
