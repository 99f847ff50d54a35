' Copies the formatting of a late-bound spreadsheet style object into the matching semantic style
' of a theme. UpdateThemeFromStyle finds the theme style by the source style's name. It then reads
' interior and font colors, font attributes, the four borders, indentation and alignment,
' splitting each color into channels through FromRGB. Reads are grouped into separate Try blocks,
' so a failing property skips only its own group and later groups still run.
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common.api
Imports dramevel.bi.et.common
Imports System
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing
Imports System.IO.IsolatedStorage
Imports System.Diagnostics
Imports System.Math
Imports System.Windows.Forms
Imports Microsoft.Office.Core
Imports System.ComponentModel.Design
Imports dramevel.bi.et.analyzer.api.results
Imports dramevel.bi.et.analyzer.addin.BExExcelApplication
Imports dramevel.bi.et.analyzer.addin.Ribbon
Imports dramevel.ip.bi.sac.da.client
Imports dramevel.ip.bi.sac.da.forecast


Partial Public Class BExExcelApplication : Inherits dramevel.bi.et.analyzer.api.BExApplication
#Region "Private Functions"

    ''' <summary>
    ''' Because iStyle is typed Object, every member access is late bound. A missing or
    ''' unconvertible property therefore surfaces at run time as COMException or
    ''' InvalidCastException.
    ''' </summary>
    Private Shared Sub UpdateThemeFromStyle(ByVal iTheme As dramevel.bi.et.common.BExTheme, ByVal iStyle As Object)

        Dim xStyle As BExSemanticStyle
        Dim xColor As Object

        ' A caught exception here abandons the rest of this block, including any left-border
        ' fields not yet set, but execution continues after End Try.
        Try
            ' If this lookup throws one of the caught exceptions, xStyle stays Nothing and the
            ' check after the block ends the method.
            xStyle = iTheme.Styles(Style(iStyle.name))
            ' xColor is seeded with the interior color here, and the left border reuses it below.
            xColor = iStyle.Interior.Color

            ' FromRGB is called once per channel, so the same color property is read four times.
            xStyle.BackColor.Alpha = FromRGB(iStyle.Interior.Color).A
            xStyle.BackColor.Blue = FromRGB(iStyle.Interior.Color).B
            xStyle.BackColor.Green = FromRGB(iStyle.Interior.Color).G
            xStyle.BackColor.Red = FromRGB(iStyle.Interior.Color).R

            xStyle.Font.Bold = iStyle.Font.Bold
            xStyle.Font.FontName = iStyle.Font.Name

            xStyle.Font.ForeColor.Alpha = FromRGB(iStyle.Font.Color).A
            xStyle.Font.ForeColor.Blue = FromRGB(iStyle.Font.Color).B
            xStyle.Font.ForeColor.Green = FromRGB(iStyle.Font.Color).G
            xStyle.Font.ForeColor.Red = FromRGB(iStyle.Font.Color).R

            xStyle.Font.Italic = iStyle.font.italic
            xStyle.Font.ColorIndex = iStyle.Font.ColorIndex
            xStyle.ColorIndex = iStyle.Interior.ColorIndex

            xStyle.Font.Size = iStyle.font.size

            ' If reading the left border color fails, the exception is swallowed and xColor still
            ' holds the interior color, which then feeds the left border channels.
            Try
                xColor = iStyle.Borders(-4131).Color
            Catch ex As COMException
            End Try

            xStyle.LeftBorder.Red = FromRGB(xColor).R
            xStyle.LeftBorder.Blue = FromRGB(xColor).B
            xStyle.LeftBorder.Green = FromRGB(xColor).G
            xStyle.LeftBorder.ColorIndex = iStyle.Borders(-4131).ColorIndex

            ' Weight and LineStyle each sit in their own Try, so an unconvertible value keeps the
            ' previous setting instead of aborting the outer block.
            Try
                xStyle.LeftBorder.Weight = iStyle.borders(-4131).Weight
            Catch ex As InvalidCastException
            End Try

            Try
                xStyle.LeftBorder.Type = iStyle.borders(-4131).LineStyle
            Catch ex As InvalidCastException
                ' no avaliable line style, use none avaliable line style.
            End Try

        Catch ex As COMException
            ' get back color failure
        Catch ex As InvalidCastException
            ' cast to BExSemanticStyle failure
        End Try
        ' A style whose name could not be read has no theme style to copy into.
        If xStyle Is Nothing Then Exit Sub

        ' The right, top and bottom borders each get an independent block. A failure part-way
        ' leaves that border partly updated, and processing moves on to the next border.
        Try
            xColor = iStyle.Borders(-4152).Color
            xStyle.RightBorder.Red = FromRGB(xColor).R
            xStyle.RightBorder.Blue = FromRGB(xColor).B
            xStyle.RightBorder.Green = FromRGB(xColor).G
            xStyle.RightBorder.ColorIndex = iStyle.Borders(-4152).ColorIndex

            xStyle.RightBorder.Weight = iStyle.borders(-4152).Weight
            xStyle.RightBorder.Type = iStyle.borders(-4152).LineStyle

        Catch ex As COMException
            ' get back color failure
        Catch ex As InvalidCastException
            ' cast to BExSemanticStyle failure
        End Try

        Try
            xColor = iStyle.Borders(-4160).Color
            xStyle.TopBorder.Red = FromRGB(xColor).R
            xStyle.TopBorder.Blue = FromRGB(xColor).B
            xStyle.TopBorder.Green = FromRGB(xColor).G
            xStyle.TopBorder.ColorIndex = iStyle.Borders(-4160).ColorIndex

            xStyle.TopBorder.Weight = iStyle.borders(-4160).Weight
            xStyle.TopBorder.Type = iStyle.borders(-4160).LineStyle

        Catch ex As COMException
            ' get back color failure
        Catch ex As InvalidCastException
            ' cast to BExSemanticStyle failure
        End Try

        Try
            xColor = iStyle.Borders(-4107).Color
            xStyle.BottomBorder.Red = FromRGB(xColor).R
            xStyle.BottomBorder.Blue = FromRGB(xColor).B
            xStyle.BottomBorder.Green = FromRGB(xColor).G
            xStyle.BottomBorder.ColorIndex = iStyle.Borders(-4107).ColorIndex

            xStyle.BottomBorder.Weight = iStyle.borders(-4107).Weight
            xStyle.BottomBorder.Type = iStyle.borders(-4107).LineStyle

        Catch ex As COMException
            ' get back color failure
        Catch ex As InvalidCastException
            ' cast to BExSemanticStyle failure
        End Try

        ' Subscript, superscript and underline fall back to False, False and -4142 when the value
        ' cannot be converted.
        Try
            xStyle.Font.SubScript = iStyle.font.subscript
        Catch ex As InvalidCastException
            xStyle.Font.SubScript = False
        End Try

        Try
            xStyle.Font.SuperScript = iStyle.font.superscript
        Catch ex As InvalidCastException
            xStyle.Font.SuperScript = False
        End Try

        Try
            xStyle.Font.UnderlineStyle = iStyle.font.underline
        Catch ex As InvalidCastException
            xStyle.Font.UnderlineStyle = -4142
        End Try


        ' This Select is not wrapped in Try, so a COM failure reading HorizontalAlignment
        ' propagates to the caller. Only -4108, -4131 and -4152 map to Center, Left and Right; any
        ' other value becomes Left.
        Select Case iStyle.HorizontalAlignment
            Case -4108
                xStyle.HorizontalAlignment = BExSemanticStyle.BExHorizontalAlignment.Center
            Case -4131
                xStyle.HorizontalAlignment = BExSemanticStyle.BExHorizontalAlignment.Left
            Case -4152
                xStyle.HorizontalAlignment = BExSemanticStyle.BExHorizontalAlignment.Right
            Case Else
                xStyle.HorizontalAlignment = BExSemanticStyle.BExHorizontalAlignment.Left
        End Select

        ' Indent falls back to 0 when IndentLevel cannot be converted.
        Try
            xStyle.Indent = iStyle.IndentLevel
        Catch ex As InvalidCastException
            xStyle.Indent = 0
        End Try

        ' -4108, -4160 and -4107 map to Center, Top and Bottom, the same numbers used as border
        ' indexes above, and anything else becomes Center. Failures are only traced, which leaves
        ' the previous vertical alignment in place.
        Try
            Select Case iStyle.VerticalAlignment
                Case -4108
                    xStyle.VerticalAlignment = BExSemanticStyle.BExVerticalAlignment.Center
                Case -4160
                    xStyle.VerticalAlignment = BExSemanticStyle.BExVerticalAlignment.Top
                Case -4107
                    xStyle.VerticalAlignment = BExSemanticStyle.BExVerticalAlignment.Bottom
                Case Else
                    xStyle.VerticalAlignment = BExSemanticStyle.BExVerticalAlignment.Center
            End Select
        Catch ex As COMException
            ' Distinct trace tags separate a COM failure from a cast failure.
            Trace.WriteLine("BExExcelApplication.UpdateThemeFromStyle:01")
        Catch ex As InvalidCastException
            Trace.WriteLine("BExExcelApplication.UpdateThemeFromStyle:02")
        End Try

    End Sub

#End Region

End Class
