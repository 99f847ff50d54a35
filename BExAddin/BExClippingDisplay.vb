' Lets the user pick a clipping mode (clip, full size or scroll) separately for the X and Y
' directions using two radio-button groups. SetSettings reads the CLIPMODEX and CLIPMODEY entries
' at index 0 and checks the matching buttons. ApplySettings writes the checked choices back under
' the same keys and index. Captions come from BExAddInTexts when the control loads.
Imports dramevel.bi.et.analyzer.api

Public Class BExClippingDisplay

    Public Sub New()
        MyBase.new()

        'Dieser Aufruf ist für den Windows Form-Designer notwendig.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Each axis is handled on its own, so the two groups may hold different modes, for example
    ''' CLIP for X and SCROLL for Y.
    ''' </summary>
    Friend Sub ApplySettings(ByVal iParameter As BExParameter)
        Dim StrX As String = ""
        Dim StrY As String = ""

        If radClipX.Checked = True Then
            StrX = "CLIP"
        ElseIf radFullsizeX.Checked = True Then
            StrX = "FULLSIZE"
        ElseIf radScrollX.Checked = True Then
            StrX = "SCROLL"
        End If

        If radClipY.Checked = True Then
            StrY = "CLIP"
        ElseIf radFullsizeY.Checked = True Then
            StrY = "FULLSIZE"
        ElseIf radScrollY.Checked = True Then
            StrY = "SCROLL"
        End If

        ' These keys and literal values must match the ones SetSettings compares against, or a
        ' stored mode is not restored.
        iParameter.Add("CLIPMODEX", 0, StrX)
        iParameter.Add("CLIPMODEY", 0, StrY)

    End Sub

    Friend Sub SetSettings(ByVal iItem As BExExcelItem, ByVal iParameter As BExParameter)

        Dim sField As String
        Dim sSetting As String

        sField = iParameter.Item("CLIPMODEX", 0)
        sSetting = sField

        ' A value other than the three known modes leaves the X buttons as they were.
        If sSetting = "CLIP" Then
            radClipX.Checked = True
        ElseIf sSetting = "FULLSIZE" Then
            radFullsizeX.Checked = True
        ElseIf sSetting = "SCROLL" Then
            radScrollX.Checked = True
        End If

        sField = iParameter.Item("CLIPMODEY", 0)
        sSetting = sField

        If sSetting = "CLIP" Then
            radClipY.Checked = True
        ElseIf sSetting = "FULLSIZE" Then
            radFullsizeY.Checked = True
        ElseIf sSetting = "SCROLL" Then
            radScrollY.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Runs from the Load handler, so the captions are set after InitializeComponent has created
    ''' the controls.
    ''' </summary>
    Private Sub Init()
        radClipX.Text = BExAddInTexts.ClipModeClip
        radClipY.Text = BExAddInTexts.ClipModeClip
        radFullsizeX.Text = BExAddInTexts.ClipModeFullsize
        radFullsizeY.Text = BExAddInTexts.ClipModeFullsize
        radScrollX.Text = BExAddInTexts.ClipModeScroll
        radScrollY.Text = BExAddInTexts.ClipModeScroll
        grpXCoord.Text = BExAddInTexts.ClipXCoord
        grpYCoord.Text = BExAddInTexts.ClipYCoord
    End Sub

    Private Sub BExClippingDisplay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init()
    End Sub

End Class
