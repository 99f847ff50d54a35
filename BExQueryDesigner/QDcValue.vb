Option Strict On
Option Explicit On
#If _TRACE_OS_ Then
#End If
Imports dramevel.bi.et.selector.api
Imports dramevel.bi.et.common.appl


''' <summary>
''' Collection of values
''' </summary>
''' <remarks></remarks>
Friend Class QDcValue
    Inherits QDcCollectionBase
    Implements IQDLoadOnDemand
    Implements ISelSelectionValues
    Implements ICloneable


#Region "Variable declarations"


    ''' <summary>
    ''' All values read and available in memory = true, else = false
    ''' </summary>
    ''' <remarks></remarks>
    Protected pLoaded As Boolean = False

    ''' <summary>
    ''' True when the collection contains values as nodes in expanded state in a tree structure
    ''' </summary>
    ''' <remarks></remarks>
    Protected mExpander As Boolean

#End Region 'Variable declarations

#Region "Collection methods and properties"


    ''' <summary>
    ''' Typed wrappers over the base collection. Add and the Item setter store keys as given, while
    ''' Contains(String) and the Item getter may upper-case the lookup key.
    ''' </summary>
    Public Shadows Function Add(ByVal iValue As QDbValue, Optional ByVal iWithDuplicates As Boolean = False) As Integer
        Return MyBase.Add(iValue, iWithDuplicates)
    End Function
    Public Overloads Sub Remove(ByVal iValue As QDbValue)
        MyBase.Remove(iValue)
    End Sub
    Public Overloads Function Contains(ByVal iValue As QDbValue) As Boolean
        Return MyBase.Contains(iValue)
    End Function
    Public Overrides Function Contains(iKey As String) As Boolean
        ' Without a characteristic, or when it disallows lower case, lookups compare in upper
        ' case. For example "abc" is searched as "ABC", so a stored key only matches if it is
        ' upper-case as well.
        If Characteristic Is Nothing OrElse Not Characteristic.LowerCaseAllowed Then
            iKey = iKey.ToUpper()
        End If
        Return MyBase.Contains(iKey)
    End Function
    Public Shadows Sub Insert(ByVal iIndex As [Int32], ByVal iValue As QDbValue)
        MyBase.Insert(iIndex, iValue)
    End Sub
    Default Public Shadows Property Item(ByVal iIndex As [Int32]) As QDbValue
        Get
            Return DirectCast(MyBase.Item(iIndex), QDbValue)
        End Get
        Set(ByVal Value As QDbValue)
            MyBase.Item(iIndex) = Value
        End Set
    End Property
    Default Public Shadows Property Item(ByVal iKey As [String]) As QDbValue
        Get
            ' Same case rule as Contains(String). The setter below passes the key unchanged.
            If Characteristic Is Nothing OrElse Not Characteristic.LowerCaseAllowed Then
                iKey = iKey.ToUpper()
            End If
            Return DirectCast(MyBase.Item(iKey), QDbValue)
        End Get
        Set(ByVal Value As QDbValue)
            MyBase.Item(iKey) = Value
        End Set
    End Property
    Public Shadows Property IndexOf(ByVal iValue As QDbValue) As [Int32]
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Int32)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property

    Public Sub New(ByVal iCharactersitic As QDbCharacteristic, ByVal iDebugId As [String])
        MyBase.New(iCharactersitic, iDebugId)

    End Sub

    Public Overridable ReadOnly Property Characteristic() As QDbCharacteristic
        Get
            ' The parent is read back as a characteristic. DirectCast throws for any other parent
            ' type and yields Nothing when there is no parent.
            Return DirectCast(CollectionParent, QDbCharacteristic)
        End Get
    End Property

    ''' <summary>
    ''' The values are display ass expander
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property Expander() As [Boolean]
        Get
            Return mExpander
        End Get
        Set(ByVal Value As [Boolean])
            mExpander = Value
        End Set
    End Property

    Public Overrides Sub Clear()
        ' Emptying the collection also marks it unloaded, so the next GetValues reads again.
        MyBase.Clear()
        pLoaded = False
    End Sub

    ''' <summary>
    ''' Values in from-collection are added to value-collection
    ''' </summary>
    ''' <param name="iValues"></param>
    ''' <remarks></remarks>
    Public Sub Union(ByVal iValues As QDcValue)
        Dim lValue As QDbValue
        ' Entries already present by Contains are skipped. The values themselves are shared with
        ' iValues, which stays unchanged.
        For Each lValue In iValues
            If Not Me.Contains(lValue) Then
                Me.Add(lValue, False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Create independant clone
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function Clone() As Object Implements ICloneable.Clone
        ' MemberwiseClone is shallow, so reference-type fields stay shared with the original.
        ' Handlers are dropped so the clone does not notify the original's subscribers. A new
        ' instance id keeps the two distinguishable.
        Dim lRes As QDcValue = DirectCast(MemberwiseClone, QDcValue)
        lRes.RemoveEventHandlers()
        lRes._Instance = QDgGlobal.NewInstanceId()
        Return lRes
    End Function

    Public Overrides ReadOnly Property ViewPoolId(iDisplayContext As QDbDisplayContext) As [String]
        Get
            Dim lRes As [String] = MyBase.ViewPoolId(iDisplayContext)
            ' Under a parent characteristic the parent's id is prefixed, e.g. "P" and "V" give
            ' "P_V". The same collection then gets separate pool entries per parent.
            If iDisplayContext.ParentCharacteristic IsNot Nothing Then
                lRes = iDisplayContext.ParentCharacteristic.ViewPoolId(iDisplayContext) & "_" & lRes
            End If
            Return lRes
        End Get
    End Property

    ''' <summary>
    ''' Deliver display information for detailed display within a page tree view in the display context of a 
    ''' characteristic elements
    ''' </summary>
    ''' <param name="cView"></param>
    ''' <param name="iDisplayContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim lRes As QDeToDisplayResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
        ' An expanded node whose values are not yet read shows a "Loading..." placeholder keyed
        ' "_Loading".
        If Expander AndAlso Not Loaded Then
            cView.Add(QDgGlobal.TextPool("224", "Loading..."), QDgConstants.IconId.Wait, _
                     False, False, False, iDisplayContext, Me, True, "_Loading", -1)
        End If

        Return lRes
    End Function

#End Region 'Collection methods and properties

    ''' <summary>
    ''' All values read and available in memory = true, else = false
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property Loaded() As [Boolean] Implements IQDLoadOnDemand.Loaded
        Get
            ' A referenced collection keeps no load state of its own. Both read and write go to
            ' the referenced collection.
            If IsReferencedCollection Then
                Return DirectCast(ReferencedCollection, QDcValue).Loaded
            Else
                Return pLoaded
            End If
        End Get
        Set(ByVal Value As [Boolean])
            If IsReferencedCollection Then
                DirectCast(ReferencedCollection, QDcValue).Loaded = Value
            Else
                pLoaded = Value
                ' Marking unloaded discards the entries, so in-memory content never outlives the
                ' flag.
                If Not Value Then
                    Clear()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read the values from the database
    ''' </summary>
    ''' <param name="iReload">true = read from database even if already in memory, false = read only if not already in memory</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetValues(Optional ByVal iReload As Boolean = False) As [Boolean] Implements IQDLoadOnDemand.GetValues
        ' Reads only when nothing is loaded or a reload is forced. The redisplay notification is
        ' raised in either case.
        If Not Loaded Or iReload Then
            pLoaded = Characteristic.GetValues(iReload)
        End If
        OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
        Return pLoaded OrElse Loaded
    End Function

    ''' <summary>
    ''' True when the elements can be displayed in model view.
    ''' This depends on the state of the value collection
    ''' </summary>
    ''' <remarks>The deliberate exception is the variable property collection for dialog presentationResponse / variable value range</remarks>
    Public Overridable ReadOnly Property IsAllowed() As [Boolean] Implements IQDLoadOnDemand.IsAllowed
        Get
            Return True
        End Get
    End Property


