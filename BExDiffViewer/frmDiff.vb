''' <summary>
''' Form that hosts the diff control in ocxDiff and forwards its inputs to it. Setting any of
''' TextEdit, TextOrig or TextParse switches the control to three-way mode. The Diff overload taking
''' arrays switches to N-way, stores texts and labels, then runs the diff, while the parameterless
''' Diff just reruns it with whatever is set.
''' </summary>
Public Class frmDiff
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Property Mode() As ctlView3Diff.EnumDiffMode
        Get
            Return ocxDiff.Mode
        End Get
        Set(ByVal Value As ctlView3Diff.EnumDiffMode)
            ocxDiff.Mode = value
        End Set
    End Property

    Public Property Texts() As String()
        Get

            Return ocxDiff.Texts
        End Get
        Set(ByVal Value As String())
            ocxDiff.Texts = Value
        End Set
    End Property
    Public Property Labels() As String()
        Get

            Return ocxDiff.Labels
        End Get
        Set(ByVal Value As String())
            ocxDiff.Labels = Value
        End Set
    End Property

    Public Property TextEdit() As String
        Get
            Return ocxDiff.TxtEdit
        End Get
        Set(ByVal Value As String)
            ' Mode is set before the text, so callers can assign the three texts in any order and
            ' still get a three-way comparison.
            Mode = ctlView3Diff.EnumDiffMode.OrigEditParse
            ocxDiff.TxtEdit = Value
        End Set
    End Property
    Public Property TextOrig() As String
        Get
            Return ocxDiff.TxtOrig
        End Get
        Set(ByVal Value As String)
            Mode = ctlView3Diff.EnumDiffMode.OrigEditParse
            ocxDiff.TxtOrig = Value
        End Set
    End Property
    Public Property TextParse() As String
        Get
            Return ocxDiff.TxtParse
        End Get
        Set(ByVal Value As String)
            Mode = ctlView3Diff.EnumDiffMode.OrigEditParse
            ocxDiff.TxtParse = Value
        End Set
    End Property
    Public Sub Diff()
        ocxDiff.Diff()
    End Sub
    Public Sub Diff(ByVal iTexts() As String, ByVal iLAbels() As String)
        ' Texts and labels are assigned before Diff, which in N-way mode rebuilds the pair list
        ' from them.
        Mode = ctlView3Diff.EnumDiffMode.NWay
        Texts = iTexts
        Labels = iLAbels
        ocxDiff.Diff()
    End Sub
End Class
