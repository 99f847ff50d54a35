Namespace BExSB

    ''' <summary>
    ''' Message icons of the status bar and the prompt box: ImageList holds one blank placeholder
    ''' image per ICON_ index.
    ''' </summary>
    Public NotInheritable Class BExIcons

        Private Sub New()
        End Sub

        Public Const ICON_MESSAGE_INFORMATION As Integer = 0
        Public Const ICON_MESSAGE_WARNING As Integer = 1
        Public Const ICON_MESSAGE_CRITICAL_SMALL As Integer = 2
        Public Const ICON_MESSAGE_QUESTION_SMALL As Integer = 3

        Private Shared sImageList As ImageList

        Public Shared ReadOnly Property ImageList() As ImageList
            Get
                If sImageList Is Nothing Then
                    sImageList = New ImageList
                    For i As Integer = ICON_MESSAGE_INFORMATION To ICON_MESSAGE_QUESTION_SMALL
                        sImageList.Images.Add(New Bitmap(16, 16))
                    Next
                End If
                Return sImageList
            End Get
        End Property

    End Class

End Namespace