#Region "Selector Interface Implementation"

    ''' <summary>
    ''' currently not used and not supported by the value collection
    ''' </summary>
    ''' <param name="iSelectionValue"></param>
    ''' <remarks></remarks>
    Private Sub QDbValue_Add(ByVal iSelectionValue As ISelSelectionValue) Implements ISelSelectionValues.Add
        ' The selector may not add values here. The call only logs a debug failure and the
        ' collection stays unchanged.
        Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & _
        "- unexpected call from Selector", "")
    End Sub
    ''' <summary>
    ''' Check if the value is already in the selection
    ''' </summary>
    ''' <param name="iKey"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SelectionValues_Contains(ByVal iKey As [String]) As Boolean Implements ISelSelectionValues.Contains
        ' Goes through the overridden Contains(String), so the upper-case rule applies to selector
        ' lookups too.
        Return Contains(iKey)
    End Function
    Private ReadOnly Property SelectionValues_Count() As Int32 Implements ISelSelectionValues.Count
        Get
            Return Count
        End Get
    End Property
    Private Function CreateSelectionValues() As ISelSelectionValues Implements ISelSelectionValues.CreateSelectionValues
        ' The new collection gets the same characteristic, so it follows the same key-case rule.
        Return New QDcValue(Characteristic, QDgGlobal.DisplayClassAndMethod & "- Created by selector interface")
    End Function
    Private ReadOnly Property SelectionValues_Item(ByVal iIndex As Int32) As ISelSelectionValue Implements ISelSelectionValues.Item
        Get
            Return DirectCast(Item(iIndex), ISelSelectionValue)
        End Get
    End Property
    Private ReadOnly Property SelectionValues_Item(ByVal iKey As [String]) As ISelSelectionValue Implements ISelSelectionValues.Item
        Get
            Return DirectCast(Item(iKey), ISelSelectionValue)
        End Get
    End Property
    ''' <summary>
    ''' Remove the value with the given key from the collection
    ''' </summary>
    ''' <param name="iSelectionValue"></param>
    ''' <remarks>New generic way to remove a value from a collection, called only implicitely from selector at event "ItemRemoved"</remarks>
    Private Sub SelectionValues_Remove(ByVal iSelectionValue As ISelSelectionValue) Implements ISelSelectionValues.Remove
        ' Removes by TechName through the base. No upper-casing is applied here, so the name must
        ' match the stored key exactly.
        MyBase.Remove(iSelectionValue.TechName)
    End Sub

#End Region 'Selector Interface Implementation

End Class
