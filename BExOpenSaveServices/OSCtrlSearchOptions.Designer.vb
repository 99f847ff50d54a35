Option Strict On
Option Explicit On

Partial Class OSCtrlSearchOptions
    Inherits System.Windows.Forms.UserControl

#Region "Dispose"
    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (Not (Me.components) Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        '
        'OSCtrlSearchOptions
        '
        Me.Name = "OSCtrlSearchOptions"
    End Sub

#End Region

End Class
