' Keeps a filterable dropdown list that shows recent history entries ahead of a static data
' source, and stores that history in settings sections through BExRegistryServices. HistoryInit or
' HistoryLoadMerge reads saved rows into mHistoryList, and Rebuild then joins history and static
' items into mFullSet. RefilterSet copies the items that match the uppercase filter into the list
' itself and raises ListChanged. Saving a value moves it to the front of the history, trims the
' history to HistoryLength, then clears the settings section and rewrites it with numbered key and
' "_Text" rows.
Option Strict On
Option Explicit On 


Namespace BExControls.BExBCTwoColumnDD
Public Class BExHistoryEnabledSet
    Inherits ArrayList

    'additional functionality for use in BExEditBoxStaticBindingItemControl

    'should contains combination of
    'static part set
    'historylist
    'filtered union set of the two above

    Public Event ListChanged(ByVal Sender As Object, ByVal Args As EventArgs)

    Public HistoryActive As Boolean = True

    Private mStaticSet As IList
    Private mHistoryList As New ArrayList
    Private mFilteredSet As IList
    Private mFullSet As New ArrayList


    Private mFilter As String


    Public Sub New()
        ' Starts with room for 10 items; the list still grows past that.
        MyBase.New(10)
    End Sub

    Public Overloads Sub HistorySaveHistoryValue(ByVal iNewObj As Object)
        ' Updates the in-memory history and the stored settings, but does not call Rebuild, so the
        ' visible list keeps its old contents until the next reload or rebuild.
        implHistorySaveCurrentValue(iNewObj)
    End Sub

    Public Property StaticSet() As IList
        Get
            Return mStaticSet
        End Get
        Set(ByVal Value As IList)
            mStaticSet = Value
            ' Each assignment rebuilds the combined list and raises ListChanged.
            Rebuild()
        End Set
    End Property

    Public Property Filter() As String
        Get
            Return mFilter
        End Get
        Set(ByVal Value As String)
            ' The filter is stored in uppercase so matches can compare prefixes without regard to
            ' case. In VB an unset (Nothing) filter equals "", so setting "" first does not
            ' refilter.
            If mFilter = Value.ToUpper Then Return
            mFilter = Value.ToUpper()
            RefilterSet()
        End Set
    End Property

    Protected oEditID As String = "ABC"
    Protected oUserID As String = "DEF"
    Public HistoryRegKeyValueKey As String

    Public Sub HistoryInit(ByVal iAppKey As String, ByVal iHistoryRegKey As String, ByVal iDatasource As IList)
        mRegKeyAppKey = iAppKey
        HistoryRegKeyValueKey = iHistoryRegKey
        ' The static set is assigned to the field, not the property, so only one Rebuild runs, the
        ' one at the end of the load.
        mStaticSet = iDatasource
        HistoryLoadMerge()
    End Sub

    Private Sub RefilterSet()

        Me.Clear()
        For Each lobj As Object In mFullSet
            If matches(lobj, mFilter) Then
                Add(lobj)
            End If
        Next
        ' Raised after every refilter, and therefore after every Rebuild, with Nothing as the
        ' event args.
        RaiseEvent ListChanged(Me, Nothing)
    End Sub


    Private Function matches(ByVal iObj As Object, ByVal iUppercaseFilter As String) As Boolean

        ' An empty or Nothing filter matches every item.
        If iUppercaseFilter = String.Empty Then
            Return True
        End If


        ' Key/text items match when either the text or the key starts with the filter. For
        ' example, filter "AB" matches text "abc" or key "Ab1"; other objects are tested by their
        ' ToString.
        If TypeOf iObj Is IBExCBItemKeyText Then


            If CType(iObj, IBExCBItemKeyText).getText <> String.Empty Then 'regardsless of captext or inkey, only screen on value
                If CType(iObj, IBExCBItemKeyText).getText.ToUpper.StartsWith(iUppercaseFilter) Then Return True
            End If
            If CType(iObj, IBExCBItemKeyText).getKey <> String.Empty Then
                If CType(iObj, IBExCBItemKeyText).getKey.ToUpper.StartsWith(iUppercaseFilter) Then Return True
            End If

            Return False

        Else

            If iObj.ToString <> String.Empty Then
                If iObj.ToString.ToUpper().StartsWith(iUppercaseFilter) Then Return True
            End If

            Return False

        End If

    End Function

    Public Shared Function IListGetKeyEntry(ByVal iList As IList, ByVal iKey As String) As Object
        For Each li As Object In iList
            ' An empty key finds nothing, even when a list item has an empty key.
            If iKey = String.Empty Then
                Return Nothing
            Else
                If TypeOf li Is IBExCBItemKeyText Then
                    If CType(li, IBExCBItemKeyText).getKey <> iKey Then
                        Continue For
                    Else
                        Return li
                    End If
                Else
                    If li.ToString() = iKey Then
                        Return li
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the zero-based position of the first item whose key, or whose ToString for plain
    ''' objects, equals iKey. It returns -1 for a Nothing list, an empty key or no match.
    ''' </summary>
    Public Shared Function IListGetKeyIndex(ByVal iList As IList, ByVal iKey As String) As Integer

        If iList Is Nothing Then Return -1

        Dim i As Integer = 0
        For Each li As Object In iList
            If iKey = String.Empty Then
                Return -1
            Else
                If TypeOf li Is IBExCBItemKeyText Then
                    If CType(li, IBExCBItemKeyText).getKey = iKey Then
                        Return i
                    End If
                Else
                    If li.ToString = iKey Then
                        Return i
                    End If
                End If
            End If
            i += 1
        Next
        Return -1
    End Function


    Protected oHistoryLength As Integer = 5
    Protected Const DefaultHistoryLength As Integer = 5

    Public Property HistoryLength() As Integer
        Get
            Return oHistoryLength
        End Get
        Set(ByVal Value As Integer)
            ' Zero and negative lengths are ignored, so the history always keeps room for at least
            ' one entry.
            If Value <= 0 Then Return
            oHistoryLength = Value
            Exit Property
        End Set
    End Property

    
    Public Sub HistoryInit()
        ' implHistoryLoadMerge clears the history again, so this call only makes the reset
        ' explicit.
        mHistoryList.Clear()
        HistoryLoadMerge()
    End Sub

    Private Function SectionID() As String
        ' The settings section combines the history value key with oUserID, so each value key has
        ' its own section.
        Return "EDIT_HISTORY:" & HistoryRegKeyValueKey & ":" & oUserID
    End Function


    Public Sub HistoryLoadMerge()
        implHistoryLoadMerge()
    End Sub

    Protected mMergedFromRegistry As Boolean = False
    Protected oHistoryRegistryMergeOrder As EnumHistoryRegistryMergeOrder = EnumHistoryRegistryMergeOrder.Top

    Private Sub implHistoryLoadMerge()

        mHistoryList.Clear()

        ' With no application key there is nothing to read, so only the static set is shown.
        If Len(RegKeyAppKey) = 0 Then
            Rebuild()
            Return
        End If

        Dim lsettings As String(,) = HistorySettings.InSaveOrder(BExRegistryServices.GetAllSettings(RegKeyAppKey, SectionID))

        ' Fewer than two rows means there cannot be both a key row and its "_Text" row.
        If IsNothing(lsettings) OrElse UBound(lsettings, 1) < 1 Then
            Rebuild()
            Return
        End If

        Dim lSeqKeys As New ArrayList(UBound(lsettings, 1))
        Dim lValueDic As New Hashtable(UBound(lsettings, 1))
        Dim linSeqValueDic As String
        Dim lTextDic As New Hashtable(UBound(lsettings, 1))   


        Dim i As Integer

        
        Dim ltext As String


        For i = 0 To UBound(lsettings, 1)
            ' Each stored entry takes two rows (key and "_Text"), so at most 2 × HistoryLength
            ' rows are read.
            If i >= 2 * oHistoryLength Then
                Exit For
            End If
            ltext = lsettings(i, 0)

            linSeqValueDic = lsettings(i, 1)
            
            ' A name such as "3_Text" holds the text for entry "3". Plain names hold the key.
            ' lSeqKeys keeps the entry names in the order the rows arrive.
            If ltext.EndsWith("_Text") Then
                ltext = ltext.Substring(0, ltext.Length - "_Text".Length)
                lTextDic.Add(ltext, linSeqValueDic)
            Else
                lValueDic.Add(ltext, linSeqValueDic)
            End If

            If Not (lSeqKeys.Contains(ltext)) Then
                lSeqKeys.Add(ltext)
            End If

            
        Next


        i = 0
        Dim loadlen As Integer = Math.Min(lSeqKeys.Count - 1, oHistoryLength)

        Dim c As Integer = 0
        ' c counts only the entries actually added, so duplicates and text-only entries do not use
        ' up HistoryLength.
        While i < lSeqKeys.Count AndAlso c < oHistoryLength

            Dim stKey As String = CType(lSeqKeys(i), String)


            ' An entry needs a key row. A "_Text" row with no matching key row is skipped.
            If lValueDic.ContainsKey(stKey) Then
                If lTextDic.ContainsKey(stKey) Then
                    Dim lKEyValueObj As Object = CreateKeyValueObject(CType(lTextDic(stKey), String), CType(lValueDic(stKey), String))
                    ' Entries whose key is already in the history are dropped, so the first
                    ' occurrence in row order wins.
                    If Not ContainsKey(mHistoryList, getKey(lKEyValueObj)) Then
                        mHistoryList.Add(lKEyValueObj)
                        c += 1
                    End If

                Else
                    ' An entry with no text row is built with the "%NV%" marker as its text.
                    Dim lKeyObj As Object = CreateKeyValueObject("%NV%", CType(lValueDic(stKey), String))
                    If Not ContainsKey(mHistoryList, getKey(lKeyObj)) Then
                        mHistoryList.Add(lKeyObj)
                        c += 1
                    End If
                End If
            End If

            i = i + 1
        End While

        Rebuild()
    End Sub


    

    Private Sub Rebuild()
        ' History items come first, then static items. Items present in both are not merged.
        mFullSet.Clear()

        If Not mHistoryList Is Nothing Then
            For Each lobj As Object In mHistoryList
                mFullSet.Add(lobj)
            Next
        End If


        If Not mStaticSet Is Nothing Then
            For Each lobj As Object In mStaticSet
                mFullSet.Add(lobj)
            Next
        End If

        RefilterSet()

    End Sub


    Private Function ContainsKey(ByVal iList As IList, ByVal iKEy As String) As Boolean

        For Each lObj As Object In iList
            If getKey(lObj) = iKEy Then Return True
        Next

        Return False
    End Function

    Public Shared Function getKey(ByVal iObj As Object) As String

        ' Key/text items give their key. Nothing gives "(null)", and other objects give their
        ' ToString.
        If TypeOf iObj Is IBExCBItemKeyText Then
            Return CType(iObj, IBExCBItemKeyText).getKey
        End If

        If iObj Is Nothing Then
            Return "(null)"
        Else
            Return iObj.ToString
        End If


    End Function

    Friend Shared Function hasText(ByVal iObj As Object) As Boolean
        Return (TypeOf iObj Is IBExCBItemKeyText)

    End Function

    Friend Shared Function getText(ByVal iObj As Object) As String
        If TypeOf iObj Is IBExCBItemKeyText Then
            Return CType(iObj, IBExCBItemKeyText).getText
        Else
            Return iObj.ToString

        End If

    End Function

    Protected Shared Function CreateKeyValueObject(ByVal ltext As String, ByVal lKey As String) As Object

        ' "%NV%" marks a key with no text, which becomes a key-only BExKEy item. Any other text
        ' produces a BExKeyValue.
        If CType(ltext, Object) Is "%NV%" Then
            Return New BExKEy(lKey, True)
        Else
            Return New BExKeyValue(lKey, ltext, True)
        End If

    End Function


    Public Overloads Sub AddToHistory(ByVal iBExKeyValue As IBExCBItemKeyText)

        implHistorySaveCurrentValue(iBExKeyValue)
        ' The reload rebuilds the visible list from the stored rows that were just written.
        implHistoryLoadMerge()

    End Sub

    Private Sub implHistorySaveCurrentValue(ByVal iCurrentObj As Object)

        Dim lregkey As String = SectionID()


        ' The new value goes first. The loop then removes the first later item with the same key.
        ' For example, [A,B,C] plus B becomes [B,A,B,C] and then [B,A,C].
        mHistoryList.Insert(0, iCurrentObj)
        Dim stkey As String = getKey(iCurrentObj)

        For i As Integer = 2 To mHistoryList.Count
            If getKey(mHistoryList(i - 1)) = stkey Then
                mHistoryList.RemoveAt(i - 1)
                Exit For
            End If
        Next


        ' Only one item is removed here. An insert adds one, so a full history of 5 gets back to
        ' 5.
        If mHistoryList.Count > oHistoryLength Then
            mHistoryList.RemoveAt(mHistoryList.Count - 1)
        End If

        If RegKeyAppKey = String.Empty Then '"" is not < or > string.empty. use "=" 
            Return
        End If

        If HistoryRegKeyValueKey = "" Then
            Return
        End If

        Try
            ' The whole section is deleted and rewritten, so the stored numbers always run 1, 2, 3
            ' in history order.
            ClearHistory()
            Dim lPlainHistoryCount As Integer = 0

            For i As Integer = 1 To mHistoryList.Count
                ' Items whose key is "%NV%" or empty are skipped and do not take a number.
                If getKey(mHistoryList(i - 1)) = "%NV%" OrElse getKey(mHistoryList(i - 1)) = String.Empty Then
                ElseIf hasText(mHistoryList(i - 1)) Then

                    lPlainHistoryCount += 1

                    BExRegistryServices.SaveSetting(RegKeyAppKey, lregkey, CStr(lPlainHistoryCount), getKey(mHistoryList(i - 1)))
                    BExRegistryServices.SaveSetting(RegKeyAppKey, lregkey, CStr(lPlainHistoryCount) & "_Text", getText(mHistoryList(i - 1)))


                Else
                    ' Items without text are saved with "%NV%" as their text row, and the loader
                    ' reads that back as a key-only item.
                    lPlainHistoryCount += 1

                    BExRegistryServices.SaveSetting(RegKeyAppKey, lregkey, CStr(lPlainHistoryCount), getKey(mHistoryList(i - 1)))
                    BExRegistryServices.SaveSetting(RegKeyAppKey, lregkey, CStr(lPlainHistoryCount) & "_Text", "%NV%")

                End If
            Next

        Catch ex As Exception
            BExTrace.WriteException("$ Clear/Save", ex)
        End Try


        Return
    End Sub

    Public Enum HistoryMode
        History = 1
        RegistryList = 2
    End Enum

    Public Enum EnumHistoryRegistryMergeOrder
        Blended = 1
        Top = 2
        Bottom = 3
    End Enum

    Public Property HistoryRegistryMergeOrder() As EnumHistoryRegistryMergeOrder
        Get
            Return oHistoryRegistryMergeOrder
        End Get
        Set(ByVal Value As EnumHistoryRegistryMergeOrder)
            oHistoryRegistryMergeOrder = Value
        End Set
    End Property

    Public Sub ClearHistory(Optional ByVal iRemovingEntries As Boolean = False)

        If RegKeyAppKey Is Nothing Then Return

        If RegKeyAppKey = "" Then
            Return
        End If

        If iRemovingEntries Then
            ' Clears the in-memory history and rebuilds, so only static items remain visible.
            ClearRegistryEntriesFromDropdown()
        End If

        Try
            DeleteSetting(RegKeyAppKey, SectionID)
        Catch argex As ArgumentException
            BExTrace.WriteException("$ NoError: Delete Key not found " & RegKeyAppKey & " " & SectionID(), argex)
        End Try
    End Sub


    Protected Sub ClearRegistryEntriesFromDropdown()
        mHistoryList.Clear()
        Rebuild()
    End Sub

    Public mRegKeyAppKey As String = ""

    Public Property RegKeyAppKey() As String
        Get
            Return mRegKeyAppKey
        End Get
        Set(ByVal Value As String)
            mRegKeyAppKey = Value
        End Set
    End Property


