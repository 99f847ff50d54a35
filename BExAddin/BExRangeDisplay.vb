' Lets the user type a cell range and checks it live against the running Excel application. On
' each text change it builds a reference such as [Book]Sheet!A1:B2 and asks Excel to resolve it. A
' rejected range turns the text italic, sets a hint tooltip and raises RangeEntered(False).
' WorkBookName and WorksheetName must both be set before any check runs. ApplySettings and
' SetSettings move the range to and from the RANGE entry of a BExParameter.
#Region " Imports"

Imports dramevel.bi.et.analyzer.api
Imports System.Windows.Forms

#End Region
Partial Public Class BExRangeDisplay

    Friend Event RangeEntered(ByVal iCorrect As Boolean)

    Private pWorksheetName As String
    Private pWorkbookName As String

#Region " Interface "
    Friend Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lblRange.Text = BExAddInTexts.Range
    End Sub

    Friend Sub ApplySettings(ByVal iParameter As BExParameter)
        iParameter.Add("RANGE", 0, Me.Range)
    End Sub

    Friend Sub SetSettings(ByVal iItem As BExExcelItem, ByVal iParameter As BExParameter)
        ' An empty stored value leaves whatever is already in the text box.
        If iParameter.Item("RANGE", 0) <> "" Then
            Me.tbxRange.Text = iParameter.Item("RANGE", 0)
        End If
    End Sub
#End Region

    Public ReadOnly Property Range() As String
        Get
            Return Me.tbxRange.Text()
        End Get
    End Property

    Public WriteOnly Property WorkBookName() As String
        Set(ByVal Value As String)
            pWorkbookName = Value
        End Set
    End Property

    Public WriteOnly Property WorksheetName() As String
        Set(ByVal Value As String)
            pWorksheetName = Value
        End Set
    End Property
    Private Sub tbxRange_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxRange.TextChanged
        ' Static, so each font is built once and reused on every keystroke.
        Static italicfont As New Font(New FontFamily("Microsoft Sans Serif"), 8, FontStyle.Italic)
        Static normalfont As New Font(New FontFamily("Microsoft Sans Serif"), 8, FontStyle.Regular)
        Dim oRange As Object
        Try
            ' Until both names are set, no check is made, the font and tooltip stay as they are,
            ' and no event is raised.
            If pWorksheetName = "" OrElse pWorkbookName = "" Then
                Return
            End If
            ' Trim drops surrounding spaces, so " A1 " is checked as [Book]Sheet!A1.
            oRange = BExConnect.ExcelApplication.Range("[" & pWorkbookName & "]" & pWorksheetName & "!" & Trim(tbxRange.Text))
        Catch ex As Runtime.InteropServices.COMException
            Me.tbxRange.Font = italicfont
            Me.ttpRangeDisplay.SetToolTip(Me.tbxRange, BExAddInTexts.PleaseEnterACorrectRange)
            RaiseEvent RangeEntered(False)
            Return
        End Try
        Me.tbxRange.Font = normalfont
        Me.ttpRangeDisplay.SetToolTip(Me.tbxRange, Me.tbxRange.Text())
        RaiseEvent RangeEntered(True)
    End Sub
End Class
