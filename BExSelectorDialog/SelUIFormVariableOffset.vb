' Shows a read-only variable name and description in a dialog and lets the user edit an integer
' offset for that variable. The public constructor chains to the private one so that the designer
' controls exist before Init stores the values and fills the labels, button texts and tooltips.
' The numeric control is widened to the full Integer range before it receives the stored offset.
' Only a click on OK copies the control's value back into pVarOffset, which OffsetValue then
' returns; otherwise OffsetValue keeps the offset passed in.
Option Strict On
Option Explicit On 
Imports System.ComponentModel
Imports dramevel.bi.et.selector.api

Public Class SelUIFormVariableOffset

#Region " My Own Code "

  Private pVarName As String
  Private pVarDescription As String
  Private pVarOffset As Integer

#Region " Constructors "
  Private Sub New()
    InitializeComponent()
  End Sub
#End Region

#Region " Init "
  Friend Sub New(ByVal iVarName As String, ByVal iVarDescription As String, Optional ByVal iVarOffset As Integer = 0)
    ' Runs InitializeComponent first; Init sets properties on the controls, which would still be
    ' Nothing without this call.
    Me.New()
    Init(iVarName, iVarDescription, iVarOffset)
  End Sub

  Private Sub Init(ByVal iVarName As String, ByVal iVarDescription As String, Optional ByVal iVarOffset As Integer = 0)
    InitValues(iVarName, iVarDescription, iVarOffset)
    InitTexts()
  End Sub

#Region " InitTexts "
  Private Sub InitTexts()
    With Me
      .lblVarName.Text = SELTexts.VariableName
      .lblVarDescription.Text = SELTexts.VariableDescription
      .lblVarOffset.Text = SELTexts.VariableOffset
      .btnCancel.Text = SELTexts.Cancel
      .btnOK.Text = SELTexts.Ok
      .lblVarNameValue.Text = pVarName
      .lblVarDescriptionValue.Text = pVarDescription
      ' The range is set before Value because NumericUpDown throws ArgumentOutOfRangeException for
      ' a Value outside Minimum..Maximum; with the default 0..100 range, an offset of -1 or 500
      ' would fail.
      .nudOffSetValue.Maximum = Integer.MaxValue
      .nudOffSetValue.Minimum = Integer.MinValue
      .nudOffSetValue.Value = pVarOffset
      .ttVarOffset.SetToolTip(btnOK, SELTexts.OkToolTip)
      .ttVarOffset.SetToolTip(btnCancel, SELTexts.CancelToolTip)
    End With
  End Sub
#End Region

  Private Sub InitValues(ByVal iVarName As String, ByVal iVarDescription As String, Optional ByVal iVarOffset As Integer = 0)
    pVarName = iVarName
    pVarDescription = iVarDescription
    pVarOffset = iVarOffset
  End Sub
#End Region

  Private Sub OnOkClick()
    ' The control's range matches Integer, so CInt of its Decimal value cannot overflow.
    pVarOffset = CInt(Me.nudOffSetValue.Value)

  End Sub

#Region " Properties "
  Friend ReadOnly Property OffsetValue() As Integer
    Get
      Return pVarOffset
    End Get
  End Property
#End Region

#Region " Events "
  Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
    OnOkClick()
  End Sub

#End Region

#End Region


End Class
