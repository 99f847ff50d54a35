Option Explicit On
Option Strict On

Namespace BExControls

    Public Class BExWindowController
        ''' <summary>Classes wishing to receive MainFormChanged events must implement this function.</summary>
        Public Delegate Sub MainFormChangedEventHandler()

        ''' <summary>Fired when the main application's window changes.</summary>
        Public Shared Event MainFormChanged As MainFormChangedEventHandler

        Private Shared smForm As System.Windows.Forms.Form

        ''' <summary>Assigns the window to use as parent window.</summary>
        ''' <value>First window in the application.</value>
        Public Shared Property MainForm() As System.Windows.Forms.Form
            Get
                Return smForm
            End Get
            Set(ByVal iForm As System.Windows.Forms.Form)
                ' Assigning the current form again raises no event; assigning Nothing after a form
                ' does.
                If iForm Is smForm Then Exit Property

                ' The field is set before the event, so handlers already read the new MainForm.
                smForm = iForm
                RaiseEvent MainFormChanged()
            End Set
        End Property

        ''' <summary>
        ''' Same form as MainForm, typed for owner arguments; Nothing until a form is assigned.
        ''' </summary>
        Public Shared ReadOnly Property MainWindow() As System.Windows.Forms.IWin32Window
            Get
                Return smForm
            End Get
        End Property
    End Class

End Namespace
