' Shows a modal dialog for editing a from/to date range held in an OSDateSelection. Run places and
' sizes the form and creates a selection if none was assigned. It then copies the stored dates
' into two checkable date pickers, shows the dialog and returns whether OK was pressed. Callers
' may set DateSelection before Run to edit an existing range, and read it back afterwards.
Option Strict Off
Option Explicit On


Friend Class OSFormDateRangeEdit
#Region "Variables"

	Private mDateSelection As OSDateSelection
	Private mReturnOK As Boolean
#End Region
	Function Run(ByVal piTopLeft As System.Drawing.Point, ByVal piWidth As Integer) As Boolean
           Me.Location = piTopLeft
           Me.Width = piWidth
           If mDateSelection Is Nothing Then
               mDateSelection = New OSDateSelection
           End If
           ' Cleared before showing, so closing the form any way other than OK makes Run return
           ' False.
           mReturnOK = False
           InitDateRange()
           Me.ShowDialog()
           Run = mReturnOK
       End Function

       Property DateSelection() As OSDateSelection
           Get
               DateSelection = mDateSelection
           End Get
           Set(ByVal Value As OSDateSelection)
               mDateSelection = Value
           End Set
       End Property

	Sub New()

		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call.
		Init()
	End Sub
#Region "Variables"
	Private Sub Init()
		lblFrom.Text = OSGlobal.TextPool("076", "From")
		lblTo.Text = OSGlobal.TextPool("077", "To")
		btnOK.Text = OSGlobal.TextPool("004", "OK")
		btnCancel.Text = OSGlobal.TextPool("005", "Cancel")
       End Sub
       Private Sub InitDateRange()
           With mDateSelection
               dtpFrom.Value = .DateFrom.Value
               ' An unchecked picker stands for a date still in its initial state, though the
               ' picker is still given the stored value.
               dtpFrom.Checked = Not .DateFrom.IsInitial
               dtpTo.Value = .DateTo.Value
               dtpTo.Checked = Not .DateTo.IsInitial
           End With
       End Sub
#End Region
#Region "GUIChanged"
       Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
           Dim lDummy As Date

           ' The flag is set before the pickers are copied back, so Run reports True once OK is
           ' clicked.
           mReturnOK = True
           With mDateSelection
               If dtpFrom.Checked Then
                   .DateFrom.Value = dtpFrom.Value
               Else
                   ' Unchecking a picker resets that end of the range instead of keeping an old
                   ' value.
                   .DateFrom.Initialize()
               End If
               If dtpTo.Checked Then
                   .DateTo.Value = dtpTo.Value
               Else
                   .DateTo.Initialize()
               End If
               ' Swaps only when both ends are set and reversed, so From day 10 and To day 3 are
               ' stored as From day 3 and To day 10.
               If Not .DateTo.IsInitial AndAlso Not .DateFrom.IsInitial AndAlso .DateFrom.Value > .DateTo.Value Then
                   lDummy = .DateTo.Value
                   .DateTo.Value = .DateFrom.Value
                   .DateFrom.Value = lDummy
               End If
           End With
           Me.Close()
       End Sub
       Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
           mReturnOK = False
           Me.Close()
       End Sub
#End Region
   End Class
