' Dialog that edits one key-figure cell's number format, list calculation and sorting through a
' `BExCell` passed to the constructor. The constructor stores the cell and sets localized
' captions, and `OnLoad` then fills every control from the cell's current values. Two shared
' lookup tables decide whether the "cumulated" and "also apply to results" checkboxes are forced
' on, forced off or left to the user for the chosen single-value calculation. OK hides the dialog
' and hands `SubmitDialogue` to `BExThreads.Process`, which writes the control values back into
' the same cell. The technical-names button switches the caption between member texts and texts
' with element UIDs.
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common
Imports dramevel.bi.et.Communication

Partial Friend NotInheritable Class BExHWindKeyfigureProperties

   ''' <summary>
   ''' Only stores the cell and sets static captions; the controls are filled from the cell later,
   ''' in `OnLoad`, so `pCell` must be set before the form is shown.
   ''' </summary>
   Public Sub New(ByVal iCell As BExCell)
      MyBase.New()
      InitializeComponent()
      pCell = iCell
      Init()
   End Sub

   ''' <summary>
   ''' The cell being edited: read when the controls are filled and written back by
   ''' `SubmitDialogue`.
   ''' </summary>
   Private pCell As BExCell
   ''' <summary>
   ''' Maps each `BExPerCentLevel` to the state the "also apply to results" checkbox must take;
   ''' shared by all instances and filled once in the shared constructor.
   ''' </summary>
   Private Shared psAllowedApplyToResultsCheckboxStates As IDictionary
   ''' <summary>
   ''' Maps each `BExPerCentLevel` to the state the "cumulated" checkbox must take; it has the same
   ''' thirteen keys as the other table and as the single-value combo entries, so every selectable
   ''' entry has a lookup in both.
   ''' </summary>
   Private Shared psAllowedCumulatedCheckboxStates As IDictionary
   ''' <summary>
   ''' False on creation, so the caption first shows plain texts; each click of the technical-names
   ''' button flips it.
   ''' </summary>
   Private pTechnicalNames As Boolean

   ''' <summary>
   ''' The dialog is hidden before the changes are applied, and the apply step runs through
   ''' `BExThreads.Process` instead of being called directly here.
   ''' </summary>
   Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
      Me.Hide()
      BExThreads.Process(New BExThreads.SubmitDialogue(AddressOf SubmitDialogue))
   End Sub

   Private Sub btnTechnicalNames_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTechnicalNames.Click
      SetTechnicalNames()
   End Sub

#Region "AllowedCheckboxStates"
   ''' <summary>
   ''' `Checked` and `Unchecked` force the checkbox to that value and disable it, while `Free`
   ''' enables it and keeps its current value.
   ''' </summary>
   Private Enum AllowedCheckboxStates
      Checked
      Unchecked
      Free
   End Enum
#End Region

#Region "ComboBoxEntry"
   ''' <summary>
   ''' Combo item that carries a boxed enum value as `Key` and shows `pText`; `SubmitDialogue` and
   ''' `ModifyCheckboxes` cast the selected item back to this class and the key back to the matching
   ''' enum.
   ''' </summary>
   Private Class ComboBoxEntry

      Private pKey As Object
      Private pText As String

      Public ReadOnly Property Key() As Object
         Get
            Key = pKey
         End Get
      End Property

      Public Sub New(ByVal iKey As Object, ByVal iText As String)
         pKey = iKey
         pText = iText
      End Sub

      ''' <summary>
      ''' The combo box displays an item by its `ToString`, so this makes the localized text visible
      ''' while the enum stays hidden in `Key`.
      ''' </summary>
      Public Overrides Function ToString() As String
         Return pText
      End Function

   End Class 'ComboBoxEntry
