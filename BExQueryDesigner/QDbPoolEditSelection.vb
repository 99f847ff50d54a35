' Pools QDfEditElement dialogs through the base queue. Create wraps a QDuDoubleTree detail unless
' a subclass overrides CreateDetail, as the formula pool does. Get also resets the dialog's
' command manager before returning it.
Option Explicit On

''' <summary>Pool class for the EditSelection windows.</summary>
''' <remarks></remarks>
Friend Class QDbPoolEditSelection
     Inherits QDbPoolBase

       Private mApplicationData As QDbApplicationData

       Protected Overrides Function Create() As Object
           Dim es As QDfEditElement
           Dim pc As UserControl

           es = New QDfEditElement
           es.BeginInit()
           pc = CreateDetail()
           pc.CreateControl()
           es.Initialize(pc, mApplicationData)
           es.EndInit()
           Return es
       End Function

       Protected Overridable Function CreateDetail() As IQDControl
           Return New QDuDoubleTree
       End Function

       Public Sub New(ByVal iApplicationData As QDbApplicationData)
           mApplicationData = iApplicationData
       End Sub

       Public Shadows Sub Add(ByVal iItem As QDfEditElement)
           MyBase.Add(iItem)
       End Sub

       Public Shadows Function [Get]() As QDfEditElement
           Dim lReturn As QDfEditElement
           lReturn = CType(MyBase.Get, QDfEditElement)
           ' This runs on every handout, so a dialog returned through Add and later reused is
           ' re-initialised too, not only a newly built one.
           lReturn.CommandManager.Init()
           Return lReturn
       End Function
   End Class
