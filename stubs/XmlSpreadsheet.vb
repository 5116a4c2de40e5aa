' Part of the stand-ins for the spreadsheet control and Excel: reads and writes the workbook store
' in the XML Spreadsheet 2003 format (urn:schemas-microsoft-com:office:spreadsheet).
Imports System.Globalization
Imports System.Xml

Namespace OWC11

    Public Module XmlSpreadsheet
        Public Const Ns As String = "urn:schemas-microsoft-com:office:spreadsheet"
        ' A column width in characters is this many points.
        Friend Const PointsPerChar As Double = 5.25

        Public Function Read(ByVal path As String) As Workbook
            Dim doc As New XmlDocument
            doc.Load(path)
            If doc.DocumentElement Is Nothing OrElse doc.DocumentElement.LocalName <> "Workbook" OrElse doc.DocumentElement.NamespaceURI <> Ns Then
                Throw New FormatException("Not an XML Spreadsheet: " & path)
            End If
            Dim nsm As New XmlNamespaceManager(doc.NameTable)
            nsm.AddNamespace("ss", Ns)
            Dim styles As New Dictionary(Of String, Cell)
            ' A style's ss:Parent is not followed, so number formats or alignment it would inherit
            ' are lost, unlike in Excel.
            For Each st As XmlElement In doc.SelectNodes("/ss:Workbook/ss:Styles/ss:Style", nsm)
                Dim c As New Cell
                Dim nf As XmlElement = CType(st.SelectSingleNode("ss:NumberFormat", nsm), XmlElement)
                If nf IsNot Nothing Then c.NumberFormat = If(nf.GetAttribute("Format", Ns) = "General", "", nf.GetAttribute("Format", Ns))
                Dim al As XmlElement = CType(st.SelectSingleNode("ss:Alignment", nsm), XmlElement)
                If al IsNot Nothing Then
                    Select Case al.GetAttribute("Horizontal", Ns)
                        Case "Right" : c.HorizontalAlignment = -4152
                        Case "Left" : c.HorizontalAlignment = -4131
                        Case "Center" : c.HorizontalAlignment = -4108
                    End Select
                End If
                styles(st.GetAttribute("ID", Ns)) = c
            Next
            Dim book As New Workbook(False)
            For Each wsx As XmlElement In doc.SelectNodes("/ss:Workbook/ss:Worksheet", nsm)
                Dim ws As Worksheet = book.Worksheets.Insert(book.Worksheets.Count, wsx.GetAttribute("Name", Ns))
                Dim col As Integer = 0
                For Each cx As XmlElement In wsx.SelectNodes("ss:Table/ss:Column", nsm)
                    col = IndexOr(cx, col + 1)
                    Dim span As Integer = IndexOr(cx, 0, "Span")
                    For c As Integer = col To col + span
                        If cx.GetAttribute("Width", Ns) <> "" Then ws.Widths(c) = Double.Parse(cx.GetAttribute("Width", Ns), CultureInfo.InvariantCulture) / PointsPerChar
                        If cx.GetAttribute("Hidden", Ns) = "1" Then ws.HiddenCols.Add(c)
                    Next
                    col += span
                Next
                Dim row As Integer = 0
                For Each rx As XmlElement In wsx.SelectNodes("ss:Table/ss:Row", nsm)
                    row = IndexOr(rx, row + 1)
                    If rx.GetAttribute("Hidden", Ns) = "1" Then ws.SetRowHidden(row, True)
                    col = 0
                    For Each cx As XmlElement In rx.SelectNodes("ss:Cell", nsm)
                        col = IndexOr(cx, col + 1)
                        Dim cl As Cell = ws.GetCell(row, col, True)
                        Dim st As Cell = Nothing
                        If styles.TryGetValue(cx.GetAttribute("StyleID", Ns), st) Then
                            cl.NumberFormat = st.NumberFormat : cl.HorizontalAlignment = st.HorizontalAlignment
                        End If
                        Dim dx As XmlElement = CType(cx.SelectSingleNode("ss:Data", nsm), XmlElement)
                        ' Only the Data text is read. An ss:Formula on the cell is dropped, where
                        ' Excel keeps the formula and recalculates it.
                        If dx IsNot Nothing Then cl.Value = FromData(dx.GetAttribute("Type", Ns), dx.InnerText)
                        col += IndexOr(cx, 0, "MergeAcross")
                    Next
                Next
            Next
            If book.Worksheets.Count = 0 Then Throw New FormatException("No worksheet in " & path)
            book.mActive = book.Worksheets(1)
            Return book
        End Function

        Private Function IndexOr(ByVal x As XmlElement, ByVal dflt As Integer, Optional ByVal attr As String = "Index") As Integer
            Dim s As String = x.GetAttribute(attr, Ns)
            Return If(s = "", dflt, Integer.Parse(s, CultureInfo.InvariantCulture))
        End Function

        Private Function FromData(ByVal type As String, ByVal text As String) As Object
            Select Case type
                Case "Number" : Return Double.Parse(text, CultureInfo.InvariantCulture)
                Case "Boolean" : Return text.Trim() = "1"
                Case "DateTime" : Return DateTime.Parse(text, CultureInfo.InvariantCulture)
                Case Else : Return text
            End Select
        End Function

        Public Sub Write(ByVal book As Workbook, ByVal path As String)
            Dim styleIds As New Dictionary(Of String, String)
            For Each ws As Worksheet In book.Worksheets.List
                For Each rd As RowData In ws.RowList
                    For Each cl As Cell In rd.Cells.Values
                        Dim key As String = StyleKey(cl)
                        If key <> "|0" AndAlso Not styleIds.ContainsKey(key) Then styleIds(key) = "s" & (styleIds.Count + 21)
                    Next
                Next
            Next
            Dim settings As New XmlWriterSettings With {.Indent = True, .Encoding = New Text.UTF8Encoding(False)}
            Using w As XmlWriter = XmlWriter.Create(path, settings)
                w.WriteStartDocument()
                w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
                w.WriteStartElement("Workbook", Ns)
                w.WriteAttributeString("xmlns", "ss", Nothing, Ns)
                w.WriteStartElement("Styles", Ns)
                For Each kv As KeyValuePair(Of String, String) In styleIds
                    Dim parts() As String = kv.Key.Split("|"c)
                    w.WriteStartElement("Style", Ns) : w.WriteAttributeString("ss", "ID", Ns, kv.Value)
                    If parts(1) <> "0" Then
                        w.WriteStartElement("Alignment", Ns)
                        ' Any alignment other than right or left, xlGeneral and justify included,
                        ' is written as Center. The format has its own values for those, such as
                        ' Justify.
                        w.WriteAttributeString("ss", "Horizontal", Ns, If(parts(1) = "-4152", "Right", If(parts(1) = "-4131", "Left", "Center")))
                        w.WriteEndElement()
                    End If
                    If parts(0) <> "" Then
                        w.WriteStartElement("NumberFormat", Ns) : w.WriteAttributeString("ss", "Format", Ns, parts(0)) : w.WriteEndElement()
                    End If
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
                For Each ws As Worksheet In book.Worksheets.List
                    w.WriteStartElement("Worksheet", Ns) : w.WriteAttributeString("ss", "Name", Ns, ws.Name)
                    w.WriteStartElement("Table", Ns)
                    Dim cols As New SortedSet(Of Integer)(ws.Widths.Keys)
                    cols.UnionWith(ws.HiddenCols)
                    For Each c As Integer In cols
                        w.WriteStartElement("Column", Ns)
                        w.WriteAttributeString("ss", "Index", Ns, c.ToString(CultureInfo.InvariantCulture))
                        If ws.HiddenCols.Contains(c) Then w.WriteAttributeString("ss", "Hidden", Ns, "1")
                        w.WriteAttributeString("ss", "Width", Ns, (ws.ColumnWidth(c) * PointsPerChar).ToString(CultureInfo.InvariantCulture))
                        w.WriteEndElement()
                    Next
                    For r As Integer = 1 To ws.RowList.Count
                        Dim rd As RowData = ws.RowList(r - 1)
                        If rd.Hidden OrElse rd.Cells.Count > 0 Then
                            w.WriteStartElement("Row", Ns)
                            w.WriteAttributeString("ss", "Index", Ns, r.ToString(CultureInfo.InvariantCulture))
                            If rd.Hidden Then w.WriteAttributeString("ss", "Hidden", Ns, "1")
                            Dim keys As New List(Of Integer)(rd.Cells.Keys)
                            keys.Sort()
                            For Each c As Integer In keys
                                Dim cl As Cell = rd.Cells(c)
                                w.WriteStartElement("Cell", Ns)
                                w.WriteAttributeString("ss", "Index", Ns, c.ToString(CultureInfo.InvariantCulture))
                                Dim sid As String = Nothing
                                If styleIds.TryGetValue(StyleKey(cl), sid) Then w.WriteAttributeString("ss", "StyleID", Ns, sid)
                                If Not Worksheet.IsBlank(cl.Value) Then
                                    w.WriteStartElement("Data", Ns)
                                    w.WriteAttributeString("ss", "Type", Ns, DataType(cl.Value))
                                    w.WriteString(DataText(cl.Value))
                                    w.WriteEndElement()
                                End If
                                w.WriteEndElement()
                            Next
                            w.WriteEndElement()
                        End If
                    Next
                    w.WriteEndElement() : w.WriteEndElement()
                Next
                w.WriteEndElement()
            End Using
        End Sub

        Private Function StyleKey(ByVal cl As Cell) As String
            Return cl.NumberFormat & "|" & cl.HorizontalAlignment.ToString(CultureInfo.InvariantCulture)
        End Function

        Private Function DataType(ByVal v As Object) As String
            If TypeOf v Is Boolean Then Return "Boolean"
            If TypeOf v Is DateTime Then Return "DateTime"
            If TypeOf v Is String Then Return "String"
            Return "Number"
        End Function

        Private Function DataText(ByVal v As Object) As String
            If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
            If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-ddTHH:mm:ss.fff", CultureInfo.InvariantCulture)
            If TypeOf v Is String Then Return CStr(v)
            Return Convert.ToDouble(v).ToString("R", CultureInfo.InvariantCulture)
        End Function
    End Module
End Namespace