#End Region

   ''' <summary>
   ''' Fills both lookup tables once, before first use of the class; a duplicate key would make
   ''' `Hashtable.Add` throw, so each level appears only once per table.
   ''' </summary>
   Shared Sub New()
      psAllowedCumulatedCheckboxStates = New Hashtable()
      psAllowedCumulatedCheckboxStates.Add(BExCell.BExPerCentLevel.BExAverage, AllowedCheckboxStates.Unchecked)
      psAllowedCumulatedCheckboxStates.Add(BExCell.BExPerCentLevel.BExAverageNonZero, AllowedCheckboxStates.Unchecked)
      psAllowedCumulatedCheckboxStates.Add(BExCell.BExPerCentLevel.BExCount, AllowedCheckboxStates.Unchecked)
      psAllowedCumulatedCheckboxStates.Add(BExCell.BExPerCentLevel.BExCountNonZero, AllowedCheckboxStates.Unchecked)
      psAllowedCumulatedCheckboxStates.Add(BExCell.BExPerCentLevel.BExMaximum, AllowedCheckboxStates.Unchecked)
      psAllowedCumulatedCheckboxStates.Add(BExCell.BExPerCentLevel.BExMinimum, AllowedCheckboxStates.Unchecked)
      ' The three norm-result levels and `BExUndefined` are the only levels that leave "cumulated"
      ' free; all the others force it off.
      psAllowedCumulatedCheckboxStates.Add(BExCell.BExPerCentLevel.BExNormOverallResult, AllowedCheckboxStates.Free)
      psAllowedCumulatedCheckboxStates.Add(BExCell.BExPerCentLevel.BExNormQueryResult, AllowedCheckboxStates.Free)
      psAllowedCumulatedCheckboxStates.Add(BExCell.BExPerCentLevel.BExNormResult, AllowedCheckboxStates.Free)
      psAllowedCumulatedCheckboxStates.Add(BExCell.BExPerCentLevel.BExRankedList, AllowedCheckboxStates.Unchecked)
      psAllowedCumulatedCheckboxStates.Add(BExCell.BExPerCentLevel.BExRankedListOlympic, AllowedCheckboxStates.Unchecked)
      psAllowedCumulatedCheckboxStates.Add(BExCell.BExPerCentLevel.BExSuppressValue, AllowedCheckboxStates.Unchecked)
      psAllowedCumulatedCheckboxStates.Add(BExCell.BExPerCentLevel.BExUndefined, AllowedCheckboxStates.Free)

      ' Here the pattern is reversed: the norm-result levels force "apply to results" on,
      ' `BExUndefined` forces it off, and every other level leaves it free.
      psAllowedApplyToResultsCheckboxStates = New Hashtable()
      psAllowedApplyToResultsCheckboxStates.Add(BExCell.BExPerCentLevel.BExAverage, AllowedCheckboxStates.Free)
      psAllowedApplyToResultsCheckboxStates.Add(BExCell.BExPerCentLevel.BExAverageNonZero, AllowedCheckboxStates.Free)
      psAllowedApplyToResultsCheckboxStates.Add(BExCell.BExPerCentLevel.BExCount, AllowedCheckboxStates.Free)
      psAllowedApplyToResultsCheckboxStates.Add(BExCell.BExPerCentLevel.BExCountNonZero, AllowedCheckboxStates.Free)
      psAllowedApplyToResultsCheckboxStates.Add(BExCell.BExPerCentLevel.BExMaximum, AllowedCheckboxStates.Free)
      psAllowedApplyToResultsCheckboxStates.Add(BExCell.BExPerCentLevel.BExMinimum, AllowedCheckboxStates.Free)
      psAllowedApplyToResultsCheckboxStates.Add(BExCell.BExPerCentLevel.BExNormOverallResult, AllowedCheckboxStates.Checked)
      psAllowedApplyToResultsCheckboxStates.Add(BExCell.BExPerCentLevel.BExNormQueryResult, AllowedCheckboxStates.Checked)
      psAllowedApplyToResultsCheckboxStates.Add(BExCell.BExPerCentLevel.BExNormResult, AllowedCheckboxStates.Checked)
      psAllowedApplyToResultsCheckboxStates.Add(BExCell.BExPerCentLevel.BExRankedList, AllowedCheckboxStates.Free)
      psAllowedApplyToResultsCheckboxStates.Add(BExCell.BExPerCentLevel.BExRankedListOlympic, AllowedCheckboxStates.Free)
      psAllowedApplyToResultsCheckboxStates.Add(BExCell.BExPerCentLevel.BExSuppressValue, AllowedCheckboxStates.Free)
      psAllowedApplyToResultsCheckboxStates.Add(BExCell.BExPerCentLevel.BExUndefined, AllowedCheckboxStates.Unchecked)
   End Sub

   ''' <summary>
   ''' The tooltip is only set when the combo has text; when the text is empty the tooltip keeps
   ''' whatever it held before. The next four handlers follow the same pattern for their own combo
   ''' boxes.
   ''' </summary>
   Private Sub cmbCalculateResults_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCalculateResults.MouseHover
      If cmbCalculateResults.Text <> "" Then
         ttpKyfProp.SetToolTip(cmbCalculateResults, cmbCalculateResults.Text)
      End If
   End Sub

   Private Sub cmbCalculateSingleValues_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCalculateSingleValues.MouseHover
      If cmbCalculateSingleValues.Text <> "" Then
         ttpKyfProp.SetToolTip(cmbCalculateSingleValues, cmbCalculateSingleValues.Text)
      End If
   End Sub

   Private Sub cmbCalculationAxis_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCalculationAxis.MouseHover
      If cmbCalculationAxis.Text <> "" Then
         ttpKyfProp.SetToolTip(cmbCalculationAxis, cmbCalculationAxis.Text)
      End If
   End Sub

   Private Sub cmbDecimalPlaces_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDecimalPlaces.MouseHover
      If cmbDecimalPlaces.Text <> "" Then
         ttpKyfProp.SetToolTip(cmbDecimalPlaces, cmbDecimalPlaces.Text)
      End If
   End Sub

   Private Sub cmbScalingFactor_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbScalingFactor.MouseHover
      If cmbScalingFactor.Text <> "" Then
         ttpKyfProp.SetToolTip(cmbScalingFactor, cmbScalingFactor.Text)
      End If
   End Sub

   ''' <summary>
   ''' Fires for user changes and also each time `SetLocalCalculation` sets `SelectedIndex`, so the
   ''' checkbox rules are reapplied on every selection.
   ''' </summary>
   Private Sub cmbCalculateSingleValues_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCalculateSingleValues.SelectedIndexChanged
      ModifyCheckboxes()
   End Sub

#Region "Init"

   ''' <summary>
   ''' Sets localized captions and the toggle button image; none of this reads `pCell`.
   ''' </summary>
   Private Sub Init()
      lblCalculateResultAs.Text = BExAddInTexts.CalculateResultAs

      btnTechnicalNames.ImageList = BExSharedImageList.SmallImageList
      btnTechnicalNames.ImageIndex = CInt(BExSharedImageList.BExImage.XLA_Toggle_Tech)

      'Labels
      lblCalculateSingleValuesAs.Text = BExAddInTexts.CalculateSingleValuesAs

      lblDecimalPlaces.Text = BExAddInTexts.DecimalPlaces
      lblScalingFactor.Text = BExAddInTexts.ScalingFactor
      lblCalculations.Text = BExAddInTexts.CalculationsApplyToDisplayedDataOnly

      rdbLeavSorting.Text = BExAddInTexts.LeaveSorting
      rdbAscending.Text = BExAddInTexts.Ascending
      rdbDescending.Text = BExAddInTexts.Descending

      'TabPage
      tbpNumberFormat.Text = BExAddInTexts.NumberFormat
      tbpSorting.Text = BExAddInTexts.Sorting
      tbpListCalculation.Text = BExAddInTexts.Calculations

      'CheckBox
      chkAlsoApplyToResults.Text = BExAddInTexts.AlsoApplyToResults
      chkCumulated.Text = BExAddInTexts.Cumulated


      cbxHighlighting.Text = BExAddInTexts.Highlighting

      'Button
      btnOk.Text = BExAddInTexts.Ok
      btnCancel.Text = BExAddInTexts.Cancel

      ' Help is wired only while a connection exists: the help namespace comes from the
      ' documentation URL for the key-figure dialog topic and opens on the index.
      If CommunicationFactory.Connected Then
         hlpKyfProperties.HelpNamespace = BExURLServices.GetDocuUrl(BExURLServices.BExTopic.ClientPropertiesDialogKF)
         hlpKyfProperties.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Index)
      End If
   End Sub

