''' <summary>
''' Collection of QDbCharacteristic entries. All members forward to QDcInfoObject and only
''' narrow the element type.
''' </summary>
Friend Class QDcCharacteristic
    Inherits QDcInfoObject
    Public Sub New(ByVal iDebugId As String)
        MyBase.new(iDebugId)
    End Sub
    'kopierter Konstruktor von Eltern-Klasse

    Public Overloads Function Add(ByVal iValue As QDbCharacteristic) As Integer
        Return MyBase.Add(iValue)
    End Function

    ''' <summary>
    ''' iWithDuplicates is passed through unchanged; the base class decides what happens to a
    ''' duplicate.
    ''' </summary>
    Public Overloads Function Add(ByVal iValue As QDbCharacteristic, ByVal iWithDuplicates As Boolean) As Integer
        Return MyBase.Add(iValue, iWithDuplicates)
    End Function

    ''' <summary>
    ''' Removes the specified iValue from the collection
    ''' </summary>
    ''' <param name="iValue">Instance member to be removed</param>
    ''' <remarks></remarks>
    Public Overloads Sub Remove(ByVal iValue As QDbCharacteristic)
        MyBase.Remove(iValue)
    End Sub
    ''' <summary>
    ''' Test if the specified iValue exists within the collection
    ''' </summary>
    ''' <param name="iValue">object with possible existance within the collection</param>
    ''' <returns>True if found, false otherwise</returns>
    ''' <remarks></remarks>
    Public Overloads Function Contains(ByVal iValue As QDbCharacteristic) As Boolean
        Return MyBase.Contains(iValue)
    End Function

    ''' <summary>
    ''' the Insert method inserts an object into a collection at the specified index position
    ''' </summary>
    ''' <param name="iIndex">specifies the position</param>
    ''' <param name="iValue">the instance member to be inserted</param>
    ''' <remarks></remarks>
    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbCharacteristic)
        MyBase.Insert(iIndex, iValue)
    End Sub

    ''' <summary>
    ''' the item property is default and allows index based access to the
    ''' collection by specifying the array index
    ''' </summary>
    ''' <param name="iIndex">array index</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public Overloads Property Item(ByVal iIndex As Integer) As QDbCharacteristic
        Get
            ' Throws InvalidCastException if the stored entry is not a QDbCharacteristic.
            Return CType(MyBase.Item(iIndex), QDbCharacteristic)
        End Get
        Set(ByVal Value As QDbCharacteristic)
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
    Default Public Overloads Property Item(ByVal iKey As String) As QDbCharacteristic
        Get
            ' The key lookup is done by the base class; this getter only casts the result.
            Return CType(MyBase.Item(iKey), QDbCharacteristic)
        End Get
        Set(ByVal Value As QDbCharacteristic)
            MyBase.Item(iKey) = Value
        End Set
    End Property

    ''' <summary>
    ''' IndexOf is a property whose setter is also forwarded to the base class.
    ''' </summary>
    Public Overloads Property IndexOf(ByVal iValue As QDbCharacteristic) As Integer
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property
End Class
