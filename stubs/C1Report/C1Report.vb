' Stand-in for ComponentOne C1Report (C1.C1Report.C1Report): loads a report definition, takes field
' texts, pictures, sub-reports and a record set, and renders them plainly into a PrintDocument.
' Definition file, plainest form:
'   <Reports><Report Name="Main"><Header><Field Name="txtTitle" Text="..."/></Header><Detail>...</Detail></Report></Reports>
' A field's Label is printed before its text. A Calculated field's Text names a column of the record set: those of
' Detail are the table's columns (else it shows every column), those of a <Group GroupBy="column"> print above the
' rows each time that column's value changes.

Imports System.ComponentModel
Imports System.Drawing.Printing

Public Class Field
    Public Property Name As String = ""
    Public Property Text As String = ""
    Public Property Visible As Boolean = True
    Public Property Picture As Object
    Public Property Subreport As C1Report
    Friend Property Label As String = ""
    Friend Property Calculated As Boolean
End Class

' A field named here but not in the definition is made on first use.
Public Class FieldCollection
    Private ReadOnly _fields As New List(Of Field)

    Default Public ReadOnly Property Item(ByVal name As String) As Field
        Get
            Dim f As Field = _fields.Find(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
            If f Is Nothing Then
                f = New Field With {.Name = name}
                _fields.Add(f)
            End If
            Return f
        End Get
    End Property

    Friend ReadOnly Property All As List(Of Field)
        Get
            Return _fields
        End Get
    End Property
End Class

Public Class Section
    Public ReadOnly Property Fields As New FieldCollection
End Class

Public Class SectionCollection
    Public ReadOnly Property Header As New Section
    Public ReadOnly Property Detail As New Section
    Public ReadOnly Property Footer As New Section
End Class

Public Class DataSource
    Public Property Recordset As Object
End Class

Public Class C1Report
    Inherits Component
    Implements ISupportInitialize

    Private _definition As String = ""
    Private _document As PrintDocument
    Private ReadOnly _lines As New List(Of Object)
    Private _next As Integer
    Private ReadOnly _groups As New List(Of KeyValuePair(Of String, Section))

    Public Property ReportName As String = ""
    Public ReadOnly Property Sections As New SectionCollection
    Public ReadOnly Property DataSource As New DataSource

    ' The XML of one <Report>; setting it takes its fields.
    Public Property ReportDefinition As String
        Get
            Return _definition
        End Get
        Set(ByVal value As String)
            _definition = value
            If String.IsNullOrEmpty(value) Then Return
            Dim rpt As XElement = XElement.Parse(value)
            ReportName = If(CStr(rpt.Attribute("Name")), ReportName)
            For Each pair As KeyValuePair(Of String, Section) In {New KeyValuePair(Of String, Section)("Header", Sections.Header),
                    New KeyValuePair(Of String, Section)("Detail", Sections.Detail), New KeyValuePair(Of String, Section)("Footer", Sections.Footer)}
                Dim el As XElement = rpt.Element(pair.Key)
                If el Is Nothing Then Continue For
                ReadFields(el, pair.Value)
            Next
            _groups.Clear()
            For Each el As XElement In rpt.Elements("Group")
                _groups.Add(New KeyValuePair(Of String, Section)(CStr(el.Attribute("GroupBy")), New Section))
                ReadFields(el, _groups.Last().Value)
            Next
        End Set
    End Property

    Private Shared Sub ReadFields(ByVal el As XElement, ByVal s As Section)
        ' Only each Field's Name, Text, Label and Calculated attributes are read. The positions,
        ' sizes and fonts that a C1Report definition gives its fields are dropped, and each field
        ' prints on its own line in section order.
        For Each f As XElement In el.Elements("Field")
            With s.Fields(CStr(f.Attribute("Name")))
                .Text = If(CStr(f.Attribute("Text")), "")
                .Label = If(CStr(f.Attribute("Label")), "")
                .Calculated = CStr(f.Attribute("Calculated")) = "True"
            End With
        Next
    End Sub

    Public Sub Load(ByVal fileName As String, ByVal reportName As String)
        Dim doc As XDocument = XDocument.Load(fileName)
        Dim rpt As XElement = doc.Descendants("Report").FirstOrDefault(Function(r) CStr(r.Attribute("Name")) = reportName)
        If rpt Is Nothing Then Throw New ArgumentException("Report '" & reportName & "' not found in " & fileName)
        ReportDefinition = rpt.ToString()
    End Sub

    ' Lays the report out as lines: name, header fields, the record set as a table, detail fields, footer.
    Public Sub Render()
        _lines.Clear()
        AddTo(_lines)
        _document = New PrintDocument With {.DocumentName = ReportName}
        AddHandler _document.BeginPrint, Sub() _next = 0
        AddHandler _document.PrintPage, AddressOf PrintPage
    End Sub

    Private Sub AddTo(ByVal lines As List(Of Object))
        lines.Add(New Font("Arial", 12, FontStyle.Bold))
        lines.Add(ReportName)
        lines.Add(New Font("Arial", 9))
        AddFields(lines, Sections.Header)
        Dim table As DataTable = If(TypeOf DataSource.Recordset Is DataView, CType(DataSource.Recordset, DataView).ToTable(), TryCast(DataSource.Recordset, DataTable))
        Dim columns As List(Of Field) = Sections.Detail.Fields.All.FindAll(Function(f) f.Calculated)
        If table IsNot Nothing AndAlso columns.Count = 0 Then
            lines.Add(String.Join(ControlChars.Tab, From c As DataColumn In table.Columns Select c.ColumnName))
            For Each r As DataRow In table.Rows
                lines.Add(String.Join(ControlChars.Tab, From v As Object In r.ItemArray Select CStr(If(IsDBNull(v), "", v))))
            Next
        ElseIf table IsNot Nothing Then
            Dim last As DataRow = Nothing
            For Each r As DataRow In table.Rows
                Dim changed As Boolean = last Is Nothing
                For Each g As KeyValuePair(Of String, Section) In _groups
                    changed = changed OrElse Not Equals(r(g.Key), last(g.Key))
                    If changed Then
                        AddRow(lines, g.Value.Fields.All, Nothing)
                        AddRow(lines, g.Value.Fields.All, r)
                    End If
                Next
                If changed Then AddRow(lines, columns, Nothing)
                AddRow(lines, columns, r)
                last = r
            Next
        End If
        AddFields(lines, Sections.Detail)
        AddFields(lines, Sections.Footer)
    End Sub

    ' One line of the fields' values in the record, or (bold) of their labels.
    Private Shared Sub AddRow(ByVal lines As List(Of Object), ByVal fields As List(Of Field), ByVal r As DataRow)
        If r Is Nothing AndAlso Not fields.Exists(Function(f) f.Label <> "") Then Return
        lines.Add(New Font("Arial", 9, If(r Is Nothing, FontStyle.Bold, FontStyle.Regular)))
        lines.Add(String.Join(ControlChars.Tab, From f As Field In fields Select If(r Is Nothing, f.Label, CStr(If(IsDBNull(r(f.Text)), "", r(f.Text))))))
        lines.Add(New Font("Arial", 9))
    End Sub

    Private Shared Sub AddFields(ByVal lines As List(Of Object), ByVal s As Section)
        For Each f As Field In s.Fields.All
            If Not f.Visible OrElse f.Calculated Then Continue For
            If f.Subreport IsNot Nothing Then
                f.Subreport.AddTo(lines)
            ElseIf TypeOf f.Picture Is Image Then
                lines.Add(f.Picture)
            ElseIf f.Label <> "" Then
                lines.Add(f.Label & ": " & f.Text)
            ElseIf f.Text <> "" Then
                lines.Add(f.Text)
            End If
        Next
    End Sub

    ' Laid out in points: Mono places text on a printed page as if 1/100 inch were a point, the rest in 1/100 inch.
    Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        e.Graphics.PageUnit = GraphicsUnit.Point
        Dim page As New RectangleF(e.MarginBounds.X * 0.72F, e.MarginBounds.Y * 0.72F, e.MarginBounds.Width * 0.72F, e.MarginBounds.Height * 0.72F)
        Dim y As Single = page.Top
        Dim font As New Font("Arial", 9)
        While _next < _lines.Count
            Dim item As Object = _lines(_next)
            If TypeOf item Is Font Then
                font = CType(item, Font)
            ElseIf TypeOf item Is Image Then
                Dim img As Image = CType(item, Image)
                Dim w As Single = Math.Min(page.Width, img.Width)
                Dim h As Single = img.Height * w / img.Width
                If y + h > page.Bottom AndAlso y > page.Top Then Exit While
                e.Graphics.DrawImage(img, page.Left, y, w, h)
                y += h + 4
            Else
                ' The cells share the page's width, each wrapped within its share.
                Dim cells() As String = CStr(item).Split(ControlChars.Tab)
                Dim w As Single = page.Width / cells.Length
                Dim h As Single = cells.Max(Function(c) e.Graphics.MeasureString(c, font, CInt(w) - 4).Height)
                If y + h > page.Bottom AndAlso y > page.Top Then Exit While
                For i As Integer = 0 To cells.Length - 1
                    e.Graphics.DrawString(cells(i), font, Brushes.Black, New RectangleF(page.Left + i * w, y, w - 4, h))
                Next
                y += h
            End If
            _next += 1
        End While
        e.HasMorePages = _next < _lines.Count
    End Sub

    ' The rendered report; Nothing before Render.
    Public ReadOnly Property Document As PrintDocument
        Get
            Return _document
        End Get
    End Property

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class
