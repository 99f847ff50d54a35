' Keeps the workbook's named cell styles and its colour palette in step with the theme selected in
' Properties.Theme, in both directions. UpdateStylesFromTheme reads the workbook's Styles and
' Colors collections once and passes them to UpdateStyleFromTheme for each entry of StyleList.
' That method creates or updates one Excel style and writes each positive theme colour index into
' the palette. UpdateThemeFromCurrentStyles goes the other way, reading the workbook's styles back
' into a given theme.
Imports System.Runtime.InteropServices
Imports dramevel.bi.et.common
Imports dramevel.bi.et.thread
Imports dramevel.bi.et.excel
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.common

Imports Microsoft.Office.Core

Partial Public Class BExExcelApplication
    Inherits BExApplication


#Region "Methods for the BExApplication (used e.g. when connecting to ABAP backend)"

    ''' <summary>
    ''' replaces the current excel style with the corresponding definition
    ''' in the theme
    ''' </summary>
    Private Sub UpdateStyleFromTheme(ByVal iStyle As BExTheme.BExStyle, ByVal iStyles As Object, ByVal iColors As Object)

        Try
            Dim lStyle As BExSemanticStyle
            ' If no theme is found, the method returns here, before pThemeApplied is set at the
            ' end.
            Dim lTheme As BExTheme = BExThemes.Theme(Properties.Theme)

            If lTheme Is Nothing Then
                Exit Sub
            End If

            Dim lExcelStyle As Object

            ' Looking up a style that does not exist in the collection raises a COMException, so
            ' the catch creates a style under the same name, and the rest of the method always
            ' works on a live style object.
            Try
                lExcelStyle = iStyles(StyleName(iStyle))
            Catch ex As COMException
                lExcelStyle = iStyles.add(StyleName(iStyle))
            End Try

            lStyle = lTheme.Styles(iStyle)

            lExcelStyle.AddIndent = lTheme.Styles(iStyle).Indent

            ' Only background indices 1 to 99 are written. For example, ColorIndex 5 with
            ' BackColor (0,128,255) gives RGB = 0 + 128*256 + 255*65536 = 16744448, which is
            ' stored in palette slot 5. The interior is then pointed at slot 5.
            If lStyle.ColorIndex > 0 And lStyle.ColorIndex < 100 Then
                iColors(lStyle.ColorIndex) = RGB(lStyle.BackColor.Red, _
                                                 lStyle.BackColor.Green, _
                                                 lStyle.BackColor.Blue)
                lExcelStyle.Interior.ColorIndex = lStyle.ColorIndex

                ' The colour is read back from the palette rather than taken from the theme, so
                ' BExConnect.SetColor receives the value the workbook now holds for that index.
                BExConnect.SetColor(WorkbookName, lExcelStyle.Interior.ColorIndex, _
                              iColors(lExcelStyle.Interior.ColorIndex))
            End If

            lExcelStyle.Font.Name = lStyle.Font.FontName
            lExcelStyle.Font.ColorIndex = lStyle.Font.ColorIndex
            ' Unlike the background, the font colour index is checked only for being positive,
            ' with no upper bound.
            If lStyle.Font.ColorIndex > 0 Then
                iColors(lStyle.Font.ColorIndex) = RGB(lStyle.Font.ForeColor.Red, _
                                                      lStyle.Font.ForeColor.Green, _
                                                      lStyle.Font.ForeColor.Blue)
                lExcelStyle.Font.ColorIndex = lStyle.Font.ColorIndex

                BExConnect.SetColor(WorkbookName, lExcelStyle.Font.ColorIndex, _
                              iColors(lExcelStyle.Font.ColorIndex))

            End If

            lExcelStyle.Font.Bold = lStyle.Font.Bold
            lExcelStyle.Font.Italic = lStyle.Font.Italic
            ' Each font attribute gets its own Try, so a COMException or InvalidCastException on
            ' one attribute does not stop the later attributes from being applied.
            Try
                lExcelStyle.Font.Size = lStyle.Font.Size
            Catch ex As System.Runtime.InteropServices.COMException
            Catch ex As System.InvalidCastException
            End Try
            Try
                lExcelStyle.Font.Subscript = lStyle.Font.SubScript
            Catch ex As System.Runtime.InteropServices.COMException
            Catch ex As System.InvalidCastException
            End Try
            Try
                lExcelStyle.Font.Superscript = lStyle.Font.SuperScript
            Catch ex As System.Runtime.InteropServices.COMException
            Catch ex As System.InvalidCastException
            End Try
            Try
                lExcelStyle.Font.Underline = lStyle.Font.UnderlineStyle
            Catch ex As System.Runtime.InteropServices.COMException
            Catch ex As System.InvalidCastException
            End Try
            Try
            Catch ex As System.Runtime.InteropServices.COMException
            Catch ex As System.InvalidCastException
            End Try
            Try
            Catch ex As System.Runtime.InteropServices.COMException
            Catch ex As System.InvalidCastException
            End Try
            ' Each border follows the same pattern: a positive border ColorIndex first loads the
            ' border's RGB into the palette, then the index and the line style are set. The code
            ' pairs Borders(9) with the bottom edge, 8 with the top, 10 with the right and 7 with
            ' the left.
            Try
                If lStyle.BottomBorder.ColorIndex > 0 Then
                    iColors(lStyle.BottomBorder.ColorIndex) = RGB(lStyle.BottomBorder.Red, _
                                                                  lStyle.BottomBorder.Green, _
                                                                  lStyle.BottomBorder.Blue)
                End If
                lExcelStyle.Borders(9).ColorIndex = lStyle.BottomBorder.ColorIndex
                lExcelStyle.Borders(9).Linestyle = lStyle.BottomBorder.Type
            Catch ex As System.Runtime.InteropServices.COMException
            Catch ex As System.InvalidCastException
            End Try
            Try
                If lStyle.TopBorder.ColorIndex > 0 Then
                    iColors(lStyle.TopBorder.ColorIndex) = RGB(lStyle.TopBorder.Red, _
                                                               lStyle.TopBorder.Green, _
                                                               lStyle.TopBorder.Blue)
                End If
                lExcelStyle.Borders(8).ColorIndex = lStyle.TopBorder.ColorIndex
                lExcelStyle.Borders(8).Linestyle = lStyle.TopBorder.Type
            Catch ex As System.Runtime.InteropServices.COMException
            Catch ex As System.InvalidCastException
            End Try
            Try
                If lStyle.RightBorder.ColorIndex > 0 Then
                    iColors(lStyle.RightBorder.ColorIndex) = RGB(lStyle.RightBorder.Red, _
                                                                 lStyle.RightBorder.Green, _
                                                                 lStyle.RightBorder.Blue)
                End If
                lExcelStyle.Borders(10).ColorIndex = lStyle.RightBorder.ColorIndex
                lExcelStyle.Borders(10).Linestyle = lStyle.RightBorder.Type
            Catch ex As System.Runtime.InteropServices.COMException
            Catch ex As System.InvalidCastException
            End Try
            Try
                If lStyle.LeftBorder.ColorIndex > 0 Then
                    iColors(lStyle.LeftBorder.ColorIndex) = RGB(lStyle.LeftBorder.Red, _
                                            lStyle.LeftBorder.Green, _
                                            lStyle.LeftBorder.Blue)
                End If
                lExcelStyle.Borders(7).ColorIndex = lStyle.LeftBorder.ColorIndex
                lExcelStyle.Borders(7).Linestyle = lStyle.LeftBorder.Type
            Catch ex As System.Runtime.InteropServices.COMException
            Catch ex As System.InvalidCastException
            End Try

        Catch ex As ArgumentNullException
            ' ignore
        Catch ex As COMException
            ' when changing theme inside a sheet
        End Try


        ' The flag is set whenever the method gets past the theme check, even if a caught
        ' ArgumentNullException or COMException ended the work early. Any other exception type
        ' skips it and propagates to the caller.
        pThemeApplied = True

    End Sub

    Private Sub UpdateStylesFromTheme()
        Dim lStyle As BExTheme.BExStyle
        Dim lStyles As Object
        Dim lColors As Object
        Dim lWorkbook As Object

        lWorkbook = Workbook

        ' Fetching the Styles and Colors collections once lets every call in the loop share them.
        ' A failure caught inside one style's update does not stop the loop from reaching the
        ' remaining styles in StyleList.
        lStyles = lWorkbook.Styles
        lColors = lWorkbook.Colors
        For Each lStyle In StyleList
            UpdateStyleFromTheme(lStyle, lStyles, lColors)
        Next


    End Sub

    Friend Sub UpdateThemeFromCurrentStyles(ByVal iTheme As BExTheme)

        ' Only workbook styles that IsBexStyle recognises are copied into iTheme; all other
        ' workbook styles are skipped, and the theme's own entries are changed only through
        ' UpdateThemeFromStyle.
        For Each lStyle As Object In Workbook.styles
            If Me.IsBexStyle(lStyle.Name) Then
                UpdateThemeFromStyle(iTheme, lStyle)
            End If
        Next

    End Sub

#End Region

End Class
