''' <summary>
''' Summary of SelUILayout.
''' </summary>
Friend Class SelUILayout

    ' Members
    Public Const RowHeight As Integer = 21
    Public Const RowPadding As Integer = 6
    ''' <summary>
    ''' Half of RowPadding: 6 / 2 = 3.
    ''' </summary>
    Public Const RowPaddingHalf As Integer = 3
    Public Const RowLabelWidth As Integer = 120
    Public Const FormRightBorderPadding As Integer = 8

    ' Form size.
    Public Const FormMinHeight As Integer = 350
    Public Const FormMinWidthSimple As Integer = 350
    Public Const FormMinWidthExpanded As Integer = 595
    Public Const FormInitialWidthSimple As Integer = 350
    Public Const FormInitialWidthExpanded As Integer = 600

    ' Compared with form size this is the initial size of left area.
    Public Const LeftAreaInitialWidthExpanded As Integer = 290
    ''' <summary>
    ''' In simple mode the left area takes the full initial width of 350.
    ''' </summary>
    Public Const LeftAreaInitialWidthSimple As Integer = 350

    ' Compared with form size this is the initial size of right area.
    Public Const RightAreaInitialWidthExpanded As Integer = 300

    Public Sub New()
        MyBase.New()
    End Sub

End Class
