' Stand-in for ComponentOne C1Report (C1.C1Report.C1Report): loads a report definition, takes field
' texts, pictures, sub-reports and a record set, and renders them plainly into a PrintDocument.
' Definition file, plainest form:
'   <Reports><Report Name="Main"><Header><Field Name="txtTitle" Text="..."/></Header><Detail>...</Detail></Report></Reports>

Imports System.ComponentModel
Imports System.Drawing.Printing

Public Class Field
    Public Property Name As String = ""
    Public Property Text As String = ""
    Public Property Visible As Boolean = True
    Public Property Picture As Object
    Public Property Subreport As C1Report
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
                For Each f As XElement In el.Elements("Field")
                    pair.Value.Fields(CStr(f.Attribute("Name"))).Text = If(CStr(f.Attribute("Text")), "")
                Next
            Next
        End Set
    End Property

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
        If table IsNot Nothing Then
            lines.Add(String.Join(ControlChars.Tab, From c As DataColumn In table.Columns Select c.ColumnName))
            For Each r As DataRow In table.Rows
                lines.Add(String.Join(ControlChars.Tab, From v As Object In r.ItemArray Select CStr(If(IsDBNull(v), "", v))))
            Next
        End If
        AddFields(lines, Sections.Detail)
        AddFields(lines, Sections.Footer)
    End Sub

    Private Shared Sub AddFields(ByVal lines As List(Of Object), ByVal s As Section)
        For Each f As Field In s.Fields.All
            If Not f.Visible Then Continue For
            If f.Subreport IsNot Nothing Then
                f.Subreport.AddTo(lines)
            ElseIf TypeOf f.Picture Is Image Then
                lines.Add(f.Picture)
            ElseIf f.Text <> "" Then
                lines.Add(f.Text)
            End If
        Next
    End Sub

    Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim y As Single = e.MarginBounds.Top
        Dim font As New Font("Arial", 9)
        While _next < _lines.Count
            Dim item As Object = _lines(_next)
            If TypeOf item Is Font Then
                font = CType(item, Font)
            ElseIf TypeOf item Is Image Then
                Dim img As Image = CType(item, Image)
                Dim w As Single = Math.Min(e.MarginBounds.Width, img.Width)
                Dim h As Single = img.Height * w / img.Width
                If y + h > e.MarginBounds.Bottom AndAlso y > e.MarginBounds.Top Then Exit While
                e.Graphics.DrawImage(img, e.MarginBounds.Left, y, w, h)
                y += h + 4
            Else
                Dim h As Single = font.GetHeight(e.Graphics)
                If y + h > e.MarginBounds.Bottom Then Exit While
                Dim x As Single = e.MarginBounds.Left
                For Each cell As String In CStr(item).Split(ControlChars.Tab)
                    e.Graphics.DrawString(cell, font, Brushes.Black, x, y)
                    x += Math.Max(e.Graphics.MeasureString(cell, font).Width + 12, 100)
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
