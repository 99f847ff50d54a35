' Property page for filter model objects. ToDialog reads each view in the command context, pools
' the text, name and UID of every filter into multi-value holders, then fills the text boxes from
' them between BeginInit and EndInit. The page turns read-only when any filter lacks change
' permission, and the base ToDialog runs last.
Option Strict Off
Option Explicit On 

Imports System.ComponentModel

Friend Class QDuPropPageFilter
	Inherits QDuPropPageBase

   Public Sub New()
     MyBase.New()

     'This call is required by the Windows Form Designer.
     InitializeComponent()

     'Add any initialization after the InitializeComponent() call
   End Sub

#Region "UI Elements"

   Protected Overrides Sub InitUI()
		MyBase.InitUI()
		oTextBoxTechnicalName.CheckTechnicalName = True
	End Sub
#End Region
#Region "Texts"
	Protected Overrides Sub InitTexts()
		MyBase.InitTexts()
     oPageGeneral.Text = QDgGlobal.TextPool("300", "General")
     oTextBoxTechnicalName.Text = QDgGlobal.TextPool("269", "Technical name")
     oTextBoxDescription.Text = QDgGlobal.TextPool("270", "Description")
     oTextBoxDescription.TextDefault = QDgGlobal.TextPool("271", "Use precalculated default text")
     oGroupLastChanged.Text = QDgGlobal.TextPool("440", "Last Changed On/By")
     oPageSpecial.Text = QDgGlobal.TextPool("329", "Special")
     oUID.Text = QDgGlobal.TextPool("439", "UID")
	End Sub
#End Region

	Protected Overrides Sub ToDialog()
		Dim oPropMultiName As New QDpPropertyMulti
		Dim oPropMultiTechName As New QDpPropertyMulti
		Dim oPropMultiUID As New QDpPropertyMulti
		Dim bIsChangeGranted As Boolean
		Dim oFilter As QDbFilter
		Dim oView As IQDView
		If Not CommandContext Is Nothing Then
			For Each oView In CommandContext.Views
				oFilter = CType(oView.ModelObject, QDbFilter)
				If Not oFilter Is Nothing Then
					' OrElse keeps the flag True once any filter without change permission is
					' seen, so with two filters where only one is granted, the whole page ends
					' read-only.
					bIsChangeGranted = bIsChangeGranted OrElse Not oFilter.IsChangeGranted
					With oFilter
						oPropMultiName.Add(.Text)
						oPropMultiTechName.Add(.Name)
						oPropMultiUID.Add(._UID)
						' These single-value settings are overwritten for each filter, so with
						' several views the last filter decides them.
						oTextBoxTechnicalName.ReadOnly = Not .IsNew
						oLastChanged.Text = .Description(QDeDescriptionType.LastChanged)
						oGroupLastChanged.Visible = .Reusable
					End With ' Filter
				End If
			Next oView
			BeginInit()
			oTextBoxTechnicalName.FromPropertyMulti(oPropMultiTechName)
			oTextBoxDescription.FromPropertyMulti(oPropMultiName)
			oUID.FromPropertyMulti(oPropMultiUID)
			EndInit()
		End If
		' With no command context the flag stays at its default False, leaving the page editable.
		Me.ReadOnly = bIsChangeGranted
		MyBase.ToDialog()
	End Sub

	Public Overrides Function CanDisplay(ByVal iModelObject As Interfaces.IQDDisplayable) As Boolean
		If MyBase.CanDisplay(iModelObject) Then
			Return TypeOf iModelObject Is QDbFilter
		Else
			Return False
		End If
	End Function

   Public Overrides ReadOnly Property TabControl() As System.Windows.Forms.TabControl
     Get
       Return oTabControl
     End Get
   End Property

   Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
     MyBase.OnVisibleChanged(e)
     If Visible Then
       ' Repaints the page each time it becomes visible.
       Invalidate()
     End If
   End Sub

End Class