End Class


''' <summary>
''' Key-only history item whose display string is its key.
''' </summary>
Friend Class BExKEy
    Implements IBExCBItemColor


    Private mKey As String
    Private mArtificial As Boolean

    Sub New(ByVal iKey As String, ByVal iArtificial As Boolean)
        mKey = iKey
        mArtificial = iArtificial
    End Sub

    Public Overrides Function ToString() As String
        Return mKey
    End Function

    Public Property BackColor() As System.Drawing.Color Implements IBExCBItemColor.BackColor
        Get
            ' Both branches return Color.Empty, and the setter ignores its value.
            If mArtificial Then
                Return Color.Empty
            Else
                Return Color.Empty
            End If
        End Get
        Set(ByVal Value As System.Drawing.Color)
        End Set
    End Property
End Class


Public Class BExKeyValue
    Implements IBExCBItemColor, IBExCBItemKeyText

    Private mValue As String
    Private mKey As String
    Private mArtificial As Boolean

    Sub New(ByVal iKey As String, ByVal iValue As String, ByVal iArtificial As Boolean)
        mValue = iValue
        mKey = iKEy
        mArtificial = iArtificial
    End Sub


    ''' <summary>
    ''' Text used through the IBExCBItemKeyText interface. It is built by
    ''' BExTextServices.DisplayText from the key and text.
    ''' </summary>
    Public Function iToString() As String Implements IBExCBItemKeyText.ToString
        Return BExTextServices.DisplayText(getKey, getText)
    End Function

    Public Overrides Function ToString() As String
        ' Diagnostic form, for example "BExKeyValue:[K1/True]Name". It is not the display text.
        Return Me.GetType.Name & ":[" & mKey & "/" & mArtificial.ToString & "]" & mValue
    End Function

    Public Function getKey() As String Implements IBExCBItemKeyText.getKey
        Return mKey
    End Function

    Public Function getText() As String Implements IBExCBItemKeyText.getText
        Return mValue
    End Function

    Public Property BackColor() As System.Drawing.Color Implements IBExCBItemColor.BackColor
        Get
            If mArtificial Then
                Return Color.Empty
            Else
                Return Color.Empty
            End If
        End Get
        Set(ByVal Value As System.Drawing.Color)
        End Set
    End Property


    Public Function getDisplayKey() As String Implements IBExCBItemKeyText.getDisplayKey
        Return mKey
    End Function

    Public Function getDisplayText() As String Implements IBExCBItemKeyText.getDisplayText
        ' Falls back to the key when there is no real text, including the "%NV%" marker used by
        ' the history store.
        If mValue = String.Empty OrElse mValue = "%NV%" Then
            Return mKey
        Else
            Return mValue
        End If
    End Function
End Class
End Namespace
