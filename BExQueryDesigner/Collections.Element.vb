' Collection of QDbElement query elements over QDcCollectionBase that adds searching by type,
' cloning and element-aware display. A shared Empty instance serves as a placeholder, and the add,
' insert and item-set paths assert that they are not changing it. Display runs in two steps, both
' driven by the display context's skip sets. ToDisplayHeader hides the header when the owning
' element is in the forward-skip set. ToDisplayDetail lets forward-skipped elements draw
' themselves, leaves out elements in the other set and sends the rest through the base per-element
' overload.
Imports System.Windows.Forms
Imports dramevel.bi.et.common.appl
Imports System.Collections.Generic
Imports System.Diagnostics.CodeAnalysis



Friend Class QDcElement
    Inherits QDcCollectionBase

    '************************************************* Variables *************************************************

    Public Shared Empty As New QDcElement("QDcElement-Empty instance")

    '************************************************* Methods *************************************************

#Region "INIT, EXIT,..."
    Private Sub Init()
        ' Marks the collection as holding query elements. Both constructors run this right after
        ' the base constructor.
        IsContainingQueryElements = True
    End Sub
    Public Sub New(ByVal iDebugId As String)
        MyBase.New(iDebugId)
        Init()
    End Sub


    Public Sub New(ByVal iCollectionParent As IQDDisplayable, ByVal iDebugId As String)
        MyBase.New(iCollectionParent, iDebugId)
        Init()
    End Sub
#End Region

