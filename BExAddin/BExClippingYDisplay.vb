' Y-only form of the clipping-mode selector. SetSettings checks the radio button matching the
' CLIPMODEY entry at index 0. ApplySettings writes the checked mode back under that key and writes
' no CLIPMODEX entry. Captions are set from BExAddInTexts on load.
Imports dramevel.bi.et.analyzer.api

Public Class BExClippingYDisplay

    Public Sub New()
        MyBase.new()

        'Dieser Aufruf ist für den Windows Form-Designer notwendig.
        InitializeComponent()

    End Sub

    Friend Sub ApplySettings(ByVal iParameter As BExParameter)
        Dim strY As String

        If radClipY.Checked = True Then
            strY = "CLIP"
        ElseIf radFullSizeY.Checked = True Then
            strY = "FULLSIZE"
        ElseIf radScrollY.Checked = True Then
            strY = "SCROLL"
        End If

        ' Uses the same key and value strings as BExClippingDisplay, so both controls read a
        ' stored Y mode the same way.
        iParameter.Add("CLIPMODEY", 0, strY)

    End Sub

    Friend Sub SetSettings(ByVal iItem As BExExcelItem, ByVal iParameter As BExParameter)

        Dim sField As String
        Dim sSetting As String

        sField = iParameter.Item("CLIPMODEY", 0)
        sSetting = sField

        ' An unrecognized value leaves the current selection unchanged.
        If sSetting = "CLIP" Then
            radClipY.Checked = True
        ElseIf sSetting = "FULLSIZE" Then
            radFullSizeY.Checked = True
        ElseIf sSetting = "SCROLL" Then
            radScrollY.Checked = True
        End If

    End Sub

    Private Sub Init()
        radClipY.Text = BExAddInTexts.ClipModeClip
        radFullSizeY.Text = BExAddInTexts.ClipModeFullsize
        radScrollY.Text = BExAddInTexts.ClipModeScroll
        grpYCoord.Text = BExAddInTexts.ClipYCoord
    End Sub

    Private Sub BExClippingYDisplay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init()
    End Sub
End Class
