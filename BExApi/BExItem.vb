Option Explicit On

Imports System.Resources
Imports dramevel.bi.et.analyzer.common

''' -----------------------------------------------------------------------------
''' Project:	Client
''' Class:	BExItem
''' -----------------------------------------------------------------------------
''' <summary>
'''     Base class for all the objects placed on the Workbook
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Public MustInherit Class BExItem
    Implements IDisposable

#Region " Member variables "

    ''' <summary>
    ''' WithEvents field. Assigning a different provider moves the Handles subscriptions
    ''' (CollectNewLines, DataChanged, Remove) to it, and assigning Nothing detaches them.
    ''' </summary>
    Private WithEvents pDataProvider As BExDataProvider
    ''' <summary>
    ''' Same for the application's ProcessCmd and AdditionalDataFetch events.
    ''' </summary>
    Private WithEvents pApplication As BExApplication

#End Region


#Region " Constructors "

    ' -----------------------------------------------------------------------------
    '	Constructor:	New()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Creates a new instance of class BExItem
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub New()
    End Sub

#End Region

#Region " Properties "

    ' -----------------------------------------------------------------------------
    '	Property:	Application()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for the Application property
    ''' </summary>
    ''' <returns>Returns reference to the Application</returns>
    ''' <remarks></remarks>
    '''  -----------------------------------------------------------------------------
    Public ReadOnly Property Application() As BExApplication
        Get
            Return pApplication
        End Get
    End Property


    ' -----------------------------------------------------------------------------
    '	Property:	Attributes()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for the attributes of the item
    ''' </summary>
    ''' <returns>Returns the BExParameter last set on the item
    ''' </returns>
    ''' <remarks>
    '''     This is a "read only" property
    ''' </remarks>
    '''  -----------------------------------------------------------------------------
    Protected ReadOnly Property Attributes() As BExParameter
        Get
            Return pParameter
        End Get
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	DataChanged()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     This property gets updated whenever data changes for the data provider buffers.
    ''' </summary>
    ''' <returns>Returns true whenever data for the data provider changed since the last time the value of the property was set. Any Get will reset the property to the default value false.
    ''' </returns>
    ''' <remarks>
    '''     Value should be checked before rendering is started in the RenderData method. Value is set only for non-iterative data providers.
    '''     This is a "read only" property
    ''' </remarks>
    '''  -----------------------------------------------------------------------------
    Protected ReadOnly Property DataChanged() As Boolean
        Get
            ' Reading resets the flag, so only the first read after a DataChanged event
            ' returns True. Read it once per render and keep the result.
            Dim lBool As Boolean = pDataChanged
            pDataChanged = False
            Return lBool
        End Get
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	DataProvider()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for DataProvider property.
    ''' </summary>
    ''' <returns>Returns a reference to the current data provider used by this object.
    ''' </returns>
    ''' <remarks>
    '''     Used when you want to get the full functionality of a DataProvider object during rendering.
    '''     This is a "read only" property
    ''' </remarks>
    '''  -----------------------------------------------------------------------------
    Public ReadOnly Property DataProvider() As BExDataProvider
        Get
            Return pDataProvider
        End Get
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	Name()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for Name attribute
    ''' </summary>
    ''' <returns>Returns a string containing the Name of the item. The name is unique within the application.
    ''' </returns>
    ''' <remarks>
    '''     This is a "read only" property
    ''' </remarks>
    '''  -----------------------------------------------------------------------------
    Public ReadOnly Property Name() As String
        Get
            Return pName
        End Get
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	TargetDataProvider()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for TargetDataProvider
    ''' </summary>
    ''' <returns>Returns a reference to a BExDataProvider object in the TargetDataProvider collection
    ''' </returns>
    ''' <remarks>
    '''     This is a "read only" property
    ''' </remarks>
    '''  -----------------------------------------------------------------------------
    Public Default ReadOnly Property TargetDataProvider(ByVal iName As String) As BExDataProvider
        Get
            ' Falls back to the main DataProvider only while the target collection is empty
            ' and the name matches; otherwise returns Nothing. AndAlso keeps the Name read
            ' from running when DataProvider is Nothing.
            If pTargetDataProvider.Contains(iName) Then
                Return CType(pTargetDataProvider(iName), BExDataProvider)
            ElseIf Me.pTargetDataProvider.Count = 0 And Not Me.DataProvider Is Nothing AndAlso Me.DataProvider.Name = iName Then
                Return Me.DataProvider
            End If
        End Get
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	TargetDataProviders()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for TargetDataProviders collection
    ''' </summary>
    ''' <returns>Returns a reference to the TargentDataProviders collection
    ''' </returns>
    ''' <remarks>
    '''     Collection contains only BExDataProvider objects
    '''     This is a "read only" property
    ''' </remarks>
    '''  -----------------------------------------------------------------------------
    Public ReadOnly Property TargetDataProviders() As ICollection
        Get
            ' A read with an empty collection adds the main DataProvider as the only target
            ' and subscribes to its Remove event, so this getter changes state.
            If pTargetDataProvider.Count = 0 AndAlso Not DataProvider Is Nothing Then SetTargetDataProvider(DataProvider)

            ' These are Hashtable values, so the order is not the order in which providers
            ' were added.
            Return pTargetDataProvider.Values
        End Get
    End Property

