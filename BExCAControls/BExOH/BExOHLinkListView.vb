Option Strict On
Option Explicit On 

Imports dramevel.bi.et.common.BExOH


Namespace BExOH

''' <summary>
'''  This user control shows on a abstract level which our last opening stack items where
''' 
'''  Each control has a fixed dpf object type and can be used as follows:
''' -- set Object type in ObjType property
''' -- call Init() w/o arguments to show all items from BExOpenHistory.GetCurrentList() with ObjType
''' 
''' This is not a panel but a UserControl.
''' </summary>
''' <remarks></remarks>
Public Class BExOHLinkListView
    Inherits System.Windows.Forms.UserControl

#Region " subclassed label used "
    ''' <summary>
    ''' Contains a LinkLabel and a label. Tag contains back reference to dataset
    ''' </summary>
    ''' <remarks></remarks>
    Private Class MyLinkLabel
        Inherits System.Windows.Forms.Panel

        Dim lblLinkName As LinkLabel = New System.Windows.Forms.LinkLabel
        Dim lblLinkTime As System.Windows.Forms.Label = New System.Windows.Forms.Label

        Public Sub New(ByVal lr As BExOHdtsOpenHistory.dtaBExOHRow, ByVal iCnt As Integer)
            MyBase.New()
            '
            'lblLinkTime
            '
            Me.lblLinkTime.BackColor = System.Drawing.Color.Transparent
            Me.lblLinkTime.Dock = System.Windows.Forms.DockStyle.Right
            Me.lblLinkTime.Location = New System.Drawing.Point(534, 0)
            Me.lblLinkTime.Name = "lblLinkTime"
            Me.lblLinkTime.Size = New System.Drawing.Size(189, 22)
            Me.lblLinkTime.TabIndex = 8
            ' The relative time is computed once, here; it only changes when Init rebuilds the
            ' rows.
            Me.lblLinkTime.Text = BExCAServices.BExCATextServices.NiceDeltaDayString(lr.TMSTMP)
            Me.lblLinkTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'LblLinkName
            '
            Me.lblLinkName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lblLinkName.BackColor = System.Drawing.Color.Transparent
            Me.lblLinkName.Location = New System.Drawing.Point(10, 0)
            Me.lblLinkName.Name = "lblLinkName"
            Me.lblLinkName.Size = New System.Drawing.Size(708, 20)
            Me.lblLinkName.TabIndex = 7
            Me.lblLinkName.TabStop = True
            Me.lblLinkName.Text = BExTextServices.DisplayText(lr.TECHNAME, lr.DESCRIPTION)
            Me.lblLinkName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            ' iCnt counts only the rows shown, so colours alternate among visible rows: 0 white, 1
            ' lavender, 2 white.
            If iCnt Mod 2 = 0 Then
                Me.BackColor = System.Drawing.Color.White
            Else
                Me.BackColor = System.Drawing.Color.Lavender
            End If
            Me.Controls.Add(lblLinkTime)
            Me.Controls.Add(lblLinkName)
            Me.Dock = System.Windows.Forms.DockStyle.Top
            Me.Location = New System.Drawing.Point(0, 22)
            Me.Name = "pnlLinkLabel"
            Me.Size = New System.Drawing.Size(723, 22)
            Me.TabIndex = 11
            '
            ' Tag contains reference to objetc that you can then go and start with
            ' a call to StartTemplate
            '
            Me.Tag = lr
            AddHandler Me.lblLinkName.LinkClicked, AddressOf BExOHLinkListView.lblLinkName_LinkClicked

        End Sub

    End Class
#End Region

#Region " Supporting functions "
    Private Shared Sub StartTemplate(ByVal lr As BExOHdtsOpenHistory.dtaBExOHRow)
        BExOpenHistory.RaiseSelectOpenEntry(lr)
    End Sub
#End Region

    Private smObjType As BExObjects.BExObjectType = BExObjects.BExObjectType.Undefined

    Public Sub New()
        MyBase.new()

        '
        ' This call is required by the Windows Form Designer.
        '
        InitializeComponent()
    End Sub

    Friend Property ObjType() As BExObjects.BExObjectType
        Get
            Return smObjType
        End Get
        Set(ByVal Value As BExObjects.BExObjectType)
            smObjType = Value
        End Set
    End Property

    Public Sub Init()
        ' Zero means ObjType was never set. The assert reports it but does not stop the call.
        Trace.Assert(smObjType <> 0, "Attempt to use BExOHLinkListView uninitialized!")
        Init(smObjType)
    End Sub

    Public Sub Init(ByVal iObjType As BExObjects.BExObjectType)
        smObjType = iObjType
        ClearPanel()
        Dim dtNi As BExOHdtsOpenHistory.dtaBExOHDataTable = BExOpenHistory.GetCurrentList()
        Dim i As Integer = 0
        Dim lr As BExOHdtsOpenHistory.dtaBExOHRow
        Dim btn As Panel
        For Each lr In dtNi

            ' Only rows of the requested object type are shown; an empty result leaves the panel
            ' cleared.
            If lr.OBJTYPE = CType(iObjType, Integer) Then

                btn = New MyLinkLabel(lr, i)
                Me.pnlHistory.Controls.Add(btn)
                ' Each new row goes to index 1, so index 0 stays fixed. Top-docked controls stack
                ' in reverse collection order, so rows show top to bottom in the order
                ' GetCurrentList returns them.
                pnlHistory.Controls.SetChildIndex(btn, 1)

                i += 1
            End If

        Next

    End Sub

    '
    ' Free screen real estate
    '
    Private Sub ClearPanel()
        ' Everything but the first child is removed, so rows from an earlier Init do not pile up;
        ' index 0 is never touched.
        Do While Me.pnlHistory.Controls.Count > 1
            Dim c As System.Windows.Forms.Control = Me.pnlHistory.Controls(1)
            Me.pnlHistory.Controls.RemoveAt(1)
            c.Dispose()
        Loop
    End Sub

    Private Sub WADfrmMDIInitialSelection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblName.Text = "   " & dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSWADWADTEXTS", "I01", "Name")
        lblTime.Text = dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSWADWADTEXTS", "I02", "Last accessed")
    End Sub

    '
    ' Label
    '
    Private Shared Sub lblLinkName_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLinkName.LinkClicked
        ' Contains reference to objetc that you can then go and start with
        ' a call to StartTemplate
        Dim o As Object = CType(sender, System.Windows.Forms.LinkLabel).Parent.Tag

        ' The sender's parent must be a MyLinkLabel whose Tag holds the row; anything else fails
        ' the cast.
        StartTemplate(CType(o, BExOHdtsOpenHistory.dtaBExOHRow))

    End Sub

End Class

End Namespace
