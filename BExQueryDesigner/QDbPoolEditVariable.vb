' Pools QDfEditVariable dialogs. Unlike the other edit pools, Create attaches no detail control
' and only initialises the dialog with the application data between BeginInit and EndInit.
Option Explicit On 

''' <summary>Pool class for the EditVariable windows.</summary>
''' <remarks></remarks>
Friend Class QDbPoolEditVariable
Inherits QDbPoolBase

    Private mApplicationData As QDbApplicationData

    Protected Overrides Function Create() As Object
        Dim ev As QDfEditVariable
        ev = New QDfEditVariable

        ev.BeginInit()
        ev.Initialize(mApplicationData)
        ev.EndInit()
        Return ev
    End Function

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        mApplicationData = iApplicationData
    End Sub

    ''' <summary>
    ''' Overloads leaves the base Add(Object) callable next to this typed version.
    ''' </summary>
    Public Overloads Sub Add(ByVal iItem As QDfEditVariable)
        MyBase.Add(iItem)
    End Sub

    Public Overloads Function [Get]() As QDfEditVariable
        Return CType(MyBase.Get(), QDfEditVariable)
    End Function
End Class