#End Region

   ''' <summary>
   ''' Requires an item to be selected in the single-value combo, because the selected entry's key
   ''' is the lookup into both tables. For example, `BExNormResult` gives `Free` for cumulated,
   ''' which enables it and keeps its value, and `Checked` for apply-to-results, which ticks and
   ''' disables it.
   ''' </summary>
   Private Sub ModifyCheckboxes()
      ' The table returns a boxed `AllowedCheckboxStates`; `CInt` turns it into its underlying
      ' value so it can be matched against the enum cases.
      Select Case CInt(psAllowedCumulatedCheckboxStates.Item(CType(CType(cmbCalculateSingleValues.SelectedItem, ComboBoxEntry).Key, BExCell.BExPerCentLevel)))
         Case AllowedCheckboxStates.Checked
            chkCumulated.Checked = True
            chkCumulated.Enabled = False
         ' `Free` only re-enables the box and does not touch `Checked`, so a value forced by an
         ' earlier selection remains until the user changes it.
         Case AllowedCheckboxStates.Free
            chkCumulated.Enabled = True
         Case AllowedCheckboxStates.Unchecked
            chkCumulated.Checked = False
            chkCumulated.Enabled = False
      End Select

      Select Case CInt(psAllowedApplyToResultsCheckboxStates.Item(CType(CType(cmbCalculateSingleValues.SelectedItem, ComboBoxEntry).Key, BExCell.BExPerCentLevel)))
         Case AllowedCheckboxStates.Checked
            chkAlsoApplyToResults.Checked = True
            chkAlsoApplyToResults.Enabled = False
         Case AllowedCheckboxStates.Free
            chkAlsoApplyToResults.Enabled = True
         Case AllowedCheckboxStates.Unchecked
            chkAlsoApplyToResults.Checked = False
            chkAlsoApplyToResults.Enabled = False
      End Select

   End Sub

   ''' <summary>
   ''' Order matters: `SetNumberFormat` sets the caption that `SetTooltips` copies, and
   ''' `SetLocalCalculation` selects the combo item that `ModifyCheckboxes` reads before the base
   ''' `Load` event is raised.
   ''' </summary>
   Protected Overrides Sub OnLoad(ByVal e As EventArgs)
      SetNumberFormat()
      SetLocalCalculation()
      SetSorting()
      ' Runs again after `SetLocalCalculation` because that method loads the checkbox values from
      ' the cell after the selection events have already fired. Without this call, a stored value
      ' that conflicts with the selected level could stay checked or editable.
      ModifyCheckboxes()
      SetTooltips()
      MyBase.OnLoad(e)
   End Sub

   Private Sub pcbTechnicalNames_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
      If e.Button = MouseButtons.Left Then
         SetTechnicalNames()
      End If
   End Sub

   ''' <summary>
   ''' Each of the three combos is cleared and refilled in a fixed order, and the entry whose enum
   ''' equals the cell's current value is selected. If the cell holds a value that is not listed,
   ''' that combo is left without a selection.
   ''' </summary>
   Private Sub SetLocalCalculation()
      'Calculate single values as
      cmbCalculateSingleValues.Items.Clear()
      ' `Items.Add` returns the index of the new entry, which is the index selected when the
      ' cell's level matches.
      Dim i As Integer = cmbCalculateSingleValues.Items.Add(New ComboBoxEntry(BExCell.BExPerCentLevel.BExAverage, BExAddInTexts.Average))
      If pCell.PerCentLevel = BExCell.BExPerCentLevel.BExAverage Then
         cmbCalculateSingleValues.SelectedIndex = i
      End If

      i = cmbCalculateSingleValues.Items.Add(New ComboBoxEntry(BExCell.BExPerCentLevel.BExAverageNonZero, BExAddInTexts.AverageNonZero))
      If pCell.PerCentLevel = BExCell.BExPerCentLevel.BExAverageNonZero Then
         cmbCalculateSingleValues.SelectedIndex = i
      End If

      i = cmbCalculateSingleValues.Items.Add(New ComboBoxEntry(BExCell.BExPerCentLevel.BExCount, BExAddInTexts.Count))
      If pCell.PerCentLevel = BExCell.BExPerCentLevel.BExCount Then
         cmbCalculateSingleValues.SelectedIndex = i
      End If

      i = cmbCalculateSingleValues.Items.Add(New ComboBoxEntry(BExCell.BExPerCentLevel.BExCountNonZero, BExAddInTexts.CountNonZero))
      If pCell.PerCentLevel = BExCell.BExPerCentLevel.BExCountNonZero Then
         cmbCalculateSingleValues.SelectedIndex = i
      End If

      i = cmbCalculateSingleValues.Items.Add(New ComboBoxEntry(BExCell.BExPerCentLevel.BExMaximum, BExAddInTexts.Maximum))
      If pCell.PerCentLevel = BExCell.BExPerCentLevel.BExMaximum Then
         cmbCalculateSingleValues.SelectedIndex = i
      End If

      i = cmbCalculateSingleValues.Items.Add(New ComboBoxEntry(BExCell.BExPerCentLevel.BExMinimum, BExAddInTexts.Minimum))
      If pCell.PerCentLevel = BExCell.BExPerCentLevel.BExMinimum Then
         cmbCalculateSingleValues.SelectedIndex = i
      End If

      i = cmbCalculateSingleValues.Items.Add(New ComboBoxEntry(BExCell.BExPerCentLevel.BExNormResult, BExAddInTexts.NormResult))
      If pCell.PerCentLevel = BExCell.BExPerCentLevel.BExNormResult Then
         cmbCalculateSingleValues.SelectedIndex = i
      End If

      i = cmbCalculateSingleValues.Items.Add(New ComboBoxEntry(BExCell.BExPerCentLevel.BExNormOverallResult, BExAddInTexts.NormOverallResult))
      If pCell.PerCentLevel = BExCell.BExPerCentLevel.BExNormOverallResult Then
         cmbCalculateSingleValues.SelectedIndex = i
      End If

      i = cmbCalculateSingleValues.Items.Add(New ComboBoxEntry(BExCell.BExPerCentLevel.BExNormQueryResult, BExAddInTexts.NormQueryResult))
      If pCell.PerCentLevel = BExCell.BExPerCentLevel.BExNormQueryResult Then
         cmbCalculateSingleValues.SelectedIndex = i
      End If

      i = cmbCalculateSingleValues.Items.Add(New ComboBoxEntry(BExCell.BExPerCentLevel.BExRankedList, BExAddInTexts.RankedList))
      If pCell.PerCentLevel = BExCell.BExPerCentLevel.BExRankedList Then
         cmbCalculateSingleValues.SelectedIndex = i
      End If

      i = cmbCalculateSingleValues.Items.Add(New ComboBoxEntry(BExCell.BExPerCentLevel.BExRankedListOlympic, BExAddInTexts.RankedListOlympic))
      If pCell.PerCentLevel = BExCell.BExPerCentLevel.BExRankedListOlympic Then
         cmbCalculateSingleValues.SelectedIndex = i
      End If

      i = cmbCalculateSingleValues.Items.Add(New ComboBoxEntry(BExCell.BExPerCentLevel.BExSuppressValue, BExAddInTexts.SuppressValues))
      If pCell.PerCentLevel = BExCell.BExPerCentLevel.BExSuppressValue Then
         cmbCalculateSingleValues.SelectedIndex = i
      End If

      i = cmbCalculateSingleValues.Items.Add(New ComboBoxEntry(BExCell.BExPerCentLevel.BExUndefined, BExAddInTexts.Undefined))
      If pCell.PerCentLevel = BExCell.BExPerCentLevel.BExUndefined Then
         cmbCalculateSingleValues.SelectedIndex = i
      End If


      ' Loaded after the single-value selection, so these raw cell values overwrite anything the
      ' selection events forced; `OnLoad` reapplies the rules afterwards.
      chkAlsoApplyToResults.Checked = pCell.ApplyToResults
      chkCumulated.Checked = pCell.Cumulate

      'CalculateResult as
      cmbCalculateResults.Items.Clear()
      ' The result-aggregation list has its own enum, `BExLocalAggregation`, with entries such as
      ' first value, last value, standard deviation and variance that the single-value list lacks.
      i = cmbCalculateResults.Items.Add(New ComboBoxEntry(BExCell.BExLocalAggregation.BExAverage, BExAddInTexts.Average))
      If pCell.LocalAggregation = BExCell.BExLocalAggregation.BExAverage Then
         cmbCalculateResults.SelectedIndex = i
      End If

      i = cmbCalculateResults.Items.Add(New ComboBoxEntry(BExCell.BExLocalAggregation.BExAverageNonZero, BExAddInTexts.AverageNonZero))
      If pCell.LocalAggregation = BExCell.BExLocalAggregation.BExAverageNonZero Then
         cmbCalculateResults.SelectedIndex = i
      End If

      i = cmbCalculateResults.Items.Add(New ComboBoxEntry(BExCell.BExLocalAggregation.BExCount, BExAddInTexts.Count))
      If pCell.LocalAggregation = BExCell.BExLocalAggregation.BExCount Then
         cmbCalculateResults.SelectedIndex = i
      End If

      i = cmbCalculateResults.Items.Add(New ComboBoxEntry(BExCell.BExLocalAggregation.BExCountNonZero, BExAddInTexts.CountNonZero))
      If pCell.LocalAggregation = BExCell.BExLocalAggregation.BExCountNonZero Then
         cmbCalculateResults.SelectedIndex = i
      End If

      i = cmbCalculateResults.Items.Add(New ComboBoxEntry(BExCell.BExLocalAggregation.BExFirstValue, BExAddInTexts.FirstValue))
      If pCell.LocalAggregation = BExCell.BExLocalAggregation.BExFirstValue Then
         cmbCalculateResults.SelectedIndex = i
      End If

      i = cmbCalculateResults.Items.Add(New ComboBoxEntry(BExCell.BExLocalAggregation.BExLastValue, BExAddInTexts.LastValue))
      If pCell.LocalAggregation = BExCell.BExLocalAggregation.BExLastValue Then
         cmbCalculateResults.SelectedIndex = i
      End If

      i = cmbCalculateResults.Items.Add(New ComboBoxEntry(BExCell.BExLocalAggregation.BExMaximum, BExAddInTexts.Maximum))
      If pCell.LocalAggregation = BExCell.BExLocalAggregation.BExMaximum Then
         cmbCalculateResults.SelectedIndex = i
      End If

      i = cmbCalculateResults.Items.Add(New ComboBoxEntry(BExCell.BExLocalAggregation.BExMinimum, BExAddInTexts.Minimum))
      If pCell.LocalAggregation = BExCell.BExLocalAggregation.BExMinimum Then
         cmbCalculateResults.SelectedIndex = i
      End If

      i = cmbCalculateResults.Items.Add(New ComboBoxEntry(BExCell.BExLocalAggregation.BExStandardDeviation, BExAddInTexts.StandardDeviation))
      If pCell.LocalAggregation = BExCell.BExLocalAggregation.BExStandardDeviation Then
         cmbCalculateResults.SelectedIndex = i
      End If

      i = cmbCalculateResults.Items.Add(New ComboBoxEntry(BExCell.BExLocalAggregation.BExSummation, BExAddInTexts.Summation))
      If pCell.LocalAggregation = BExCell.BExLocalAggregation.BExSummation Then
         cmbCalculateResults.SelectedIndex = i
      End If

      i = cmbCalculateResults.Items.Add(New ComboBoxEntry(BExCell.BExLocalAggregation.BExSummationOfRoundedValues, BExAddInTexts.SummationOfRoundedValues))
      If pCell.LocalAggregation = BExCell.BExLocalAggregation.BExSummationOfRoundedValues Then
         cmbCalculateResults.SelectedIndex = i
      End If

      i = cmbCalculateResults.Items.Add(New ComboBoxEntry(BExCell.BExLocalAggregation.BExSuppressResult, BExAddInTexts.SuppressResult))
      If pCell.LocalAggregation = BExCell.BExLocalAggregation.BExSuppressResult Then
         cmbCalculateResults.SelectedIndex = i
      End If

      i = cmbCalculateResults.Items.Add(New ComboBoxEntry(BExCell.BExLocalAggregation.BExUndefined, BExAddInTexts.Undefined))
      If pCell.LocalAggregation = BExCell.BExLocalAggregation.BExUndefined Then
         cmbCalculateResults.SelectedIndex = i
      End If

      i = cmbCalculateResults.Items.Add(New ComboBoxEntry(BExCell.BExLocalAggregation.BExVariance, BExAddInTexts.Variance))
      If pCell.LocalAggregation = BExCell.BExLocalAggregation.BExVariance Then
         cmbCalculateResults.SelectedIndex = i
      End If

      'DirectionForCalculation
      cmbCalculationAxis.Items.Clear()
      ' Direction of calculation: use the default, along the rows (`BExLine`) or along the columns
      ' (`BExColumn`).
      i = cmbCalculationAxis.Items.Add(New ComboBoxEntry(BExCell.BExDirectionForCalculation.BExUseDefault, BExAddInTexts.UseDefaultDircetion))
      If pCell.DirectionForCalculation = BExCell.BExDirectionForCalculation.BExUseDefault Then
         cmbCalculationAxis.SelectedIndex = i
      End If

      i = cmbCalculationAxis.Items.Add(New ComboBoxEntry(BExCell.BExDirectionForCalculation.BExLine, BExAddInTexts.CalculateAlongTheRows))
      If pCell.DirectionForCalculation = BExCell.BExDirectionForCalculation.BExLine Then
         cmbCalculationAxis.SelectedIndex = i
      End If

      i = cmbCalculationAxis.Items.Add(New ComboBoxEntry(BExCell.BExDirectionForCalculation.BExColumn, BExAddInTexts.CalculateAlongTheColumns))
      If pCell.DirectionForCalculation = BExCell.BExDirectionForCalculation.BExColumn Then
         cmbCalculationAxis.SelectedIndex = i
      End If

   End Sub

   ''' <summary>
   ''' Builds the caption from the members addressed by `Member1` and `Member2`, then fills
   ''' highlighting, scaling and decimal-place controls. Any other exception is passed to
   ''' `BExXMessage.RaiseXMessage`, and the controls not yet filled stay empty.
   ''' </summary>
   Private Sub SetNumberFormat()

      Try
         Dim Title As String = ""
         If pCell.Cells.Request.Dimensions.Structure1 IsNot Nothing Then
            Try
               ' When `Structure1` has no member for `Member1`, the same index is looked up in
               ' `Structure2`. A `NullReferenceException` here is only traced, leaving the title
               ' with whatever part was already built.
               If pCell.Cells.Request.Dimensions.Structure1.Members(pCell.Member1) IsNot Nothing Then
                  Title = " " & pCell.Cells.Request.Dimensions.Structure1.Members(pCell.Member1).Text
               Else
                  Title = " " & pCell.Cells.Request.Dimensions.Structure2.Members(pCell.Member1).Text
               End If
            Catch NullReference As NullReferenceException
               ' Tags in the trace output tell the two lookup failures apart.
               Trace.WriteLine("BExHWindKeyfigureProperties: SetNumberFormat01")
            End Try
         End If

         If pCell.Cells.Request.Dimensions.Structure2 IsNot Nothing Then
            Try
               If pCell.Cells.Request.Dimensions.Structure2.Members(pCell.Member2) IsNot Nothing Then
                  Title += " / " & pCell.Cells.Request.Dimensions.Structure2.Members(pCell.Member2).Text
               Else
                  Title += " / " & pCell.Cells.Request.Dimensions.Structure1.Members(pCell.Member2).Text
               End If
            Catch NullReference As NullReferenceException
               Trace.WriteLine("BExHWindKeyfigureProperties: SetNumberFormat02")
            End Try
         End If

         ' The caption takes the form of the properties text followed by " first / second". With
         ' only `Structure2` present, it begins directly with " / ".
         Text = BExAddInTexts.PropertiesFor & Title

         'NumberFormat

         'Highlighting
         cbxHighlighting.Checked = pCell.Emphasis

         'ScalingFactor
         cmbScalingFactor.Items.Clear()

         Dim i As Integer
         Dim Index As Integer
         Dim ScalingFactor As Double

         ' The item at index i shows 10 raised to i, and it is selected when the cell's
         ' `ScalingFactor` equals i, so the index is the exponent. For example, a scaling factor
         ' of 3 selects the item 1000 at index 3.
         For i = 0 To 10
            ScalingFactor = 10 ^ i
            Index = cmbScalingFactor.Items.Add(ScalingFactor)
            ' A scaling factor outside 0 to 10 selects nothing, and `SubmitDialogue` then passes
            ' `SelectedIndex` -1.
            If pCell.ScalingFactor = i Then
               cmbScalingFactor.SelectedIndex = Index
            End If
         Next

         'DecimalPlaces
         cmbDecimalPlaces.Items.Clear()

         ' The value of each item equals its index, so `SubmitDialogue` can send `SelectedIndex`
         ' as the precision. For example, a precision of 2 selects index 2.
         For i = 0 To 10
            Index = cmbDecimalPlaces.Items.Add(i)
            If pCell.Precision = i Then
               cmbDecimalPlaces.SelectedIndex = Index
            End If
         Next

      Catch X As System.Exception
         ' The dialog still opens after an error here; the message is only raised.
         BExXMessage.RaiseXMessage(X)
      End Try

   End Sub

   ''' <summary>
   ''' Sorting is not read from the cell: the dialog always opens on "leave sorting", and
   ''' `SubmitDialogue` sorts only if ascending or descending was chosen.
   ''' </summary>
   Private Sub SetSorting()
      rdbLeavSorting.Checked = True
   End Sub

   ''' <summary>
   ''' Toggles the flag, then rebuilds the caption with the same member lookups as
   ''' `SetNumberFormat`, but with no exception handling here.
   ''' </summary>
   Private Sub SetTechnicalNames()
      Dim Title As String = ""
      ' Flipped first, so the branch below builds the caption for the new mode.
      pTechnicalNames = Not pTechnicalNames

      If pTechnicalNames Then
         If pCell.Cells.Request.Dimensions.Structure1 IsNot Nothing Then
            If pCell.Cells.Request.Dimensions.Structure1.Members(pCell.Member1) IsNot Nothing Then
               ' In technical mode each member contributes its text followed by its `ElementUID`
               ' in brackets. For example, members A and B give " A [uid of A] / B [uid of B]".
               Title = " " & pCell.Cells.Request.Dimensions.Structure1.Members(pCell.Member1).Text & " [" & pCell.Cells.Request.Dimensions.Structure1.Members(pCell.Member1).ElementUID & "]"
            Else
               Title = " " & pCell.Cells.Request.Dimensions.Structure2.Members(pCell.Member1).Text & " [" & pCell.Cells.Request.Dimensions.Structure2.Members(pCell.Member1).ElementUID & "]"
            End If
         End If

         If pCell.Cells.Request.Dimensions.Structure2 IsNot Nothing Then
            If pCell.Cells.Request.Dimensions.Structure2.Members(pCell.Member2) IsNot Nothing Then
               Title += " / " & pCell.Cells.Request.Dimensions.Structure2.Members(pCell.Member2).Text & " [" & pCell.Cells.Request.Dimensions.Structure2.Members(pCell.Member2).ElementUID & "]"
            Else
               Title += " / " & pCell.Cells.Request.Dimensions.Structure1.Members(pCell.Member2).Text & " [" & pCell.Cells.Request.Dimensions.Structure1.Members(pCell.Member2).ElementUID & "]"
            End If
         End If
      Else
         If pCell.Cells.Request.Dimensions.Structure1 IsNot Nothing Then
            If pCell.Cells.Request.Dimensions.Structure1.Members(pCell.Member1) IsNot Nothing Then
               Title = " " & pCell.Cells.Request.Dimensions.Structure1.Members(pCell.Member1).Text
            Else
               Title = " " & pCell.Cells.Request.Dimensions.Structure2.Members(pCell.Member1).Text
            End If
         End If

         If pCell.Cells.Request.Dimensions.Structure2 IsNot Nothing Then
            If pCell.Cells.Request.Dimensions.Structure2.Members(pCell.Member2) IsNot Nothing Then
               Title += " / " & pCell.Cells.Request.Dimensions.Structure2.Members(pCell.Member2).Text
            Else
               Title += " / " & pCell.Cells.Request.Dimensions.Structure1.Members(pCell.Member2).Text
            End If
         End If
      End If

      ' `SetTooltips` must run after the caption changes, because the form tooltip copies
      ' `Me.Text`.
      Text = BExAddInTexts.PropertiesFor & Title
      SetTooltips()
   End Sub

   ''' <summary>
   ''' The form tooltip repeats the caption. The toggle button's tooltip and accessible name
   ''' describe the action the next click performs, so they show "do not display" while technical
   ''' names are on.
   ''' </summary>
   Private Sub SetTooltips()
      ttpKyfProp.SetToolTip(Me, Me.Text)

      If pTechnicalNames Then
         ttpKyfProp.SetToolTip(btnTechnicalNames, BExAddInTexts.DoNotDisplayTechnicalNames)
         btnTechnicalNames.AccessibleName = BExAddInTexts.DoNotDisplayTechnicalNames
      Else
         ttpKyfProp.SetToolTip(btnTechnicalNames, BExAddInTexts.DisplayTechnicalNames)
         btnTechnicalNames.AccessibleName = BExAddInTexts.DisplayTechnicalNames
      End If
   End Sub

   ''' <summary>
   ''' Writes the dialog back in three steps: value properties, then the list calculation, then an
   ''' optional sort. Each combo's selected index or entry key is passed as-is.
   ''' </summary>
   Private Sub SubmitDialogue()

      ' The scaling and decimal-place arguments are combo indexes, which equal the exponent and
      ' the precision because of how `SetNumberFormat` filled the lists.
      pCell.SetValueProperties(cbxHighlighting.Checked, _
                               cmbScalingFactor.SelectedIndex, _
                               cmbDecimalPlaces.SelectedIndex)

      ' Casts each selected entry back to `ComboBoxEntry` and its key to the combo's enum, so all
      ' three combos need a selection when this runs.
      pCell.SetListCalculation(chkAlsoApplyToResults.Checked, _
                               chkCumulated.Checked, _
                               CType(CType(cmbCalculateSingleValues.SelectedItem, ComboBoxEntry).Key, BExCell.BExPerCentLevel), _
                               CType(CType(cmbCalculateResults.SelectedItem, ComboBoxEntry).Key, BExCell.BExLocalAggregation), _
                               CType(CType(cmbCalculationAxis.SelectedItem, ComboBoxEntry).Key, BExCell.BExDirectionForCalculation))

      ' "Leave sorting" makes no call to `Sort`, and the radio buttons allow only one of these two
      ' branches to run.
      If rdbAscending.Checked Then
         pCell.Sort(BExDimension.BExSortDirection.BExAscending)
      End If

      If rdbDescending.Checked Then
         pCell.Sort(BExDimension.BExSortDirection.BExDescending)
      End If


   End Sub

End Class
