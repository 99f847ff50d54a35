Option Strict On
Imports System.Windows.Forms
''' <summary>
''' Invokes a Modal form on behalf of a non-Managed Visual Basic COM Object.
''' </summary>
<Microsoft.VisualBasic.ComClass("33B63846-3A00-4C6D-8B69-A21BA78BFC22", "B1251A88-C8F6-4236-B608-28FC286E55A1", _
 "539656DE-EC39-4AFE-82EF-3B334B53075C")> Public Class BExInvoker
#Region "COM GUIDs"
	' These  GUIDs provide the COM identity for this class 
	' and its COM interfaces. If you change them, existing 
	' clients will no longer be able to access the class.
    Public Const ClassId As String = "33B63846-3A00-4C6D-8B69-A21BA78BFC22"
    Public Const InterfaceId As String = "B1251A88-C8F6-4236-B608-28FC286E55A1"
	Public Const EventsId As String = "539656DE-EC39-4AFE-82EF-3B334B53075C"
#End Region


    ''' <summary>
    ''' SetForm must be called before Show. While pForm is Nothing, Show throws a
    ''' NullReferenceException.
    ''' </summary>
    Private pForm As Form
    Private pResult As DialogResult
    Public Sub New()
        MyBase.New()

    End Sub
    Public Sub SetForm(ByVal iForm As Form)
        pForm = iForm

    End Sub
    Public Sub Show()
        ' ShowDialog blocks until the form closes. Result keeps the outcome of the last Show and
        ' is DialogResult.None before any call.
        pResult = pForm.ShowDialog()
    End Sub
    Public ReadOnly Property Result() As DialogResult
        Get
            Return pResult
        End Get
    End Property
End Class
