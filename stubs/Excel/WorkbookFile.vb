' Stand-in for the spreadsheet host (not the real program): the workbook file, an XML file of this stand-in's own.
' A file that is empty or not in this form opens as a workbook with one empty sheet.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Xml.Linq
Imports Microsoft.Office.Core

Namespace Excel

    Friend NotInheritable Class WorkbookFile

        Friend Shared Sub Save(ByVal iBook As Workbook, ByVal iFile As String)
            ' Window settings such as captions and DisplayGridlines are not written, so a reopened
            ' workbook has their defaults, whereas Excel keeps a sheet's gridline setting in the
            ' file.
            Dim x As New XElement("workbook", New XAttribute("active", iBook.ActiveSheetIndex))
            For Each s As Worksheet In iBook.SheetList
                Dim xs As New XElement("sheet", New XAttribute("name", s.Name), New XAttribute("code", If(s.CodeName, "")),
                                       New XAttribute("visible", CInt(s.Visible)))
                For Each kv As KeyValuePair(Of Long, Cell) In s.CellMap
                    Dim xc As New XElement("c", New XAttribute("r", kv.Key \ 1000), New XAttribute("k", kv.Key Mod 1000))
                    If kv.Value.Formula IsNot Nothing Then
                        xc.Add(New XAttribute("f", kv.Value.Formula))
                    ElseIf kv.Value.Value IsNot Nothing Then
                        xc.Add(Typed("v", kv.Value.Value))
                    End If
                    If kv.Value.Fmt IsNot Nothing Then AddBag(xc, kv.Value.Fmt)
                    xs.Add(xc)
                Next
                For Each kv As KeyValuePair(Of Integer, Double) In s.ColumnWidths
                    xs.Add(New XElement("width", New XAttribute("k", kv.Key), New XAttribute("w", kv.Value.ToString(CultureInfo.InvariantCulture))))
                Next
                For Each sc As Script In s.ScriptList
                    xs.Add(New XElement("script", New XAttribute("id", If(sc.Id, "")), sc.ScriptText))
                Next
                For Each sh As Shape In s.ShapeList
                    xs.Add(New XElement("shape", New XAttribute("name", sh.Name), New XAttribute("file", If(sh.FileName, "")),
                        New XAttribute("action", sh.OnAction), New XAttribute("alt", sh.AlternativeText), New XAttribute("visible", sh.Visible),
                        New XAttribute("pos", String.Join(";", New Single() {sh.Left, sh.Top, sh.Width, sh.Height}.Select(Function(f) f.ToString(CultureInfo.InvariantCulture))))))
                Next
                For Each o As OLEObject In s.ControlList
                    xs.Add(New XElement("control", New XAttribute("name", o.Name), New XAttribute("class", o.ClassType),
                        New XAttribute("caption", o.Object.Caption), New XAttribute("left", o.Left.ToString(CultureInfo.InvariantCulture)),
                        New XAttribute("top", o.Top.ToString(CultureInfo.InvariantCulture))))
                Next
                x.Add(xs)
            Next
            For Each n As Name In iBook.NameList
                x.Add(New XElement("name", New XAttribute("name", n.Name), New XAttribute("ref", If(n.Value, "")), New XAttribute("visible", n.Visible)))
            Next
            For Each st As Style In iBook.StyleList
                Dim xst As New XElement("style", New XAttribute("name", st.Name))
                AddBag(xst, st.Bag)
                x.Add(xst)
            Next
            x.Add(New XElement("colors", String.Join(";", iBook.Palette.Skip(1))))
            For Each p As DocumentProperty In iBook.Custom.List
                x.Add(New XElement("custom", New XAttribute("name", p.Name), Typed("v", p.Value)))
            Next
            For Each p As DocumentProperty In iBook.BuiltIn.List
                x.Add(New XElement("builtin", New XAttribute("name", p.Name), Typed("v", p.Value)))
            Next
            For Each c As VBComponent In iBook.Project.Components
                x.Add(New XElement("module", New XAttribute("name", c.Name), New XAttribute("type", c.Type),
                    From l In c.CodeModule.LineList Select New XElement("line", l)))
            Next
            For Each r As VBReference In iBook.Project.RefList
                x.Add(New XElement("reference", New XAttribute("name", r.Name), New XAttribute("path", r.FullPath)))
            Next
            x.Save(iFile)
        End Sub

        Friend Shared Function Load(ByVal iApp As Application, ByVal iFile As String) As Workbook
            Dim b As New Workbook(iApp, IO.Path.GetFileName(iFile), IO.Path.GetDirectoryName(iFile))
            Dim x As XElement = Nothing
            Try
                ' A copied resource may end in zero bytes.
                Dim lText As String = IO.File.ReadAllText(iFile).TrimEnd(ChrW(0))
                If lText.Trim() <> "" Then x = XElement.Parse(lText)
            Catch ex As Xml.XmlException
            End Try
            If x Is Nothing OrElse x.Name <> "workbook" Then
                Call New Sheets(b).Add()
                Return b
            End If
            ' Components come only from the file, so ThisWorkbook exists only if the file lists
            ' it; every Excel workbook project has one.
            b.Project.Components.Clear()
            For Each xc As XElement In x.Elements("module")
                Dim c As New VBComponent(xc.@name, CInt(xc.@type))
                c.CodeModule.LineList.AddRange(From l In xc.Elements("line") Select l.Value)
                b.Project.Components.Add(c)
            Next
            For Each xr As XElement In x.Elements("reference")
                b.Project.RefList.Add(New VBReference With {.Name = xr.@name, .FullPath = xr.@path})
            Next
            For Each xs As XElement In x.Elements("sheet")
                Dim s As New Worksheet(b, xs.@name) With {.CodeName = xs.@code, .Visible = CInt(xs.@visible)}
                For Each xc As XElement In xs.Elements("c")
                    Dim c As Cell = s.GetCell(CInt(xc.@r), CInt(xc.@k), True)
                    If xc.@f IsNot Nothing Then c.Formula = xc.@f : c.Dirty = True
                    If xc.Element("v") IsNot Nothing Then c.Value = Untyped(xc.Element("v"))
                    ReadBag(xc, c.Fmt)
                Next
                For Each xw As XElement In xs.Elements("width")
                    s.ColumnWidths(CInt(xw.@k)) = Double.Parse(xw.@w, CultureInfo.InvariantCulture)
                Next
                For Each xsc As XElement In xs.Elements("script")
                    s.ScriptList.Add(New Script With {.Id = xsc.@id, .ScriptText = xsc.Value})
                Next
                For Each xsh As XElement In xs.Elements("shape")
                    Dim p As Single() = xsh.@pos.Split(";"c).Select(Function(t) Single.Parse(t, CultureInfo.InvariantCulture)).ToArray()
                    Dim sh As New Shape(s) With {.Name = xsh.@name, .FileName = xsh.@file, .OnAction = xsh.@action,
                        .AlternativeText = xsh.@alt, .Left = p(0), .Top = p(1), .Width = p(2), .Height = p(3)}
                    s.ShapeList.Add(sh)
                    sh.Visible = CInt(xsh.@visible)
                Next
                For Each xo As XElement In xs.Elements("control")
                    Dim o As New OLEObject(s, xo.@class) With {.Name = xo.@name}
                    o.Object.Caption = xo.@caption
                    o.Left = Single.Parse(xo.@left, CultureInfo.InvariantCulture)
                    o.Top = Single.Parse(xo.@top, CultureInfo.InvariantCulture)
                    s.ControlList.Add(o)
                Next
                b.SheetList.Add(s)
            Next
            b.ActiveSheetIndex = CInt(If(x.@active, "0"))
            For Each xn As XElement In x.Elements("name")
                b.NameList.Add(New Name(b, xn.@name) With {.Value = xn.@ref, .Visible = CBool(xn.@visible)})
            Next
            ' Styles come only from the file, so a file with no style elements opens without
            ' Normal, which every Excel workbook has.
            b.StyleList.Clear()
            For Each xst As XElement In x.Elements("style")
                Dim st As New Style(b, xst.@name)
                Dim lBag As Dictionary(Of String, Object) = Nothing
                ReadBag(xst, lBag)
                If lBag IsNot Nothing Then
                    For Each kv As KeyValuePair(Of String, Object) In lBag
                        st.Bag(kv.Key) = kv.Value
                    Next
                End If
                b.StyleList.Add(st)
            Next
            If x.Element("colors") IsNot Nothing Then
                Dim lColors As String() = x.Element("colors").Value.Split(";"c)
                For i As Integer = 0 To Math.Min(56, lColors.Length) - 1
                    b.Palette(i + 1) = Integer.Parse(lColors(i), CultureInfo.InvariantCulture)
                Next
            End If
            For Each xp As XElement In x.Elements("custom")
                b.Custom.List.Add(New DocumentProperty With {.Name = xp.@name, .Value = Untyped(xp.Element("v"))})
            Next
            For Each xp As XElement In x.Elements("builtin")
                b.BuiltIn.List.Add(New DocumentProperty With {.Name = xp.@name, .Value = Untyped(xp.Element("v"))})
            Next
            Return b
        End Function

        Private Shared Sub AddBag(ByVal iElement As XElement, ByVal iBag As Dictionary(Of String, Object))
            For Each kv As KeyValuePair(Of String, Object) In iBag
                Dim e As XElement = Typed("fmt", kv.Value)
                e.Add(New XAttribute("key", kv.Key))
                iElement.Add(e)
            Next
        End Sub

        Private Shared Sub ReadBag(ByVal iElement As XElement, ByRef ioBag As Dictionary(Of String, Object))
            For Each e As XElement In iElement.Elements("fmt")
                If ioBag Is Nothing Then ioBag = New Dictionary(Of String, Object)
                ioBag(e.@key) = Untyped(e)
            Next
        End Sub

        ''' <summary>A value with its type: n number, b truth value, d date, s text, empty for none.</summary>
        Private Shared Function Typed(ByVal iName As String, ByVal iValue As Object) As XElement
            Dim t As String
            Dim s As String
            If iValue Is Nothing Then
                t = "" : s = ""
            ElseIf TypeOf iValue Is Boolean Then
                t = "b" : s = CStr(iValue)
            ElseIf TypeOf iValue Is Date Then
                t = "d" : s = DirectCast(iValue, Date).ToString("o")
            ElseIf TypeOf iValue Is String Then
                t = "s" : s = CStr(iValue)
            ElseIf IsNumeric(iValue) Then
                ' Every number is written as a Double, so an Integer or Long custom property
                ' reopens as a Double, unlike Excel, which keeps whole-number and floating-point
                ' properties apart.
                t = "n" : s = Convert.ToDouble(iValue).ToString("R", CultureInfo.InvariantCulture)
            Else
                t = "s" : s = Convert.ToString(iValue, CultureInfo.InvariantCulture)
            End If
            Return New XElement(iName, New XAttribute("t", t), s)
        End Function

        Private Shared Function Untyped(ByVal iElement As XElement) As Object
            If iElement Is Nothing Then Return Nothing
            Select Case iElement.@t
                Case "b" : Return Boolean.Parse(iElement.Value)
                Case "d" : Return Date.Parse(iElement.Value, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
                Case "n" : Return Double.Parse(iElement.Value, CultureInfo.InvariantCulture)
                Case "s" : Return iElement.Value
                Case Else : Return Nothing
            End Select
        End Function
    End Class

End Namespace
