Option Explicit On
Option Strict On

''' <summary>
''' The class represents a property of strings which is based on an enumeration of values
''' </summary>
Friend MustInherit Class QDpEnumeratorBase
    Inherits QDpString

    ''' <summary>Reference to instance of class QDmEnumeratorBase (special metadata)</summary>
    ''' <remarks>Instance (reference) will be set in class where Constructor is called</remarks>
    Protected pCharacteristic As QDbCharacteristic = Nothing
    ''' <summary>Reference to text of class QDpXXX in the display pool</summary>
    Protected pDisplayText As String
    ''' <summary>Values allowed</summary>
    Private mValuesAllowed As QDcValue = Nothing

    ''' <summary>
    ''' Initialization of display pool text, characteristic and default values
    ''' </summary>
    ''' <remarks>Has to be overriden by the derived class</remarks>
    Protected Overridable Sub Init()
        ' Derived classes set pCharacteristic, pDisplayText and pValuesAllowedRestricted here.
        Return
    End Sub

    ''' <summary>Constructor</summary>
    ''' <param name="iOwner">Owner of property</param>
    ''' <param name="iPropertyName">Property name</param>
    Public Sub New(ByVal iOwner As IQDCollectionEntry, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
        ' Init runs inside the base constructor, before the derived class's field initializers
        ' and constructor body. Overrides must not rely on fields of the derived class.
        Init()
    End Sub

    ''' <summary>Returns the text in the display pool</summary>
    ''' <returns>Text</returns>
    Public ReadOnly Property DisplayText() As String
        Get
            Return pDisplayText
        End Get
    End Property

    ''' <summary>Checks if value is in the value list</summary>
    ''' <returns>Value is in list - True, else False</returns>
    Public Overrides ReadOnly Property IsValueAllowed() As Boolean
        Get
            Dim eIsValueAllowed As Boolean = False
            Dim eValuesAllowed As QDcValue = Nothing

            ' The query check's thread uses the same cached list as the UI thread.
            SyncLock QDgGlobal.ConnectionSync
            eValuesAllowed = ValuesAllowed()
            ' No list means the value is not allowed.
            If Not eValuesAllowed Is Nothing Then
                ' A default value passes even when it is missing from the list.
                If IsDefault OrElse eValuesAllowed.Contains(Value) Then
                    eIsValueAllowed = True
                Else
                    eIsValueAllowed = False
                End If
                ' Clear also empties a list that an earlier ValuesAllowed call returned,
                ' because the base method hands out the same cached instance.
                eValuesAllowed.Clear()
            End If
            End SyncLock
            Return eIsValueAllowed
        End Get
    End Property

    ''' <summary>Gets the value list</summary>
    ''' <returns>Value list</returns>
    Public Overrides Function ValuesAllowed() As QDcValue
        ' One list instance is cached per property and cleared and refilled on every call.
        ' Without a characteristic it comes back empty.
        SyncLock QDgGlobal.ConnectionSync
        If mValuesAllowed Is Nothing Then
            mValuesAllowed = New QDcValue(pCharacteristic, QDgGlobal.DisplayClassAndMethod)
        End If
        mValuesAllowed.Clear()
        If Not pCharacteristic Is Nothing Then
            pCharacteristic.GetValues(False)
            mValuesAllowed.AddRange(pCharacteristic.Values, True)
        End If
        Return mValuesAllowed
        End SyncLock
    End Function

    ''' <summary>Checks if the selection restriction dialog can be shown</summary>
    ''' <returns>Dialog is shown - True, else False</returns>
    Public Overridable Function IsCheckAllowed() As Boolean
        ' Allowed for every owner unless a derived class narrows it.
        Return True
    End Function
End Class
