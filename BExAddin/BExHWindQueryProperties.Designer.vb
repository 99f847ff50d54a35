Partial Friend NotInheritable Class BExHWindQueryProperties
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Friend WithEvents cmbResultPositionColumns As System.Windows.Forms.ComboBox
    Private WithEvents cmbResultPositionRows As System.Windows.Forms.ComboBox
    Private WithEvents cmbSignDisplay As System.Windows.Forms.ComboBox
    Private WithEvents cmbZeroDisplay As System.Windows.Forms.ComboBox
    Private WithEvents cbkDisplayDocumentsOnMasterData As System.Windows.Forms.CheckBox
    Private WithEvents cbkDisplayScalingFactors As System.Windows.Forms.CheckBox
    Private WithEvents cbkDisplayDocumentsOnMetaData As System.Windows.Forms.CheckBox
    Private WithEvents cbkDisplayDocumentsOnData As System.Windows.Forms.CheckBox
    Friend WithEvents tbpZeroSuppression As System.Windows.Forms.TabPage
    Friend WithEvents cmbZeroSuppression As System.Windows.Forms.ComboBox
    Friend WithEvents lblZeroSuppression As System.Windows.Forms.Label
    Friend WithEvents lblZeroSuppressionApplyTo As System.Windows.Forms.Label
    Friend WithEvents cmbZeroSuppressionApplyTo As System.Windows.Forms.ComboBox
    Friend WithEvents cbkApplyToStructure1 As System.Windows.Forms.CheckBox
    Friend WithEvents cbkApplyToStructure2 As System.Windows.Forms.CheckBox
    Private WithEvents tbxLastChangedBy As System.Windows.Forms.TextBox
    Private WithEvents tbxChangedAt As System.Windows.Forms.TextBox
    Private WithEvents tbxOwner As System.Windows.Forms.TextBox
    Private WithEvents btnMoveRowToCol As System.Windows.Forms.Button
    Private WithEvents btnMoveColToRow As System.Windows.Forms.Button
    Private WithEvents btnMoveSlicerToRow As System.Windows.Forms.Button
    Private WithEvents btnMoveRowToSlicer As System.Windows.Forms.Button
    Private WithEvents btnMoveDownRows As System.Windows.Forms.Button
    Private WithEvents btnMoveUpRows As System.Windows.Forms.Button
    Private WithEvents btnMoveDownColumns As System.Windows.Forms.Button
    Private WithEvents btnMoveUpColumns As System.Windows.Forms.Button
    Private WithEvents btnMoveDownSlicer As System.Windows.Forms.Button
    Private WithEvents btnMoveUpSlicer As System.Windows.Forms.Button
    Friend WithEvents tbpCurrencyConversion As System.Windows.Forms.TabPage
    Friend WithEvents rdbShowOriginalCurrency As System.Windows.Forms.RadioButton
    Friend WithEvents rdbConvertToCurrency As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbTranslations As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCurrencies As System.Windows.Forms.ComboBox
    Friend WithEvents cbxConsiderQueryDefintion As System.Windows.Forms.CheckBox
    Friend WithEvents rdbConvertAsDefinedInQD As System.Windows.Forms.RadioButton
    Friend WithEvents ttpLocalQueryProp As System.Windows.Forms.ToolTip
    Friend WithEvents chkEditable As System.Windows.Forms.CheckBox
    Friend WithEvents lblColumns As System.Windows.Forms.Label
    Friend WithEvents lblRows As System.Windows.Forms.Label
    Friend WithEvents lblSlicer As System.Windows.Forms.Label
    Private WithEvents cbkSuppressRepeatedKeyValues As System.Windows.Forms.CheckBox
    Friend WithEvents hlpQueryProperties As System.Windows.Forms.HelpProvider
    Friend WithEvents lbxColumns As System.Windows.Forms.ListBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbxRows As System.Windows.Forms.ListBox
#End Region 
End Class
