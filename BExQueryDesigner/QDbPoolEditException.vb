' Pools QDfEditException dialogs. When the base queue is empty, Create builds a dialog around two
' detail controls, a value control and a cell-restriction control, and creates each one before
' Initialize receives it with the application data. A subclass can replace either detail by
' overriding CreateDetail or CreateDetail2.
Option Explicit On 

''' <summary>Pool class for the EditException windows.</summary>
''' <remarks></remarks>
Friend Class QDbPoolEditException
    Inherits QDbPoolBase

    Private mApplicationData As QDbApplicationData

    Protected Overrides Function Create() As Object
        Dim ee As QDfEditException
        Dim pc As UserControl
        Dim pc2 As UserControl

        ee = New QDfEditException
        ee.BeginInit()
        pc = CreateDetail()
        pc.CreateControl()
        pc2 = CreateDetail2()
        pc2.CreateControl()
        ' The value detail goes in the first position and the restriction detail in the second,
        ' matching the order they were created.
        ee.Initialize(pc, pc2, mApplicationData)
        ee.EndInit()
        Return ee
    End Function

    Protected Overridable Function CreateDetail() As IQDControl
        Return New QDuExceptionValue
    End Function
    Protected Overridable Function CreateDetail2() As IQDControl
        Return New QDuExceptionCellRestriction
    End Function

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        mApplicationData = iApplicationData
    End Sub

    Public Shadows Sub Add(ByVal iItem As QDfEditException)
        MyBase.Add(iItem)
    End Sub

    Public Shadows Function [Get]() As QDfEditException
        Return CType(MyBase.Get, QDfEditException)
    End Function
End Class
