Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common

<System.CLSCompliantAttribute(False)> _
Public Class BExItemFilter : Inherits BExExcelItem

   Private pDisplayCharText As Boolean
   Private pPresentationStyle As String
   ''' <summary>
   ''' Empty means all dimensions of the request are shown.
   ''' </summary>
   Private pFilteredDimensions As System.Collections.IDictionary = New Hashtable
   Private pOldRangeAddress As String

   'the ContextMenuEntries the Item is capable of offering to the user
   Public Overrides ReadOnly Property PossibleContextMenuEntries() As BExItemContextMenu.BExEntries()
      Get
         Dim arrayList As New ArrayList
         arrayList.Add(BExItemContextMenu.BExEntries.Back)
         arrayList.Add(BExItemContextMenu.BExEntries.BackToStart)
         arrayList.Add(BExItemContextMenu.BExEntries.QueryProperties)
         Return CType(arrayList.ToArray(GetType(BExItemContextMenu.BExEntries)), BExItemContextMenu.BExEntries())
      End Get
   End Property


   Protected Overrides ReadOnly Property PropertiesForm() As Form
      Get
         Return New BExItemFilterProperties(Me)
      End Get
   End Property

   'pRange is a reference to the cells on the spreadsheet when an item is moved the values remain
   'need to adjust pRangeAddress to the new position
   Private Sub AdjustRangeAddress(ByVal iRange)
      ' The item always covers two columns and RecordCount rows from the top-left cell, e.g.
      ' top-left B5 with 3 records gives $B$5:$C$7.
      RangeAddress = Worksheet.Range(Worksheet.Cells(iRange.Row, iRange.Column), Worksheet.Cells(iRange.Row + RecordCount - 1, iRange.Column + 1)).Address
   End Sub


   Public Sub New()
      MyBase.New()
   End Sub

   Protected Overrides Sub Create(ByVal iParameter As api.BExParameter)
      MyBase.Create(iParameter)
      If BExMenu.DesignMode = False Then
         'Render is only for Runtime mode
         Me.RenderData()
      End If
   End Sub

   Protected Overrides Sub CreateStandardContextMenu()
      Me(BExItemContextMenu.BExEntries.Back) = BExItemContextMenu.BExVisibility.Always
      Me(BExItemContextMenu.BExEntries.BackToStart) = BExItemContextMenu.BExVisibility.Always
      Me(BExItemContextMenu.BExEntries.QueryProperties) = BExItemContextMenu.BExVisibility.Always
   End Sub

   Protected Overrides ReadOnly Property DesignShapeTemplateName() As String
      Get
         Return BExSharedImageList.FileName(BExSharedImageList.BExImage.DesignFilter)
      End Get
   End Property

   'usually code goes to RenderData and this would modify render clear old range
   'however in this case we have to clear also the item itself so we do not need it in the way we would apply it here for   BExItemText
   'therefore we need to run through the ItemTypeSpecific implementation of clear (which here is very unusal actually clearing the data area)
   Private Sub RenderDataInternal(ByVal iRange)
      ' lRowcount starts at 0 and is passed ByRef; each DisplayText call moves it down one row, so
      ' dimensions land on consecutive rows.
      Dim i, lRowcount As Integer
      If Me.pFilteredDimensions.Count > 0 Then
         For i = 0 To Me.pFilteredDimensions.Count - 1
            ' The dictionary is read by integer key, so entries are expected under keys 0 to
            ' Count-1 in display order.
            Me.RenderFilters(Me.Application.DataProviders(Me.DataProvider.Name).Request.Dimensions(CStr(Me.pFilteredDimensions.Item(i))), lRowcount, iRange)
         Next
      Else
         Dim iDimension As BExDimension
         For Each iDimension In Me.Application.DataProviders(Me.DataProvider.Name).Request.Dimensions
            Me.RenderFilters(iDimension, lRowcount, iRange)
         Next
      End If
   End Sub

   ''' <summary>
   ''' With captions on, the caption goes in the first column and the value in the second; otherwise
   ''' the value takes the first column.
   ''' </summary>
   Private Sub DisplayText(ByVal iCaption As String, ByVal iValue As String, ByRef ePosition As Integer, ByVal iRange As Object)
      'We have to insert here the characteristic text if it is necissary
      Dim iBackCellCount As Integer
      Dim lCell As Object
      If (Me.pDisplayCharText = True) Then
         lCell = Me.Worksheet.Range(Me.Worksheet.Cells(iRange.Row + ePosition, iRange.column), Me.Worksheet.Cells(iRange.Row + ePosition, iRange.column))
         lCell.Value = iCaption
         BExConnect.AssignStyle(Me.Application.Workbook.name, CType(Me.Worksheet.name, String), lCell.Address, "SAPBEXchaText")
         iBackCellCount = 1
      Else
         iBackCellCount = 0
      End If
      lCell = Worksheet.Range(Worksheet.Cells(iRange.Row + ePosition, iRange.column + iBackCellCount), Worksheet.Cells(iRange.Row + ePosition, iRange.column + iBackCellCount))
      lCell.Value = iValue
      BExConnect.AssignStyle(Me.Application.Workbook.name, CType(Me.Worksheet.name, String), lCell.Address, "SAPBEXfilterItem")
      ' Advances one row per dimension even when the value is empty, keeping rows aligned with
      ' RecordCount.
      ePosition = ePosition + 1
   End Sub

   Protected Overrides Function GetAttributes() As BExDeSer_ItemProp()
      Dim iDeSerPropArray As New ArrayList
      Dim lDeSerProp As BExDeSer_ItemProp
      iDeSerPropArray.AddRange(MyBase.GetAttributes)

      lDeSerProp.Name = "PRESENTATION"
      lDeSerProp.Value = pPresentationStyle
      iDeSerPropArray.Add(lDeSerProp)

      lDeSerProp.Name = "DISPLAY_CHAR_TEXT"
      If Me.pDisplayCharText = True Then
         ' Only "X" counts as true when read back in SetAttributes.
         lDeSerProp.Value = "X"
      Else : lDeSerProp.Value = ""
      End If
      iDeSerPropArray.Add(lDeSerProp)

      Dim lDimension As String
      Dim i As Integer
      For i = 0 To pFilteredDimensions.Count - 1
         lDimension = CType(pFilteredDimensions.Item(i), String)
         lDeSerProp.Name = "FILTER_DIMENSIONS"
         lDeSerProp.Value = lDimension
         ' Index keeps the order of the dimension list when it is read back.
         lDeSerProp.Index = i
         iDeSerPropArray.Add(lDeSerProp)
      Next i

      Return CType(iDeSerPropArray.ToArray(GetType(BExDeSer_ItemProp)), BExDeSer_ItemProp())
   End Function

   Private Function GetFilterText(ByVal iFilter As BExFilter) As String
      Select Case pPresentationStyle
         Case BExAddInTexts.Key
            Return iFilter.LowExt
         Case BExAddInTexts.Text
            Return iFilter.LowText
         Case BExAddInTexts.TextAndKey
            ' A text "North" with key "N1" gives "North[N1]".
            Return iFilter.LowText + "[" + iFilter.LowExt + "]"
         Case BExAddInTexts.KeyAndText
            Return iFilter.LowExt + "[" + iFilter.LowText + "]"
         ' An unset or unknown presentation style falls back to the key.
         Case Else
            Return iFilter.LowExt
      End Select
   End Function


   Private Function Min(ByVal iX As Integer, ByVal iY As Integer) As Integer
      If iX > iY Then
         Return iY
      End If
      Return iX
   End Function


   Friend Overrides Function RecordCount() As Integer
      'for a filter item the number of records is the visible number of rows 
      If pFilteredDimensions.Count > 0 Then
         Return pFilteredDimensions.Count
      Else
         Return DataProvider.Request.Dimensions.Count
      End If
   End Function

   Protected Overrides Sub RenderClearOldRange()
      If (pOldRangeAddress <> "") Then
         Try
            Range(CType(Worksheet.Name, String), pOldRangeAddress).Clear()
            ' Reset only after a successful clear, so a failed clear is tried again on the next
            ' render.
            pOldRangeAddress = ""
         Catch ex As Runtime.InteropServices.COMException
            Trace.WriteLine("BExItemFilter.RenderClearOldRange1: " & ex.Message)
         Catch ex As NullReferenceException
            Trace.WriteLine("BExItemFilter.RenderClearOldRange2: " & ex.Message)
         End Try
      End If

      Try
         If (ExcelName <> "") Then
            Dim lRangeAddress As String = CType(Application.GetExcelValueForName(ExcelName), String)
            If Not lRangeAddress Is Nothing Then
               ' Strips the sheet prefix, e.g. "=Sheet1!$B$5:$C$7" becomes "$B$5:$C$7"; without a
               ' "!" LastIndexOf gives -1 and the whole string is kept.
               lRangeAddress = lRangeAddress.Substring(1 + lRangeAddress.LastIndexOf("!"))
            Else
               'name not found. So it has been deleted
               Exit Sub
            End If
            Range(CType(Worksheet.Name, String), lRangeAddress).Clear()
         End If
      Catch ex As COMException
         Trace.WriteLine("BExItemGrid.RenderClearOldRange: Could not clear the excel Name address " & ex.Message)
      End Try

   End Sub

   Protected Overrides Sub RenderData(Optional ByVal iForceRendering As Boolean = False)
      Dim eRange As Object = Nothing
      If Not Me.DataChanged Then
         Return
      End If
      If (Me.DataProvider Is Nothing) Then
         Exit Sub
      End If
      SetDataChanged()
      Try
         If BExMenu.DesignMode Then Exit Sub
         If BExMenu.DesignMode = False Then
            RenderClearOldRange()
            If Range Is Nothing Then
               'Item was deleted
               Application.Items.Delete(Name)
               Exit Sub
            End If

            MergeStyles(True)

            Dim lRequest As BExRequest = Application.DataProviders(Me.DataProvider.Name).Request
            ' switch off the alerts of excel, so that it does not ask while the styles are merged
            Worksheet.Application.DisplayAlerts = False


            ' The background color (and other format attribute) of items 
            ' seems to follow the Worksheet.Styles("Normal") not that of the workbook. 
            ' Therefore we merge the styles and set the colors explicitely here to those of the add-in workbook. 
            Dim eActiveSheet As Object = Worksheet.Parent
            'order does matter, the oiginal order is important to find the correct color. 
            eActiveSheet.Styles.Merge(Worksheet.Application.Workbooks("BExAnalyzer.xla"))
            ' Colors are copied after the style merge so styled cells use the add-in workbook's
            ' palette.
            eActiveSheet.Colors = Worksheet.Application.Workbooks("BExAnalyzer.xla").Colors
            'reset to default
            Worksheet.Application.DisplayAlerts = True
            eRange = Me.Range
            Me.RenderDataInternal(eRange)
         Else
            Range.Value = BExAddInTexts.NoApplicableData
         End If
         ' SetOldRange must run before AdjustRangeAddress and the name update, so the old area is
         ' remembered from the current Range.
         SetOldRange()
         AdjustRangeAddress(eRange)
         If Me.ExcelName <> "" Then
            ' Stored as "='Sheet'!address"; RenderClearOldRange parses the address after the "!" back.
            Me.Application.SetNameAddress(Me.ExcelName, "='" & CType(Me.Worksheet.Name, String).Replace("'", "''") & "'!" & Me.RangeAddress)
         End If
      Catch ex As Exception
         BExXMessage.RaiseXMessage(ex)
      End Try
   End Sub

   Private Sub RenderFilters(ByVal iDimension As BExDimension, ByRef eRowcount As Integer, ByVal iRange As Object)
      'Rowcount international Running number in all renderings
      Dim lFilterText As String = String.Empty
      If iDimension Is Nothing Then
         Exit Sub
      End If
      If iDimension.IsStructure = False Then
         Dim iFilter As BExFilter
         For Each iFilter In Me.Application.DataProviders(Me.DataProvider.Name).Request.Dimensions(iDimension.InfoObject).Filters
            ' Every filter is followed by ", "; the last two characters are cut off before
            ' display, e.g. "A, B, " becomes "A, B".
            lFilterText = lFilterText & Me.GetFilterText(iFilter) & ", "
         Next
      Else
         lFilterText = iDimension.GetFilterText(100)
      End If
      If lFilterText.Length > 0 Then
         Me.DisplayText(iDimension.Text, lFilterText.Substring(0, lFilterText.Length - 2), eRowcount, iRange)
      Else
         ' An empty filter text still writes a row so the layout keeps one row per dimension.
         Me.DisplayText(iDimension.Text, lFilterText, eRowcount, iRange)
      End If


   End Sub


   Protected Overrides Sub SetAttributes(ByVal iParameter As api.BExParameter)
      MyBase.SetAttributes(iParameter)
      ' An empty PRESENTATION keeps the current style instead of clearing it.
      If iParameter.Item("PRESENTATION", 0) <> "" Then
         pPresentationStyle = iParameter.Item("PRESENTATION", 0)
      End If

      If (iParameter.Item("DISPLAY_CHAR_TEXT", 0) = "X") Then
         pDisplayCharText = True
      Else
         pDisplayCharText = False
      End If
      ' Replaces the whole dimension list, so dimensions missing from the parameter are dropped.
      pFilteredDimensions = iParameter.ItemList("FILTER_DIMENSIONS")
   End Sub

   Private Sub SetOldRange()
      ' Records the area now occupied so the next RenderClearOldRange can clear it; it uses the
      ' same two-column, RecordCount-row shape as AdjustRangeAddress.
      pOldRangeAddress = Worksheet.Range(Worksheet.Cells(Range.Row, Range.Column), Worksheet.Cells(Range.Row + RecordCount - 1, Range.Column + 1)).address
   End Sub

   Public Sub Sheet_BeforeRightClick(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef cCancel As Boolean) Handles oBExApplication.SheetBeforeRightClick
      ' Reacts only when the clicked cells lie inside this item's range.
      If BExExcelItem.IsSubSet(Range, Range(iSheetName, iRangeAddress)) Then
         Dim iContextMenu As BExItemFilterContextMenu
         Dim iCellX, iCellY As Integer
         iCellX = CType(Range(iSheetName, iRangeAddress).Column - Range.Column + 1, Integer)
         iCellY = CType(Range(iSheetName, iRangeAddress).Row - Range.Row + 1, Integer)
         ' The menu is placed at the mouse position in screen coordinates.
         iCellX = System.Windows.Forms.Cursor.Position.X
         iCellY = System.Windows.Forms.Cursor.Position.Y
         iContextMenu = New BExItemFilterContextMenu(Me)

         If BExMenu.DesignMode = False Then
            iContextMenu.ShowContextMenu(Range(iSheetName, iRangeAddress).Areas, iCellX, iCellY)
         Else
            iContextMenu.ShowDesignContextMenu(Range(iSheetName, iRangeAddress).Areas, iCellX, iCellY)
         End If
         ' Cancelling stops Excel from showing its own context menu as well.
         cCancel = True
      End If

   End Sub
End Class
