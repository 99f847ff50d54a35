' Hands out QDfEditCondition dialogs from the base pool's queue and builds a new one only when the
' queue is empty. Each new dialog is initialised with a QDuCondition detail control and the shared
' application data inside its BeginInit/EndInit bracket.
Option Explicit On 

''' <summary>Pool class for the EditCondition windows.</summary>
''' <remarks></remarks>
Friend Class QDbPoolEditCondition
Inherits QDbPoolBase

    Private mApplicationData As QDbApplicationData

    Protected Overrides Function Create() As Object
        Dim ec As QDfEditCondition
        Dim pc As UserControl

        ec = New QDfEditCondition
        ec.BeginInit()
        pc = CreateDetail()
        ' Creates the detail control's handle and child controls before the dialog receives it.
        pc.CreateControl()
        ec.Initialize(pc, mApplicationData)
        ec.EndInit()
        Return ec
    End Function

    Protected Overridable Function CreateDetail() As IQDControl
        Return New QDuCondition
    End Function
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        mApplicationData = iApplicationData
    End Sub

    Public Shadows Sub Add(ByVal iItem As QDfEditCondition)
        MyBase.Add(iItem)
    End Sub

    Public Shadows Function [Get]() As QDfEditCondition
        Return CType(MyBase.Get, QDfEditCondition)
    End Function
End Class