#End Region

#Region " Events fired "

    Public Event Remove(ByVal iItem As BExItem)

#End Region

#Region " Events listened "

    ' -----------------------------------------------------------------------------
    '	Method:	CollectNewLines()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub CollectNewLines(ByRef cOk As Boolean, ByVal iParameter As BExParameter) Handles pDataProvider.CollectNewLines
        ' cOk is passed ByRef so an override of OnNewLines can set the result seen by the
        ' provider's event.
        OnNewLines(cOk, iParameter)
    End Sub

#End Region

#Region " Methods and Functions "

    ' -----------------------------------------------------------------------------
    '	Method:	Create()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Empty function; creates an "empty shell" of this object
    ''' </summary>
    ''' <remarks>
    '''     Allows subclasses to create their own object
    '''     Base class function should not be called
    '''     <ul>
    '''     <br>option 0: Option ChooseInfoProvider</br>
    '''     <br>option 1: Option ChooseQueries</br>
    '''     <br>option 2: Option DisplayResult</br>
    '''     </ul>
    '''     Map only one time values from the BExCreateParameter into local variables.<br></br>
    '''     Make sure that local variables are in the correct format (for example: resource).<br></br>
    '''     Do not render the object during this method. Use "RenderData()" for this.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Overridable Sub Create(ByVal iParameter As BExParameter)
    End Sub

    ''' <summary>
    ''' Order matters here. SetDataProvider resolves the name through pApplication, so the
    ''' application is set first. pTargetDataProvider is created after SetDataProvider, so an
    ''' override of SetDataProvider must not use it during creation. Create runs last, so a
    ''' subclass already sees the name, application and provider.
    ''' </summary>
    Friend Sub CreateInternal(ByVal iParameter As BExParameter, ByVal iApplication As BExApplication)
        pName = iParameter.Item("ITEM_NAME", 0)
        SetApplication(iApplication)
        SetDataProvider(iParameter.Item("DATA_PROVIDER", 0))
        pTargetDataProvider = New Hashtable
        pDataChanged = False
        ' This is the item count at creation time. Render passes it to AddStatisticInfo as
        ' this item's handle.
        pHandleId = Application.Items.Count

        Create(iParameter)
    End Sub

    ' -----------------------------------------------------------------------------
    '	Method:	Delete()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Deletes the current object
    ''' </summary>
    ''' <remarks>
    '''     Subclasses can override this function to delete the object properly.
    '''     Use this method when you are removing the current object from the Application
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Friend Overridable Sub Delete()
        ' Overrides should call MyBase.Delete; otherwise the item keeps receiving
        ' AdditionalDataFetch and OnNewResultSet after removal.
        RemoveHandler pApplication.AdditionalDataFetch, AddressOf RetrieveResultSet
    End Sub

    ' -----------------------------------------------------------------------------
    '	Method:	DeleteDP()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     gets called when the DataProvider object is removed from the Application collection
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub DeleteDP(ByVal iDataProvider As BExDataProvider) Handles pDataProvider.Remove
        ' Clearing the WithEvents field also detaches this item from the removed provider's
        ' events.
        pDataProvider = Nothing
    End Sub

    ' -----------------------------------------------------------------------------
    '	Method:	Dispose()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Calls Garbage Collection on the current object
    ''' </summary>
    ''' <remarks>
    '''     Used by VB.NET applications
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub Dispose() Implements IDisposable.Dispose
        ' OnDispose runs first, while the application, provider and parameter references are
        ' still set.
        OnDispose()
        ' Clearing the WithEvents fields detaches the Handles subscriptions to the application
        ' and the provider.
        pApplication = Nothing
        pDataProvider = Nothing
        pParameter = Nothing
        If Not pTargetDataProvider Is Nothing Then
            For Each lTDP As BExDataProvider In pTargetDataProvider.Values
                RemoveHandler lTDP.Remove, AddressOf RemoveTargetDataProvider
            Next lTDP
        End If
        pTargetDataProvider = Nothing
        GC.SuppressFinalize(Me)
    End Sub

    ' -----------------------------------------------------------------------------
    '	Method:	GetAttributes()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Gets the default properties containing all needed values for recreating(serializing) this item
    ''' </summary>
    ''' <returns>Returns a BExDeSer_ItemProp[] array containing a list of mandatory object attributes 
    ''' </returns>
    ''' <remarks>
    '''     Version 1 is having mandatory properties only.<br></br>
    '''     Do NOT call the GetAttributes of the Base class.<br></br>
    '''     Used to get all values from the current object.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Overridable Function GetAttributes() As BExDeSer_ItemProp()
        Dim loList As New ArrayList
        Dim loNew As New BExDeSer_ItemProp
        ' TARGET_DATA_PROVIDER entries are numbered from 1. SetAttributes reads them back
        ' through ItemList, keyed by this index.
        Dim lCount As Integer = 1
        Dim lTDP As BExDataProvider

        loNew.Name = "ITEM_NAME"
        loNew.Value = Name
        loList.Add(loNew)
        ' Records the runtime type of the subclass, not BExItem. Renaming the class or
        ' changing its assembly identity changes these stored values.
        loNew.Name = "RENDER_ASSEMBLY"
        loNew.Value = Me.GetType.Assembly.FullName
        loList.Add(loNew)
        loNew.Name = "RENDER_CLASS"
        loNew.Value = Me.GetType.FullName
        loList.Add(loNew)
        If Not Me.DataProvider Is Nothing Then
            loNew.Name = "DATA_PROVIDER"
            loNew.Value = Me.DataProvider.Name
            loList.Add(loNew)
        End If

        If Not pTargetDataProvider Is Nothing Then
            ' Enumerated in Hashtable order, so with targets A and B the indexes 1 and 2 may
            ' go to either one.
            For Each lTDP In pTargetDataProvider.Values
                loNew.Name = "TARGET_DATA_PROVIDER"
                loNew.Index = lCount
                loNew.Value = lTDP.Name
                loList.Add(loNew)
                lCount += 1
            Next lTDP
        End If

        GetAttributes = CType(loList.ToArray(GetType(BExDeSer_ItemProp)), BExDeSer_ItemProp())

    End Function

    ' -----------------------------------------------------------------------------
    '	Method:	OnDispose()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Empty sub running in the context of Dispose method
    ''' </summary>
    ''' <remarks>
    '''     Subclasses should not call MyBase.OnDispose when overriding this function.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected MustOverride Sub OnDispose()

    ' -----------------------------------------------------------------------------
    '	Method:	OnNewResultSet()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Overridable Sub OnNewResultSet()
    End Sub

    ' -----------------------------------------------------------------------------
    '	Method:	OnNewLines()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Overridable Sub OnNewLines(ByRef cOk As Boolean, ByVal iParameter As BExParameter)
    End Sub

    ' -----------------------------------------------------------------------------
    '	Method:	ProcessCmd()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Reacts to an update coming in from the frontend
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub ProcessCmd(ByVal iParameter As BExParameter) Handles pApplication.ProcessCmd
        ' Every item receives every ProcessCmd from the application; only the item named in
        ' ITEM_NAME reacts.
        If iParameter.Item("ITEM_NAME", 0) <> Name Then Exit Sub

        Dim lCMD As String = iParameter.Item("CMD", 0)

        ' Only SET_PROPERTIES is handled; the base class ignores other commands.
        Select Case lCMD
            Case "SET_PROPERTIES"
                SetAttributes(iParameter)
        End Select

    End Sub

    ' -----------------------------------------------------------------------------
    '	Method:	PropertiesDialog()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Start the properties dialog
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Overridable Sub PropertiesDialog()
    End Sub

    ' -----------------------------------------------------------------------------
    '	Method:	RemoveTargetDataProvider()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Removes the TargetDataProvider from the TargetDataProvider collection
    ''' </summary>
    ''' <remarks>
    '''     Cannot be called if there's only one target data provider in the collection
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub RemoveTargetDataProvider(ByVal iDataProvider As BExDataProvider)
        ' Also wired as the handler of each target provider's Remove event. A provider not in
        ' the collection is ignored.
        If pTargetDataProvider.Contains(iDataProvider.Name) Then _
            pTargetDataProvider.Remove(iDataProvider.Name)
    End Sub

    ' -----------------------------------------------------------------------------
    '	Method:	Render()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Calls the RenderData() function of the current object
    ''' </summary>
    ''' <remarks>
    '''     Handles in the same way the RenderData() calls from within the engine
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Sub Render()
        Try
            'Book Keeping
            Dim lElapsed As Decimal = New Decimal(DateTime.Now.Ticks)
            Try
                ' A DeleteMe thrown from RenderData removes this item from the application by
                ' name. The timing is still recorded afterwards.
                RenderData()
            Catch ex As DeleteMe
                Application.Items.Delete(Name)
            End Try
            'Book Keeping
            lElapsed = Decimal.Subtract(New Decimal(DateTime.Now.Ticks), lElapsed)
            lElapsed = Decimal.Divide(lElapsed, New Decimal(10000000))
            Application.AddStatisticInfo(BExApplication.BExStatisticEventID.ItemRendering, BExApplication.BExStatisticHandleType.Item, lElapsed, Name, pHandleId)
        Catch ex As Exception
            ' Any other exception, including one from the deletion or the statistics call, is
            ' reported here, and no timing is recorded for that render.
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ' -----------------------------------------------------------------------------
    '	Method:	RenderData()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Frees all references to the current object
    ''' </summary>
    ''' <remarks>
    '''     Should free resources from the previous rendering
    '''     Triggered by the client.
    '''     The code is not raised as an exception; it should not throw any exception.<br></br>
    '''     Destroys only references, but not the object.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected MustOverride Sub RenderData(Optional ByVal iForceRendering As Boolean = False)

    ''' <summary>
    ''' Runs for every AdditionalDataFetch of the application until Delete detaches it.
    ''' </summary>
    Private Sub RetrieveResultSet() Handles pApplication.AdditionalDataFetch
        OnNewResultSet()
    End Sub

    ' -----------------------------------------------------------------------------
    '	Method:	Serialize()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Gets the BExDeSer_Item for the current object
    ''' </summary>
    ''' <returns>Returns a BExDeSer_Item object
    ''' </returns>
    ''' <remarks>
    '''     Used in Rename of the object
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Function Serialize() As BExDeSer_Item
        ' Serialize is the implicit return variable. Properties comes from the overridable
        ' GetAttributes, so a subclass override decides the stored attributes.
        With Serialize
            .Name = Name
            .Properties = GetAttributes()
            Return Serialize
        End With
    End Function

    ' -----------------------------------------------------------------------------
    '	Method:	SetApplication()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Assigns an application reference to the current object.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub SetApplication(ByVal iApplication As BExApplication)
        pApplication = iApplication
    End Sub

    ' -----------------------------------------------------------------------------
    '	Method:	SetAttributes()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Sets values for the input parameter strings received from the Client
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Overridable Sub SetAttributes(ByVal iParameter As BExParameter)
        ' Kept so that Attributes returns the parameter last set.
        pParameter = iParameter
        SetDataProvider(iParameter.Item("DATA_PROVIDER", 0))
        ' A new dictionary is built and swapped in at the end, so targets not listed in
        ' iParameter drop out of the collection.
        Dim loTargetDataProviders As IDictionary = New Hashtable
        Dim lTargetDataProviderIndex As IDictionary = iParameter.ItemList("TARGET_DATA_PROVIDER")
        If Not lTargetDataProviderIndex Is Nothing Then
            For Each lTargetDataProviderCount As Integer In lTargetDataProviderIndex.Keys
                Dim lTargetDataProviderName As String = iParameter.Item("TARGET_DATA_PROVIDER", lTargetDataProviderCount)
                Dim lTargetDataProvider As BExDataProvider = Application.DataProviders(lTargetDataProviderName)
                ' Two entries naming the same provider make Hashtable.Add throw
                ' ArgumentException before the swap, leaving the previous targets in place.
                loTargetDataProviders.Add(lTargetDataProvider.Name, lTargetDataProvider)
                ' Subscribes only to providers not already in the old collection, so a
                ' provider kept across calls is not subscribed twice. pTargetDataProvider must
                ' already exist, so this runs only after CreateInternal.
                If Not pTargetDataProvider.Contains(lTargetDataProvider.Name) Then AddHandler lTargetDataProvider.Remove, AddressOf RemoveTargetDataProvider
            Next lTargetDataProviderCount
        End If
        For Each lOldTDP As BExDataProvider In pTargetDataProvider.Values
            If Not loTargetDataProviders.Contains(lOldTDP.Name) Then RemoveHandler lOldTDP.Remove, AddressOf RemoveTargetDataProvider
        Next lOldTDP
        pTargetDataProvider = loTargetDataProviders
    End Sub

    ''' <summary>
    ''' Public and wired to the provider's DataChanged event. The flag stays set until
    ''' DataChanged is read.
    ''' </summary>
    Public Sub SetDataChanged() Handles pDataProvider.DataChanged
        pDataChanged = True
    End Sub

    ' -----------------------------------------------------------------------------
    '	Method:	SetDataProvider()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Sets the current DataProvider 
    ''' </summary>
    ''' <remarks>
    '''     Can be overridden by subclasses
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Overridable Sub SetDataProvider(ByVal iDataProvider As String)
        ' Resolves the name through the application, so pApplication must be set before this
        ' runs.
        pDataProvider = pApplication.DataProviders.Item(iDataProvider)
    End Sub

    ' -----------------------------------------------------------------------------
    '	Method:	SetTargetDataProvider()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Sets a collection of DataProvider objects
    ''' </summary>
    ''' <remarks>
    '''     DataProvider objects in TargetDataProvider collection can implement additional functionality of supplying items with information
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub SetTargetDataProvider(ByVal iDataProvider As BExDataProvider)
        ' Adds and subscribes once per provider name. A second provider object with the same
        ' name is ignored.
        If Not pTargetDataProvider.Contains(iDataProvider.Name) Then
            pTargetDataProvider.Add(iDataProvider.Name, iDataProvider)
            AddHandler iDataProvider.Remove, AddressOf RemoveTargetDataProvider
        End If
    End Sub

#End Region

#Region "Constants"

    ' -----------------------------------------------------------------------------
    '	Class:	DeleteMe()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Exception that is raised to remove the object.
    ''' </summary>
    ''' <remarks>
    '''     Should be raised only within the RenderData functionality.
    '''     Should be used as a tool for resource management in the RenderData case.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Friend Class DeleteMe
        Inherits Exception

        ''' <summary>
        ''' Render catches this type around RenderData and deletes the item by its name.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

    End Class

    ' -----------------------------------------------------------------------------
    '	Class:	CreationFailed
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Exception that can be raised during creation of a BExItem.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Class CreationFailed
        Inherits Exception

        Public Sub New()
            MyBase.New()
        End Sub

    End Class

#End Region

#Region "Member Variables"

    Private pName As String
    ''' <summary>
    ''' Set by SetDataChanged and cleared by every read of DataChanged.
    ''' </summary>
    Private pDataChanged As Boolean
    Private pParameter As BExParameter
    Private pTargetDataProvider As IDictionary
    Private pHandleId As Integer

#End Region

End Class