#Region "Add, Remove,..."
    Public Overridable Overloads Function Add(ByVal iValue As QDbElement, Optional ByVal iWithDuplicates As Boolean = False) As Integer
        ' Asserts that this is not the shared Empty instance before delegating. The same guard
        ' comes before the AddRange, Insert and item-setter paths below.
        Log.Debug.Assert(Not Me Is Empty, QDgGlobal.DisplayClassAndMethod() & "- Empty cannot be changed!", "")
        Add = MyBase.Add(iValue, iWithDuplicates)
    End Function


    Public Overridable Overloads Sub AddRange(ByVal iEntries As QDcElement, ByVal iWithDuplicates As Boolean)
        Log.Debug.Assert(Not Me Is Empty, QDgGlobal.DisplayClassAndMethod() & "- Empty cannot be changed!", "")
        MyBase.AddRange(iEntries, iWithDuplicates)
    End Sub

    Public Overridable Overloads Sub AddRange(ByVal iEntries As QDcElement)
        Log.Debug.Assert(Not Me Is Empty, QDgGlobal.DisplayClassAndMethod() & "- Empty cannot be changed!", "")
        ' This single-argument form always passes False for duplicates.
        MyBase.AddRange(iEntries, False)
    End Sub


    Public Overridable Overloads Sub Remove(ByVal iValue As QDbElement)
        MyBase.Remove(iValue)
    End Sub


    Public Overridable Overloads Function Contains(ByVal iValue As QDbElement) As Boolean
        Contains = MyBase.Contains(iValue)
    End Function

    ''' <summary>
    ''' Linear scan by ElementType that returns True at the first match and False when the
    ''' collection is empty or nothing matches. Example: with entries of types A, B, B and iType B,
    ''' the loop stops at the second entry.
    ''' </summary>
    Public Overridable Overloads Function Contains(ByVal iType As QDeElementType) As Boolean
        Dim mElement As QDbElement

        For Each mElement In Me
            If mElement.ElementType = iType Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Overridable Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbElement)
        Log.Debug.Assert(Not Me Is Empty, QDgGlobal.DisplayClassAndMethod() & "- Empty cannot be changed!", "")
        Insert(iIndex, iValue, False)
    End Sub


#End Region

    '************************************************* Properties *************************************************

#Region "Access to collection entries"
    Default Public Overridable Overloads Property Item(ByVal iIndex As Integer) As QDbElement
        Get
            Return MyBase.Item(iIndex)
        End Get
        Set(ByVal Value As QDbElement)
            Log.Debug.Assert(Not Me Is Empty, QDgGlobal.DisplayClassAndMethod() & "- Empty cannot be changed!", "")
            MyBase.Item(iIndex) = Value
        End Set
    End Property


    Default Public Overridable Overloads Property Item(ByVal iKey As String) As QDbElement
        Get
            Return MyBase.Item(iKey)
        End Get
        Set(ByVal Value As QDbElement)
            Log.Debug.Assert(Not Me Is Empty, QDgGlobal.DisplayClassAndMethod() & "- Empty cannot be changed!", "")
            MyBase.Item(iKey) = Value
        End Set
    End Property


    Public Overloads Property IndexOf(ByVal iValue As QDbElement) As Integer
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property
#End Region

    '************************************************* Nutzen /Dienste *************************************************


    Public Function Clone() As QDcElement
        ' The clone shares pCollectionParent with this collection and gets a debug id of its own.
        Dim cElement As New QDcElement(pCollectionParent, "QDcElement::Clone")
        Dim iElement As QDbElement

        Log.Debug.Assert(Not Me Is Empty, QDgGlobal.DisplayClassAndMethod() & "- Empty cannot be changed!", "")

        '**** Elemente hinzufügen ****
        For Each iElement In Me
            ' Goes through this class's Add with False for duplicates, so the new collection's
            ' Empty guard and the base duplicate handling both apply.
            cElement.Add(iElement, False)
        Next

        Clone = cElement
    End Function

#Region "Anzeige-Dienste: Einer einzelnen Eigenschaft"


    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim iInDeviations As Boolean
        Dim iElement As QDbElement

        '**** Default-Ergebnis ****
        ToDisplayHeader = QDeToDisplayResult.Display

        ' iElement starts as Nothing and iInDeviations as True. The header is therefore shown
        ' unless the check below finds the owning element in the forward-skip set.
        iElement = Nothing
        iInDeviations = True
        ' Applies only when the context has a forward-skip set and the collection's parent is
        ' itself an element; otherwise the base header is always drawn.
        If Not iDisplayContext.SkipElements(True) Is Nothing AndAlso TypeOf CollectionParent Is QDbElement Then
            iElement = CType(CollectionParent, QDbElement)
            If iDisplayContext.SkipElements(True).Contains(iElement) Then
                iInDeviations = False
            End If
        End If

        ' When the header is suppressed, the result still stays Display, even though nothing is
        ' drawn.
        If iInDeviations Then
            ToDisplayHeader = MyBase.ToDisplayHeader(cView, iDisplayContext)
        End If

    End Function
#End Region

#Region "Anzeige-Dienste: Abweichungs-Listen"
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim iInDeviations As Boolean
        Dim iElement As QDbElement
        Dim dResult As QDeToDisplayResult

        ' An empty collection does no view work at all and still reports Display.
        If Count > 0 Then
            '*******************************************************
            '**** Anzeige: Inhalt der Collection (QDbElement,...)
            cView.BeginInit()
            ' All per-element additions happen between one BeginInit and one EndInit on the view.
            For Each iElement In Me
                '**** Forward-Duplikate oder -Exceptions? ****
                iInDeviations = True
                ' Elements in the forward-skip set, SkipElements(True), draw themselves and have
                ' their forwarded events redisplayed. Elements found only in SkipElements(False)
                ' are left out. Example: with A in the True set, B in the False set and C in
                ' neither, A draws itself, B is skipped and C goes through the per-element
                ' overload.
                If iDisplayContext.SkipElements(True).Contains(iElement) Then
                    dResult = iElement.ToDisplayDetail(cView, iDisplayContext)
                    cView.RedisplayForwardEvents(iElement)
                    iInDeviations = False
                ElseIf iDisplayContext.SkipElements(False).Contains(iElement) Then
                    iInDeviations = False
                End If

                If iInDeviations Then
                    '**** Anzeigen ****
                    dResult = ToDisplayDetail(cView, iDisplayContext, iElement)
                End If
            Next
            cView.EndInit()
        End If

        ' dResult from the individual calls is discarded, and the method always reports Display.
        Return QDeToDisplayResult.Display
    End Function
#End Region

End Class
