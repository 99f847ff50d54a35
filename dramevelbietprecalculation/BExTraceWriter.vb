Imports Microsoft.VisualBasic

''' <summary>
''' ComClass exposes the public members to COM under these GUIDs; it needs a public parameterless
''' constructor, which the implicit one provides.
''' </summary>
<Microsoft.VisualBasic.ComClass("c87bc408-c8f1-4320-b037-104668e62e23", "65bee58b-03df-472d-bd41-8eae63bf5744", "c52d23a9-1112-4763-bcf1-680a6df35764")> _
Public Class BExTraceWriter

#Region "COM-Driving code and constants"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "c87bc408-c8f1-4320-b037-104668e62e23"
    Public Const InterfaceId As String = "65bee58b-03df-472d-bd41-8eae63bf5744"
    Public Const EventsId As String = "c52d23a9-1112-4763-bcf1-680a6df35764"
#End Region

    ''-----------------------------------------------------------------------------------------------------------------------
    '' writes the text of iObject into the trace
    ''-----------------------------------------------------------------------------------------------------------------------
    Public Sub WriteLine(ByVal iObject As Object)
        ' Nothing from a COM client writes no line; any other value is traced through its
        ' ToString.
        If iObject IsNot Nothing Then
            BExTrace.WriteLine(iObject.ToString)
        End If
    End Sub
End Class
