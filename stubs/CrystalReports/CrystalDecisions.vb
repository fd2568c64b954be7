' Stand-in for SAP Crystal Reports (CrystalDecisions.*): report documents whose sections hold named
' text objects and a data source, the cached-report interface, and a viewer that lists what the report holds.

Imports System.ComponentModel

Namespace CrystalReports.Engine

    Public Class ObjectFormat
        Public Property EnableSuppress As Boolean
    End Class

    Public Class ReportObject
        Public Property Name As String = ""
        Public ReadOnly Property ObjectFormat As New ObjectFormat
    End Class

    Public Class TextObject
        Inherits ReportObject
        Public Property Text As String = ""
    End Class

    ' An object named here but not yet in the section is made (as a text object) on first use.
    Public Class ReportObjects
        Friend ReadOnly All As New List(Of ReportObject)

        Default Public ReadOnly Property Item(ByVal name As String) As ReportObject
            Get
                Dim o As ReportObject = All.Find(Function(x) x.Name = name)
                If o Is Nothing Then
                    o = New TextObject With {.Name = name}
                    All.Add(o)
                End If
                Return o
            End Get
        End Property
    End Class

    Public Class Section
        Public ReadOnly Property ReportObjects As New ReportObjects
    End Class

    Public Class Sections
        Friend ReadOnly All As New List(Of Section)

        ''' <summary>
        ''' An index past the last section adds empty sections up to it, so any index gives a
        ''' section; the real collection holds only the sections the report defines.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As Section
            Get
                While All.Count <= index
                    All.Add(New Section)
                End While
                Return All(index)
            End Get
        End Property
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New Sections
    End Class

    Public Class ReportDocument
        Inherits Component

        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public Property DataSource As Object

        ''' <summary>
        ''' Only keeps the object for the viewer to read, where Crystal Reports loads the data into
        ''' the report's tables.
        ''' </summary>
        Public Sub SetDataSource(ByVal dataSet As Object)
            DataSource = dataSet
        End Sub
    End Class

    ' Base of the designer-made report classes; the .rpt resource they name is not read.
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String = ""
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String = ""
    End Class

End Namespace

Namespace [Shared]

    Public Class ExportOptions
    End Class

    Public Class RequestContext
    End Class

End Namespace

Namespace ReportSource

    Public Interface ICachedReport
        Function CreateReport() As CrystalReports.Engine.ReportDocument
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function GetCustomizedCacheKey(ByVal request As [Shared].RequestContext) As String
    End Interface

    Public NotInheritable Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromMinutes(360)
    End Class

End Namespace

Namespace Windows.Forms

    ''' <summary>
    ''' Only None is defined here; the real enum also has group-tree and parameter-panel views.
    ''' </summary>
    Public Enum ToolPanelViewType
        None
    End Enum

    ' Shows the shown report's visible text objects and the data rows of its table or data set as plain lines.
    Public Class CrystalReportViewer
        Inherits Global.System.Windows.Forms.Control

        Private _source As Object

        Public Property ActiveViewIndex As Integer
        Public Property ToolPanelView As ToolPanelViewType
        ''' <summary>
        ''' Both formulas are stored but never applied: the viewer draws every row, where Crystal
        ''' Reports filters records by them.
        ''' </summary>
        Public Property SelectionFormula As String = ""
        Public Property ViewTimeSelectionFormula As String = ""
        Public Property BorderStyle As Global.System.Windows.Forms.BorderStyle

        Public Property ReportSource As Object
            Get
                Return _source
            End Get
            Set(ByVal value As Object)
                _source = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As Global.System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            Dim doc As CrystalReports.Engine.ReportDocument = TryCast(_source, CrystalReports.Engine.ReportDocument)
            If doc Is Nothing Then Return
            Dim lines As New List(Of String)
            For Each s As CrystalReports.Engine.Section In doc.ReportDefinition.Sections.All
                For Each o As CrystalReports.Engine.ReportObject In s.ReportObjects.All
                    If TypeOf o Is CrystalReports.Engine.TextObject AndAlso Not o.ObjectFormat.EnableSuppress Then lines.Add(CType(o, CrystalReports.Engine.TextObject).Text)
                Next
            Next
            Dim ds As DataSet = TryCast(doc.DataSource, DataSet)
            For Each table As DataTable In If(ds IsNot Nothing, CType(ds.Tables, IEnumerable), {TryCast(doc.DataSource, DataTable)})
                If table IsNot Nothing Then
                    For Each r As DataRow In table.Rows
                        lines.Add(String.Join("  ", r.ItemArray))
                    Next
                End If
            Next
            Dim y As Single = 4
            For Each l As String In lines
                e.Graphics.DrawString(l, Font, SystemBrushes.ControlText, 4, y)
                y += Font.GetHeight(e.Graphics) + 2
            Next
        End Sub
    End Class

End Namespace
