' Stands in for Microsoft.Office.Interop.Excel: reading and writing workbook files (.xlsx through ClosedXML; custom XML
' parts through DocumentFormat.OpenXml, which ClosedXML does not cover).
Imports System.IO
Imports System.Xml.Linq
Imports ClosedXML.Excel
Imports DocumentFormat.OpenXml.Packaging
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Excel

    Friend Module XlsxFile

        Private ReadOnly DataStore As XNamespace = "http://schemas.openxmlformats.org/officeDocument/2006/customXml"

        ' The first entries of Excel's standard palette, by ColorIndex.
        Private ReadOnly Palette As Integer() = {&H0, &H0, &HFFFFFF, &HFF0000, &HFF00, &HFF, &HFFFF00, &HFF00FF, &HFFFF}

        ''' <summary>A full path; backslashes become the system's separator.</summary>
        Friend Function FullPath(fileName As String) As String
            Return Path.GetFullPath(fileName.Replace("\"c, Path.DirectorySeparatorChar))
        End Function

        Friend Function Load(app As Application, fullName As String) As Workbook
            Dim bytes = File.ReadAllBytes(fullName)
            Dim book As New Workbook(app, Path.GetFileName(fullName))
            book.SetFile(fullName)
            Using stream As New MemoryStream(bytes), file As New XLWorkbook(stream)
                For Each source In file.Worksheets
                    Dim sheet As New Worksheet(book, source.Name)
                    book.SheetList.Add(sheet)
                    LoadCells(source, sheet)
                    If source.TabActive Then book.Active = sheet
                    sheet.Visible = If(source.Visibility = XLWorksheetVisibility.Visible, XlSheetVisibility.xlSheetVisible,
                                       If(source.Visibility = XLWorksheetVisibility.Hidden, XlSheetVisibility.xlSheetHidden, XlSheetVisibility.xlSheetVeryHidden))
                Next
                If book.Active Is Nothing OrElse book.Active.Visible <> XlSheetVisibility.xlSheetVisible Then
                    book.Active = book.SheetList.FirstOrDefault(Function(s) s.Visible = XlSheetVisibility.xlSheetVisible)
                End If
                For Each named In file.NamedRanges
                    LoadName(book, Nothing, named)
                Next
                For Each source In file.Worksheets
                    For Each named In source.NamedRanges
                        LoadName(book, book.SheetByName(source.Name), named)
                    Next
                Next
                Dim properties = CType(book.CustomDocumentProperties, DocumentProperties)
                For Each prop In file.CustomProperties
                    properties.Add(prop.Name, False, Nothing, prop.Value)
                Next
            End Using
            Using stream As New MemoryStream(bytes), package = SpreadsheetDocument.Open(stream, False)
                For Each part In package.WorkbookPart.CustomXmlParts
                    Dim id As String = Nothing
                    If part.CustomXmlPropertiesPart IsNot Nothing Then
                        Using reader As New StreamReader(part.CustomXmlPropertiesPart.GetStream())
                            id = XDocument.Load(reader).Root.Attribute(DataStore + "itemID")?.Value
                        End Using
                    End If
                    Using reader As New StreamReader(part.GetStream(), True)
                        book.CustomXMLParts.AddWithId(If(id, "{" & Guid.NewGuid().ToString().ToUpperInvariant() & "}"), reader.ReadToEnd())
                    End Using
                Next
            End Using
            Return book
        End Function

        Private Sub LoadCells(source As IXLWorksheet, sheet As Worksheet)
            ' Only each cell's value, number format, fill, bold flag and font size are read; Excel
            ' also keeps formulas, borders, alignment and other font settings, which are lost here
            ' when the book is saved again.
            For Each cell In source.CellsUsed(XLCellsUsedOptions.All)
                Dim data As New CellData()
                Select Case cell.DataType
                    Case XLDataType.Text : data.Value = If(cell.GetString() = "", Nothing, cell.GetString())
                    Case XLDataType.Number : data.Value = cell.GetDouble()
                    Case XLDataType.Boolean : data.Value = cell.GetBoolean()
                    Case XLDataType.DateTime : data.Value = cell.GetDateTime()
                    Case XLDataType.TimeSpan : data.Value = cell.GetTimeSpan().TotalDays
                End Select
                data.NumberFormat = FormatOf(cell.Style.NumberFormat)
                If cell.Style.Fill.PatternType <> XLFillPatternValues.None Then data.ColorIndex = ColorIndexOf(cell.Style.Fill.BackgroundColor)
                data.Bold = cell.Style.Font.Bold
                If cell.Style.Font.FontSize <> 11 Then data.FontSize = cell.Style.Font.FontSize
                If Not data.IsEmpty Then sheet.CellMap(Worksheet.CellKey(cell.Address.RowNumber, cell.Address.ColumnNumber)) = data
            Next
            For Each column In source.Columns()
                Dim format = FormatOf(column.Style.NumberFormat)
                If format IsNot Nothing Then sheet.ColumnFormats(column.ColumnNumber()) = format
            Next
        End Sub

        ''' <summary>A custom format string, "@" for the built-in text format, else Nothing (General).</summary>
        Private Function FormatOf(format As IXLNumberFormat) As String
            If Not String.IsNullOrEmpty(format.Format) Then Return If(format.Format = "General", Nothing, format.Format)
            Return If(format.NumberFormatId = 49, "@", Nothing)
        End Function

        ''' <summary>The palette index nearest to the fill colour (0 for a colour that cannot be read, e.g. a theme colour).</summary>
        Private Function ColorIndexOf(color As XLColor) As Integer
            ' Theme colours give 0 here and only the first eight ColorIndex values can be matched,
            ' whereas Excel picks the nearest of its 56 palette colours.
            If color.ColorType = XLColorType.Theme Then Return 0
            Dim rgb = color.Color.ToArgb() And &HFFFFFF
            Dim best = 0, bestDistance = Long.MaxValue
            For index = 1 To Palette.Length - 1
                Dim dr = ((rgb >> 16) And 255) - ((Palette(index) >> 16) And 255)
                Dim dg = ((rgb >> 8) And 255) - ((Palette(index) >> 8) And 255)
                Dim db = (rgb And 255) - (Palette(index) And 255)
                Dim distance = CLng(dr) * dr + CLng(dg) * dg + CLng(db) * db
                If distance < bestDistance Then
                    best = index
                    bestDistance = distance
                End If
            Next
            Return best
        End Function

        Private Sub LoadName(book As Workbook, scope As Worksheet, named As IXLNamedRange)
            ' Built-in names such as print areas are skipped here, although Excel loads and keeps
            ' them.
            If named.Name.StartsWith("_xlnm.") Then Return
            Dim item As New Name(book, scope, named.Name)
            item.Target = book.ResolveReference(named.RefersTo)
            book.NameList.Add(item)
        End Sub

        Friend Sub Save(book As Workbook, fullName As String)
            Using stream As New MemoryStream()
                Using file As New XLWorkbook()
                    For Each sheet In book.SheetList
                        Dim target = file.AddWorksheet(sheet.Name)
                        SaveCells(sheet, target)
                        target.Visibility = If(sheet.Visible = XlSheetVisibility.xlSheetVisible, XLWorksheetVisibility.Visible,
                                               If(sheet.Visible = XlSheetVisibility.xlSheetHidden, XLWorksheetVisibility.Hidden, XLWorksheetVisibility.VeryHidden))
                    Next
                    If book.Active IsNot Nothing Then file.Worksheet(book.Active.Name).SetTabActive()
                    For Each item In book.NameList
                        Dim reference = CStr(item.RefersTo).Substring(1)
                        ' Names whose reference has turned into #REF are dropped on save, while
                        ' Excel keeps them in the file.
                        If reference.Contains("#REF") Then Continue For
                        If item.Scope Is Nothing Then
                            file.NamedRanges.Add(item.LocalName, reference)
                        Else
                            file.Worksheet(item.Scope.Name).NamedRanges.Add(item.LocalName, reference)
                        End If
                    Next
                    For Each prop As DocumentProperty In CType(book.CustomDocumentProperties, DocumentProperties)
                        file.CustomProperties.Add(prop.Name, prop.Value)
                    Next
                    file.SaveAs(stream)
                End Using
                Using package = SpreadsheetDocument.Open(stream, True)
                    For Each item As Microsoft.Office.Core.CustomXMLPart In book.CustomXMLParts
                        Dim part = package.WorkbookPart.AddCustomXmlPart(CustomXmlPartType.CustomXml)
                        Using writer As New StreamWriter(part.GetStream(FileMode.Create), New Text.UTF8Encoding(False))
                            writer.Write(item.XML)
                        End Using
                        Dim properties = part.AddNewPart(Of CustomXmlPropertiesPart)()
                        Using writer As New StreamWriter(properties.GetStream(FileMode.Create), New Text.UTF8Encoding(False))
                            writer.Write(New XElement(DataStore + "datastoreItem", New XAttribute(DataStore + "itemID", item.Id),
                                                      New XAttribute(XNamespace.Xmlns + "ds", DataStore.NamespaceName),
                                                      New XElement(DataStore + "schemaRefs")).ToString(System.Xml.Linq.SaveOptions.DisableFormatting))
                        End Using
                    Next
                End Using
                File.WriteAllBytes(fullName, stream.ToArray())
            End Using
        End Sub

        Private Sub SaveCells(sheet As Worksheet, target As IXLWorksheet)
            For Each pair In sheet.ColumnFormats
                target.Column(pair.Key).Style.NumberFormat.Format = pair.Value
            Next
            For Each pair In sheet.CellMap
                Dim data = pair.Value
                Dim cell = target.Cell(Worksheet.KeyRow(pair.Key), Worksheet.KeyColumn(pair.Key))
                If TypeOf data.Value Is String Then
                    cell.SetValue(Of String)(CStr(data.Value))
                ElseIf TypeOf data.Value Is Double Then
                    cell.SetValue(Of Double)(CDbl(data.Value))
                ElseIf TypeOf data.Value Is Boolean Then
                    cell.SetValue(Of Boolean)(CBool(data.Value))
                ElseIf TypeOf data.Value Is Date Then
                    cell.SetValue(Of Date)(CDate(data.Value))
                End If
                If data.NumberFormat IsNot Nothing Then cell.Style.NumberFormat.Format = data.NumberFormat
                ' Only ColorIndex values 1 to 8 are written back as fills, whereas Excel supports
                ' 56 palette entries.
                If data.ColorIndex > 0 AndAlso data.ColorIndex < Palette.Length Then
                    cell.Style.Fill.BackgroundColor = XLColor.FromArgb(Palette(data.ColorIndex))
                End If
                If data.Bold Then cell.Style.Font.Bold = True
                If data.FontSize > 0 Then cell.Style.Font.FontSize = data.FontSize
            Next
        End Sub

    End Module

End Namespace
