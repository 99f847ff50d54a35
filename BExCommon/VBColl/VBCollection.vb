Imports System.Collections

Namespace VBColl

   ''' <summary>Provides an enumerable, collection of object.</summary>
   Public Class VBCollection
      Implements IEnumerable


      ''' <summary>Event handler delegate to get change notification</summary>
      Public Event CollectionChanged(ByVal Sender As Object)


#Region "Private methods"

      ''' <summary>
      ''' Holds values under string keys. VB Collection positions are 1-based, while most Int32
      ''' positions in this class are 0-based and get shifted by one first.
      ''' </summary>
      Private mCollection As New Collection

#End Region

      'mCollection besteht aus Paaren, bestehend aus:
      ' 1. Der eigentliche Wert. Soll es Objekte enthalten, sind die als LightWeightObjekte
      '    zu gestalten, da weder ein Default-CTor, noch eine Method Clone bekannt sind
      ' 2. Der Schlüssel, ist immer ein Text, da nur bei existerenden Schlüssel Values geändert
      '    und erschaffen  werden können.

      '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
      Public Sub New()
         '---------------------------------------------------
      End Sub
      '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
#Region "modification"

      ''' <summary>Removes all items.</summary>
      ''' <remarks></remarks>
      Public Sub Clear()
         '----------------------------------------------
         Do While mCollection.Count > 0
            ' Always removes position 1, so the loop ends once the collection is empty. No
            ' CollectionChanged is raised here.
            mCollection.Remove(1)
         Loop
      End Sub

      ''' <summary>Adds a new item at the last position.</summary>
      ''' <param name="iItemTag">New item.</param>
      ''' <param name="iKey">Unique key.</param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function Add(ByVal iItemTag As Object, ByVal iKey As String) As Boolean
         '---------------------------------------------------------------------------
         mCollection.Add(iItemTag, iKey)
         ' A duplicate key makes the underlying Add throw, so True is the only value ever
         ' returned. Keys compare case-insensitively in a VB Collection.
         Return True
      End Function

      ''' <summary>Adds a new item before another item.</summary>
      ''' <param name="iItemTag">New item.</param>
      ''' <param name="iKey">Unique key.</param>
      ''' <param name="iBefore">Exists item key or number.</param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function Add(ByVal iItemTag As Object, ByVal iKey As String, ByVal iBefore As Object) As Boolean
         '--------------------------------------------------------------------------------------------------------
         mCollection.Add(iItemTag, iKey, iBefore)
         Return True
      End Function

      ''' <summary>Adds a new item after the reference item.</summary>
      ''' <param name="iItemTag">New item.</param>
      ''' <param name="iKey">Unique key.</param>
      ''' <param name="iBefore">Exists item key or number.</param>
      ''' <param name="iAfter">Exists item key or number.</param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function Add(ByVal iItemTag As Object, ByVal iKey As String, _
          ByVal iBefore As Object, ByVal iAfter As Object) As Boolean
         '-------------------------------------------------------------------
         mCollection.Add(iItemTag, iKey, iBefore, iAfter)
         Return True
      End Function

      ''' <summary>Adds a new item, or changes its value.</summary>
      ''' <param name="iItemTag">New item.</param>
      ''' <param name="iKey">Unique key.</param>
      ''' <returns></returns>
      ''' <remarks>If key not exists it will be added, otherwise the value is changed.</remarks>
      Public Function AddSafeHash(ByVal iItemTag As Object, ByVal iKey As String) As Boolean
         '--------------------------------------------
         If KeyExists(iKey) Then
            ' Goes through the Item setter, which removes the old entry and reinserts the new
            ' value at the same position.
            Me.Item(iKey) = iItemTag
         Else
            mCollection.Add(iItemTag, iKey)
         End If

         Return True
      End Function

#End Region


#Region "access"

      ''' <summary>Returns the position of the Object.</summary>
      ''' <param name="iObject">Object</param>
      ''' <returns>ItemNo.</returns>
      ''' <remarks></remarks>
      Public Function IndexOf(ByVal iObject As Object) As Short
         '-----------------------------------------------------
         Dim tiIndex As Short = 0

         Dim tObject As Object

         ' Compares by reference, not by value, and counts from 0. The Short counter limits
         ' positions to 32767; past that the increment overflows. An object not held gives -1.
         IndexOf = -1
         For Each tObject In mCollection
            If iObject Is tObject Then
               IndexOf = tiIndex
               Exit Function
            End If
            tiIndex += 1S
         Next

      End Function

      ''' <summary>Returns the position of a Key.</summary>
      ''' <param name="iKey">Object key.</param>
      ''' <returns>ItemNo.</returns>
      ''' <remarks></remarks>
      Public Function IndexOfKey(ByVal iKey As String) As Short
         '----------------------------------------------------

         Dim tObj As Object
         Try
            tObj = mCollection.Item(iKey)
         Catch tErr As Exception
            ' A missing key gives -1, which is never the position of an item.
            IndexOfKey = -1

            Exit Function
         End Try

         ' The lookup is by reference, so an object stored under two keys yields its first
         ' position.
         IndexOfKey = IndexOf(tObj)

      End Function

      ''' <summary>
      ''' Access (Read and Write) the indexth Item.
      ''' </summary>
      ''' <remarks></remarks>
      Default Public Property Item(ByVal iIndexKey As Object) As Object
         Get
            '----------------------------------------------------------
            If iIndexKey.GetType Is GetType(Int32) Then
               ' Only a boxed Int32 is treated as a 0-based position, so 0 becomes 1. Other
               ' numeric types and strings pass unchanged, and strings act as keys.
               iIndexKey = CInt(iIndexKey) + 1
            End If

            Try
               Return mCollection.Item(iIndexKey)
            Catch tExc As Exception
               ' A missing key or a position out of range gives Nothing instead of an exception.
               Return Nothing
            End Try
         End Get

         Set(ByVal Value As Object)
            If iIndexKey.GetType Is GetType(Int32) Then
               iIndexKey = CInt(iIndexKey) + 1
            End If

            Dim tItem As Object, tiIndex As Int32
            ' Unlike the getter, a missing key or position throws here.
            tItem = mCollection.Item(iIndexKey)
            tiIndex = IndexOf(tItem)

            If iIndexKey.GetType Is GetType(Int32) Then
               ' A position has no key to give back, so the value is replaced in place and the
               ' item keeps its key.
               CType(mCollection, IList)(CInt(iIndexKey) - 1) = Value
            Else
               mCollection.Remove(CType(iIndexKey, String))
               InsertAt(tiIndex, CStr(iIndexKey), Value)
            End If
         End Set

      End Property

      ''' <summary>Inserts an item at the given zero-based position.</summary>
      ''' <param name="iIndex">Position of the new item.</param>
      ''' <param name="iKey">Unique key.</param>
      ''' <param name="iObject">The new object.</param>
      ''' <remarks>If the position lies beyond the end, the item is added at the last position.</remarks>
      Public Sub InsertAt(ByVal iIndex As Integer, ByVal iKey As String, ByVal iObject As Object)
         '-----------------------------------------------------------------------------------------------
         iIndex = iIndex + 1
         ' With Count 3, iIndex 0 becomes 1 and the item goes before the current first one. An
         ' empty collection always appends.
         If (Me.Count = 0) Or (Me.Count < iIndex) Then
            Me.Add(iObject, iKey)
            Exit Sub
         End If
         Dim tBefore As Object = iIndex
         ' Only Before is given, because the Collection does not accept Before and After together.
         mCollection.Add(iObject, iKey, tBefore, Nothing)
      End Sub

      ''' <summary>Read only. Returns the no. of items.</summary>
      ReadOnly Property Count() As Integer
         Get
            '------------------------------------
            Return mCollection.Count
         End Get
      End Property

      Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
         ' Enumerates the stored values only. Keys are not exposed.
         Return mCollection.GetEnumerator
      End Function

#End Region


#Region "removal"

      ''' <summary>Removes a the item.</summary>
      ''' <param name="iIndex"></param>
      ''' <param name="iCount"></param>
      ''' <remarks></remarks>
      Public Sub RemoveRange(ByVal iIndex As Integer, ByVal iCount As Integer)
         '-------------------------------------------------------------------------
         For tiIndex As Integer = 1 To iCount
            If iIndex < mCollection.Count Then
               Me.RemoveAt(iIndex)
            End If
         Next
      End Sub

      ''' <summary>Removes a item, and return if no error occured. Key is num <= Short.MaxSize.</summary>
      ''' <param name="iIndexKey">Position, the first item has position (index) '1', not '0'.</param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function RemoveAt(ByVal iIndexKey As Int32) As Boolean
         '-------------------------------------------
         On Error Resume Next

         ' Shifts the 0-based position to the Collection's 1-based one, so 0 removes the first
         ' item.
         iIndexKey += 1

         mCollection.Remove(iIndexKey)

         ' Any failure, such as a position out of range, leaves the return value False and raises
         ' no event.
         If Err.Number Then Exit Function

         On Error GoTo 0

         RemoveAt = True

         ' Raised only after a successful removal. Adds, inserts, Clear and the Item setter never
         ' raise it.
         RaiseEvent CollectionChanged(Me)
      End Function

      ''' <summary>Removes a item, and return if no error occured. using the key identifier.</summary>
      ''' <param name="iIndexKey">Position, the first item has position (index) '1', not '0'.</param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function RemoveAt(ByVal iIndexKey As Int16) As Boolean
         '------------------------------------------------------------------------------------------
         On Error Resume Next

         iIndexKey += 1S

         mCollection.Remove(iIndexKey)

         If Err.Number Then Exit Function

         On Error GoTo 0

         RemoveAt = True
         RaiseEvent CollectionChanged(Me)
      End Function


      ''' <summary>Removes a item, and return if no error occured. Key is num <= Short.MaxSize.</summary>
      ''' <param name="iIndexKey">Position, the first item has position (index) '1', not '0'.</param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function Remove(ByVal iIndexKey As Int32) As Boolean
         '------------------------------------------------------------
         On Error Resume Next
         iIndexKey += 1

         mCollection.Remove(iIndexKey)

         If Err.Number Then Exit Function

         On Error GoTo 0

         Remove = True
         RaiseEvent CollectionChanged(Me)
      End Function

      ''' <summary>Removes a item, and return if no error occured. Key is num of kind Short.</summary>
      ''' <param name="iIndexKey">Position, the first item has position (index) '1', not '0'.</param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function Remove(ByVal iIndexKey As Int16) As Boolean
         '-------------------------------------------------------------
         On Error Resume Next
         iIndexKey += 1S

         mCollection.Remove(iIndexKey)

         If Err.Number Then Exit Function

         On Error GoTo 0

         Remove = True
         RaiseEvent CollectionChanged(Me)
      End Function

      ''' <summary>Removes a item, and return if no error occured. Key is the textual key identifier.</summary>
      ''' <param name="iIndexKey">Position or key, the first item has position (index) '0', not '1'.</param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function Remove(ByVal iIndexKey As Object) As Boolean
         '----------------------------------------------------------
         On Error Resume Next

         ' A boxed Int32 here is a 0-based position, shifted as in the Int32 overload. Anything
         ' else is converted to a string key.
         If iIndexKey.GetType Is GetType(Int32) Then
            mCollection.Remove(CType(iIndexKey, Int32) + 1)
         Else
            mCollection.Remove(CType(iIndexKey, String))
         End If

         If Err.Number Then Exit Function

         On Error GoTo 0

         Remove = True
         RaiseEvent CollectionChanged(Me)
      End Function

      ''' <summary>Remove an item. Returns true id succfully removed. No Exception.</summary>
      ''' <param name="iIndexKey">Position or key, the first item has position (index) '0', not '1'.</param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function RemoveSafe(ByVal iIndexKey As Object) As Boolean
         '-----------------------------------------------------------
         Try
            ' Returns False rather than throwing on any failure.
            RemoveSafe = Remove(iIndexKey)
         Catch
         End Try
      End Function

#End Region


#Region "Helper for Default- and non-hierarchical Collections"

      ''' <summary>Returns True if a KeyName exists.</summary>
      ''' <param name="iKey"></param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function KeyExists(ByVal iKey As String) As Boolean
         '----------------------------------
         KeyExists = False

         Dim mItem As Object
         Try
            ' A successful lookup means the key exists. The flag is set only in the Catch and is
            ' inverted on return, so a missing key yields False.
            mItem = mCollection.Item(iKey)
         Catch
            KeyExists = True
         End Try

         Return Not KeyExists

      End Function

#End Region

   End Class

End Namespace
