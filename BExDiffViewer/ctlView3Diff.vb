' Shows line-by-line differences between texts inside an embedded browser, either for three fixed
' texts (original, edited, parsed) or for any number of texts compared in pairs. Diff builds
' BExDiffCollapsed matchers. RefreshDiff then takes the pair chosen in cmbDiff, writes its
' mismatches as HTML into a StringWriter, wraps that in a BExTextDoc and navigates ctlDiff's
' browser to its local URL. In three-way mode all three matchers are built up front. In N-way mode
' FillLabels lays out one combo entry per pair, and a pair's matcher is built the first time it is
' shown and then kept in mDiffObjects. The combo is owner-drawn with a gradient between the
' colours of its two texts, which are the same colour names given to the HTML output.
Imports System.Drawing.Drawing2D
Imports dramevel.bi.et.common.BExXMLServices
Imports System.IO
Public Class ctlView3Diff
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Selects which fields Diff and RefreshDiff read: OrigEditParse uses TxtOrig, TxtEdit and
    ''' TxtParse, while NWay uses Texts and Labels.
    ''' </summary>
    Public Enum EnumDiffMode
        OrigEditParse
        NWay
    End Enum
    ''' <summary>
    ''' Combo positions of the three pairs in three-way mode, not declared in numeric order: 0 is
    ''' edit vs parse, 1 is edit vs original, 2 is original vs parse. RefreshDiff3Way,
    ''' cmbDiff_Draw3Way and the double-click cycle all index cmbDiff by these values.
    ''' </summary>
    Private Enum cmbDiffIndexes
        Edit2Parse = 0
        Orig2Parse = 2
        Edit2Orig = 1
    End Enum

    Public Mode As EnumDiffMode = EnumDiffMode.OrigEditParse
    ''' <summary>
    ''' N-way inputs; Labels may be shorter than Texts or hold empty entries, and FillLabels pads
    ''' those with generated names.
    ''' </summary>
    Public Texts() As String
    Public Labels() As String
    Public TxtOrig As String
    Public TxtEdit As String
    Public TxtParse As String

    ''' <summary>
    ''' Matchers for the three-way pairs, rebuilt from scratch by each Diff call in OrigEditParse
    ''' mode; RefreshDiff3Way does nothing while DiffEdit2Parse is still Nothing.
    ''' </summary>
    Public DiffEdit2Parse As dramevel.bi.et.BExDiff.BExDiffCollapsed
    Public DiffEdit2Orig As dramevel.bi.et.BExDiff.BExDiffCollapsed
    Public DiffOrig2Parse As dramevel.bi.et.BExDiff.BExDiffCollapsed

    Private Sub frmDiff_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Only becoming visible does anything: it reruns Diff, so each time the control is shown the
    ''' three-way matchers are recomputed, or in N-way mode the pair list and cache are rebuilt.
    ''' </summary>
    Private Sub frmDiff_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Not Visible Then
            Try

            Catch exc As Exception

            End Try
        Else
            Diff()
        End If
    End Sub

    Public Sub Diff()
        If Mode = EnumDiffMode.OrigEditParse Then
            ' Each pair is matched with the first-named text as the left side, the same order the
            ' colour names follow in RefreshDiff3Way.
            DiffEdit2Parse = New dramevel.bi.et.BExDiff.BExDiffCollapsed
            DiffEdit2Parse.MatchLineStrings(TxtEdit, TxtParse)
            DiffOrig2Parse = New dramevel.bi.et.BExDiff.BExDiffCollapsed
            DiffOrig2Parse.MatchLineStrings(TxtOrig, TxtParse)
            DiffEdit2Orig = New dramevel.bi.et.BExDiff.BExDiffCollapsed
            DiffEdit2Orig.MatchLineStrings(TxtEdit, TxtOrig)
        Else
            ' Rebuilding the labels also clears every cached N-way matcher, so new Texts are
            ' picked up here.
            Me.FillLabels()
        End If
        Me.RefreshDiff()
    End Sub
    ''' <summary>
    ''' CheckedChanged fires both when the button is checked and when it is unchecked, so the page
    ''' is re-rendered whenever the delta-only flag flips.
    ''' </summary>
    Private Sub rbtDelta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtDelta.CheckedChanged
        Me.RefreshDiff()
    End Sub

    Private Sub rbtAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtAll.CheckedChanged

    End Sub

    Private Sub RefreshDiff()
        If Me.Mode = EnumDiffMode.NWay Then
            RefreshDiffNWay()
        Else
            RefreshDiff3Way()
        End If
    End Sub

    Private Sub RefreshDiffNWay()
        If Me.Texts Is Nothing Then
            Exit Sub
        End If
        If Me.Texts.Length = 0 Then
            Exit Sub
        End If
        If Me.Labels Is Nothing OrElse Me.Texts.Length < Me.Labels.Length Then
            Me.FillLabels()
        End If

        ' With nothing selected, the first pair is picked while mForced is set, so the
        ' SelectedIndexChanged handler does not start a second, nested refresh.
        If Me.cmbDiff.SelectedIndex = -1 Then
            mForced = True
            Me.cmbDiff.SelectedIndex = 0
            mForced = False
        End If

        Dim lLabelCount As Integer = Labels.Length
        Dim lDiffIndex As Integer = Me.cmbDiff.SelectedIndex
        ' Lazy cache: a pair is matched only the first time it is shown, and FillLabels resets
        ' every entry to Nothing.
        If mDiffObjects(lDiffIndex) Is Nothing Then
            mDiffObjects(lDiffIndex) = New dramevel.bi.et.BExDiff.BExDiffCollapsed
            mDiffObjects(lDiffIndex).MatchLineStrings(Texts(mIndex1(lDiffIndex)), Texts(mIndex2(lDiffIndex)))
        End If
        Dim lout As New StringWriter
        ' The colour names match those cmbDiff_DrawNWay uses for the same two text indices.
        mDiffObjects(lDiffIndex).Mismatches2HTMLBelow(lout, rbtDelta.Checked, _
            CFromIndex(mIndex1(lDiffIndex)).Name, CFromIndex(mIndex2(lDiffIndex)).Name)
        Dim lTextDoc As New BExTextDoc(lout)

        ctlDiff.BExBrowserInplace1.Navigate(lTextDoc.AsLocalURL, False)

    End Sub
    ''' <summary>
    ''' Pads Labels to the length of Texts, names blank entries, then lists every unordered pair
    ''' once in cmbDiff. For three texts labelled {"A"}, the labels become A, Text_1, Text_2 and the
    ''' items are A &lt;&gt; Text_1 (0,1), A &lt;&gt; Text_2 (0,2), Text_1 &lt;&gt; Text_2 (1,2).
    ''' </summary>
    Private Sub FillLabels()
        If Texts Is Nothing Then
            Exit Sub
        End If
        If Me.Texts.Length = 0 Then
            Exit Sub
        End If
        If Me.Labels Is Nothing Then
            ReDim Labels(Texts.Length - 1)
        End If
        Dim i As Integer
        Dim j As Integer

        Dim lStrOld() As String = Labels

        If Me.Labels.Length < Me.Texts.Length Then
            ReDim Labels(Texts.Length - 1)
            Array.Copy(lStrOld, Labels, lStrOld.Length)
        End If
        For i = 0 To Labels.Length - 1
            If Me.Labels(i) Is Nothing OrElse Me.Labels(i) = String.Empty Then
                Me.Labels(i) = "Text_" & i.ToString
            End If
        Next

        Me.cmbDiff.Items.Clear()
        ' Combo item k uses slot k of these three arrays; mIndex1 and mIndex2 hold its two text
        ' indices.
        ReDim mIndex1((Labels.Length * Labels.Length) - 1)
        ReDim mIndex2((Labels.Length * Labels.Length) - 1)
        ReDim mDiffObjects((Labels.Length * Labels.Length) - 1)

        For i = 0 To Labels.Length - 1
            For j = i + 1 To Labels.Length - 1
                Me.cmbDiff.Items.Add(Labels(i) & " <> " & Labels(j))
                mIndex1(Me.cmbDiff.Items.Count - 1) = i
                mIndex2(Me.cmbDiff.Items.Count - 1) = j
                mDiffObjects(Me.cmbDiff.Items.Count - 1) = Nothing
            Next
        Next
    End Sub
    Private Sub RefreshDiff3Way()
        If DiffEdit2Parse Is Nothing Then
            Exit Sub
        End If

        If Me.cmbDiff.SelectedIndex = -1 Then
            mForced = True
            ' The three-way view opens on original versus parse.
            Me.cmbDiff.SelectedIndex = CType(cmbDiffIndexes.Orig2Parse, Integer)
            mForced = False
        End If
        Dim lout As New StringWriter
        Select Case cmbDiff.SelectedIndex
            Case CType(cmbDiffIndexes.Edit2Parse, Integer)

                ' The colour names are those cmbDiff_Draw3Way uses for the same pair: Moccasin for
                ' the edit text, PaleTurquoise for the original, PaleGreen for the parse.
                Me.DiffEdit2Parse.Mismatches2HTMLBelow(lout, rbtDelta.Checked, System.Drawing.Color.Moccasin.Name, System.Drawing.Color.PaleGreen.Name)
            Case CType(cmbDiffIndexes.Orig2Parse, Integer)

                Me.DiffOrig2Parse.Mismatches2HTMLBelow(lout, rbtDelta.Checked, System.Drawing.Color.PaleTurquoise.Name, System.Drawing.Color.PaleGreen.Name)
            Case CType(cmbDiffIndexes.Edit2Orig, Integer)
                Me.DiffEdit2Orig.Mismatches2HTMLBelow(lout, rbtDelta.Checked, System.Drawing.Color.Moccasin.Name, System.Drawing.Color.PaleTurquoise.Name)
        End Select

        Dim lTextDoc As New BExTextDoc(lout)

        ctlDiff.BExBrowserInplace1.Navigate(lTextDoc.AsLocalURL, False)

    End Sub

    Private Sub cmbDiff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDiff.SelectedIndexChanged
        ' Selection changes made by the code itself are ignored while mForced is set.
        If Me.mForced Then
        Else
            RefreshDiff()
        End If
    End Sub
    ''' <summary>
    ''' Starts as True, so selection changes that happen before a refresh first lowers it do not
    ''' trigger a refresh.
    ''' </summary>
    Private mForced As Boolean = True

    ''' <summary>
    ''' Cycles the three-way pairs by index: 0 to 1, 1 to 2, and 2 back to 0. Because mForced is
    ''' false here, each step re-renders through SelectedIndexChanged.
    ''' </summary>
    Private Sub cmbDiff_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDiff.DoubleClick
        If Me.cmbDiff.SelectedIndex = CType(cmbDiffIndexes.Orig2Parse, Integer) Then
            Me.cmbDiff.SelectedIndex = 0
        Else
            Me.cmbDiff.SelectedIndex += 1
        End If
    End Sub

    Private Sub cmbDiff_Draw(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbDiff.DrawItem
        If Me.mode = EnumDiffMode.NWay Then
            Me.cmbDiff_DrawNWay(e)
        Else
            Me.cmbDiff_Draw3Way(e)
        End If
    End Sub

    Private Sub cmbDiff_Draw3Way(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' A negative index is drawn for the combo's edit area; that branch colours by the current
        ' selection instead of by an item.
        If e.Index >= 0 And e.Index < Me.cmbDiff.Items.Count Then
            Dim t As String = CType(Me.cmbDiff.Items(e.Index), String)
            Select Case e.Index
                Case CType(cmbDiffIndexes.Edit2Orig, Integer)
                    e.Graphics.FillRectangle(New LinearGradientBrush(e.Bounds, Color.Moccasin, Color.PaleTurquoise, 0), _
                    New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                Case CType(cmbDiffIndexes.Edit2Parse, Integer)
                    e.Graphics.FillRectangle(New LinearGradientBrush(e.Bounds, Color.Moccasin, Color.PaleGreen, 0), _
                    New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                Case CType(cmbDiffIndexes.Orig2Parse, Integer)
                    e.Graphics.FillRectangle(New LinearGradientBrush(e.Bounds, Color.PaleTurquoise, Color.PaleGreen, 0), _
                    New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))

            End Select

            DrawStringCentered(e, t)

        Else
            Select Case Me.cmbDiff.SelectedIndex
                Case CType(cmbDiffIndexes.Edit2Orig, Integer)
                    e.Graphics.FillRectangle(New LinearGradientBrush(e.Bounds, Color.Moccasin, Color.PaleTurquoise, 0), _
                    New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                Case CType(cmbDiffIndexes.Edit2Parse, Integer)
                    e.Graphics.FillRectangle(New LinearGradientBrush(e.Bounds, Color.Moccasin, Color.PaleGreen, 0), _
                    New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                Case CType(cmbDiffIndexes.Orig2Parse, Integer)
                    e.Graphics.FillRectangle(New LinearGradientBrush(e.Bounds, Color.PaleTurquoise, Color.PaleGreen, 0), _
                    New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))

            End Select
            DrawStringCentered(e, Me.cmbDiff.SelectedText)
        End If
    End Sub

    ''' <summary>
    ''' Parallel per-item arrays filled by FillLabels: the two text indices for each combo entry and
    ''' its lazily built matcher.
    ''' </summary>
    Private mIndex1() As Integer
    Private mDiffObjects() As dramevel.bi.et.BExDiff.BExDiffCollapsed
    Private mIndex2() As Integer
    Private Sub cmbDiff_DrawNWay(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        If e.Index >= 0 And e.Index < Me.cmbDiff.Items.Count Then
            Dim t As String = CType(Me.cmbDiff.Items(e.Index), String)
            e.Graphics.FillRectangle(New LinearGradientBrush(e.Bounds, CFromIndex(mIndex1(e.Index)), CFromIndex(mIndex2(e.Index)), 0), _
                New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))

            DrawStringCentered(e, t)

        Else
            e.Graphics.FillRectangle(New LinearGradientBrush(e.Bounds, CFromIndex(mIndex1(Me.cmbDiff.SelectedIndex)), CFromIndex(mIndex2(Me.cmbDiff.SelectedIndex)), 0), _
                New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            DrawStringCentered(e, Me.cmbDiff.SelectedText)
        End If
    End Sub

    ''' <summary>
    ''' Palette indexed by text position. CFromIndex wraps around the 13 entries, so text 13 gets
    ''' the same Moccasin as text 0.
    ''' </summary>
    Private CList() As Color = New Color() {Color.Moccasin, Color.PaleTurquoise, Color.PaleGreen, Color.LightBlue, _
        Color.Lavender, Color.Olive, Color.Orange, Color.LightBlue, _
        Color.Yellow, Color.YellowGreen, Color.Magenta, Color.Maroon, Color.MediumAquamarine}
    Private Function CFromIndex(ByVal inr As Integer) As Color
        Return CList(inr Mod CList.Length)
    End Function

    ''' <summary>
    ''' Centres the text horizontally but never starts it left of the bounds: in a 100-pixel-wide
    ''' box at X 0, a 40-pixel string starts at 30, while a 150-pixel string computes -25 and is
    ''' clamped to 0.
    ''' </summary>
    Private Sub DrawStringCentered(ByVal e As System.Windows.Forms.DrawItemEventArgs, ByVal str As String)
        Dim x As Integer = e.Bounds.X + e.Bounds.Width \ 2
        x = x - CInt(e.Graphics.MeasureString(str, e.Font).Width) \ 2
        If x < e.Bounds.X Then
            x = e.Bounds.X
        End If
        e.Graphics.DrawString(str, e.Font, System.Drawing.Brushes.Black, _
            New PointF(x, e.Bounds.Y))
    End Sub

End Class
