Imports System.Reflection

''' <summary>
''' Holds all the Items of a workbook.
''' </summary>
Public Class BExItems
    Implements IEnumerable, IDisposable
    ''' <summary>
    ''' WithEvents hooks ProcessCmd to the application's events; Dispose clears it to unhook the
    ''' handler.
    ''' </summary>
    Private WithEvents pApp As BExApplication
    Private pDic As IDictionary

    ''' <summary>
    ''' Creates a new instance of this class, called internally
    ''' </summary>
    Friend Sub New(ByVal iApplication As BExApplication)
        MyBase.New()
        ' Keyed by ITEM_NAME. A Hashtable keeps no insertion order, so enumeration and Serialize
        ' output follow no particular order.
        pDic = New Hashtable
        pApp = iApplication
    End Sub

    ''' <summary>
    ''' retrieves the deserialized data and builds the subordinated objects
    ''' </summary>
    Friend Sub CreateFromDeSer(ByVal iItems As BExDeSer_Item())
        Trace.WriteLine("Trying to deserialize the Items...")

        'Creates in every runnable function an instance of the desired class
        Dim lVariable As BExDeSer_Item
        For Each lVariable In iItems
            ' CreateItem reports its own errors, so one bad item does not stop the rest from
            ' loading.
            CreateItem(GetParameter(lVariable.Properties))
        Next
    End Sub

    ''' <summary>
    ''' separates the call to a special procedure from the CreateFromDeSer function avoides stack overflow
    ''' </summary>
    Private Sub CreateItem(ByVal iParameter As BExParameter)
        Try
            Dim lAssembly As [Assembly]
            Dim lClass As Type
            Dim lInstance As BExItem
            Dim lAssemblyName As String
            Dim lClassName As String

            ' Both names are taken from index 0. An assembly name that Assembly.Load cannot
            ' resolve throws and is reported by the outer handler.
            lAssemblyName = iParameter.Item("RENDER_ASSEMBLY", 0)
            lClassName = iParameter.Item("RENDER_CLASS", 0)

            'Loads the assembly with the given name
            lAssembly = [Assembly].Load(lAssemblyName)

            'loads the class into memory
            lClass = lAssembly.GetType(lClassName)

            'only item classes may be instanciated
            If lClass Is Nothing OrElse Not GetType(BExItem).IsAssignableFrom(lClass) Then
                ' The check runs before Activator.CreateInstance, which also needs a public
                ' parameterless constructor; this error ends in the outer handler.
                Throw New InvalidCastException("The class " & lClassName & " is not an item class.")
            End If

            'instanciates the class and aquires a reference
            lInstance = CType(Activator.CreateInstance(lClass), BExItem)
            Try
                ' The item is stored only after CreateInternal succeeds; DeleteMe and
                ' CreationFailed drop it without a message.
                lInstance.CreateInternal(iParameter, pApp)
                ' A duplicate ITEM_NAME makes Hashtable.Add throw; the outer handler reports it
                ' and the existing item stays. The new instance is disposed first.
                If pDic.Contains(iParameter.Item("ITEM_NAME", 0)) Then lInstance.Dispose()
                pDic.Add(iParameter.Item("ITEM_NAME", 0), lInstance)
            Catch ex As BExItem.DeleteMe

            Catch ex As BExItem.CreationFailed

            End Try
        Catch ex As Exception
            ' Errors are reported and not rethrown, so the caller continues.
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return pDic.Count
        End Get
    End Property

    ''' <summary>
    ''' Deletes the item with the specified name
    ''' </summary>
    Public Sub Delete(ByVal iName As String)
        Dim lItem As BExItem
        ' Unknown names return Nothing and are ignored.
        lItem = Me(iName)
        If Not lItem Is Nothing Then
            lItem.Delete()
            pDic.Remove(iName)
        End If
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dim lItem As BExItem
        For Each lItem In Me
            lItem.Dispose()
        Next
        pApp = Nothing
        pDic = Nothing
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Returns the Enumerator over the Item objects
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Enumerates the live values; changing the dictionary during a For Each makes the
        ' enumerator throw InvalidOperationException.
        Return pDic.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Builds a parameter from the serialized data set
    ''' </summary>
    Private Shared Function GetParameter(ByVal iItemProp() As BExDeSer_ItemProp) As BExParameter
        Dim lItemProp As BExDeSer_ItemProp
        Dim lParameter As New BExParameter
        For Each lItemProp In iItemProp
            ' Name plus Index lets one property hold several values.
            lParameter.Add(lItemProp.Name, lItemProp.Index, lItemProp.Value)
        Next
        GetParameter = lParameter
    End Function

    ''' <summary>
    ''' Returns a specific Item
    ''' </summary>
    ''' <param name="iName">Technical Name of the Item (Name in the Namebox)</param>
    Default Public ReadOnly Property Item(ByVal iName As String) As BExItem
        Get
            ' A Nothing name makes Hashtable.Contains throw ArgumentNullException.
            If pDic.Contains(iName) Then
                Item = CType(pDic(iName), BExItem)
            Else
                Item = Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Receives commands from the Application
    ''' </summary>
    Private Sub ProcessCmd(ByVal iParameter As BExParameter) Handles pApp.ProcessCmd
        ' Activates the process command routine
        Select Case iParameter.Item("CMD", 0)
            Case "SET_ITEM"
                ' Items set at runtime go through the same path as items loaded from the workbook.
                CreateItem(iParameter)
            Case "REMOVE_ITEM"
        End Select
    End Sub

    ''' <summary>
    ''' Removes all elements from the hashtable and calls the destructor
    ''' </summary>
    Friend Sub Remove()
        Dim lItem As BExItem
        ' Entries stay in the dictionary here; only Delete(name) also removes them.
        For Each lItem In Me
            lItem.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Returns the serialized data for every array elemet and as a parent node
    ''' </summary>
    Friend Function Serialize() As BExDeSer_Item()
        Dim lAl As New ArrayList
        Dim lIndex As Integer = 0
        Dim lItem As BExItem
        For Each lItem In Me
            Try
                ' An item raising DeleteMe is left out of the output but stays in the collection.
                lAl.Add(lItem.Serialize)
                lIndex = lIndex + 1
            Catch ex As BExItem.DeleteMe

            End Try
        Next
        'build the array, this is the direction containings the serialized data
        Serialize = CType(lAl.ToArray(GetType(BExDeSer_Item)), BExDeSer_Item())
    End Function

End Class
