' Stand-in for Crystal Reports (a report renderer), with only the members TelnoRia uses. A report
' is the rows of its data source, in the order and filter of that source, and its parameter
' values. CrystalReportViewer shows them as text; PrintReport writes the same text to a file in
' the folder of the appSettings key "ReportPrinterFolder" (the system's temp folder when unset),
' the stand-in for a printer.

Namespace CrystalDecisions.Shared

    Public Class ParameterDiscreteValue
        Public Property Value As Object
    End Class

    Public Class ParameterValues
        Inherits List(Of ParameterDiscreteValue)
    End Class

End Namespace

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument

        Private m_source As Object
        Public ReadOnly Property DataDefinition As New DataDefinition

        ''' <summary>Fails, as the real one does, when the report file is missing.</summary>
        Public Sub Load(ByVal filename As String)
            If Not IO.File.Exists(filename) Then Throw New IO.FileNotFoundException("Load report failed: " & filename, filename)
        End Sub

        Public Sub SetDataSource(ByVal dataSource As Object)
            m_source = dataSource
        End Sub

        ''' <summary>The parameter values, then one line a row of the data source as it stands.</summary>
        Friend Function Render() As String()
            Dim lines As New List(Of String)
            For Each field As ParameterFieldDefinition In DataDefinition.ParameterFields.Fields
                lines.AddRange(field.Values.Select(Function(v) Convert.ToString(v.Value)))
            Next
            Dim rows As IEnumerable = If(TypeOf m_source Is DataTable, CType(m_source, DataTable).DefaultView, TryCast(m_source, IEnumerable))
            If rows IsNot Nothing Then
                For Each row As Object In rows
                    Dim values As Object() = If(TypeOf row Is DataRowView, CType(row, DataRowView).Row.ItemArray, {row})
                    lines.Add(String.Join(" | ", values.Select(Function(v) Convert.ToString(v))))
                Next
            End If
            Return lines.ToArray()
        End Function

    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New ParameterFieldDefinitions
    End Class

    Public Class ParameterFieldDefinitions

        Friend ReadOnly Fields As New List(Of ParameterFieldDefinition)

        Default Public ReadOnly Property Item(ByVal name As String) As ParameterFieldDefinition
            Get
                Dim field As ParameterFieldDefinition = Fields.FirstOrDefault(Function(f) f.Name = name)
                If field Is Nothing Then
                    field = New ParameterFieldDefinition With {.Name = name}
                    Fields.Add(field)
                End If
                Return field
            End Get
        End Property

    End Class

    Public Class ParameterFieldDefinition

        Friend Name As String
        Friend Values As New CrystalDecisions.Shared.ParameterValues

        Public ReadOnly Property CurrentValues As CrystalDecisions.Shared.ParameterValues
            Get
                Dim copy As New CrystalDecisions.Shared.ParameterValues
                copy.AddRange(Values)
                Return copy
            End Get
        End Property

        Public Sub ApplyCurrentValues(ByVal values As CrystalDecisions.Shared.ParameterValues)
            Me.Values = values
        End Sub

    End Class

End Namespace

Namespace CrystalDecisions.Windows.Forms

    Public Enum ToolPanelViewType
        None
        GroupTree
        ParameterPanel
    End Enum

    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly m_txtReport As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .WordWrap = False}

        Public Property ActiveViewIndex As Integer
        Public Property SelectionFormula As String
        Public Property ViewTimeSelectionFormula As String
        Public Property ToolPanelView As ToolPanelViewType
        Public Property ReportSource As Object

        Public Sub New()
            Controls.Add(m_txtReport)
        End Sub

        ''' <summary>Shows the report's parameter values and rows.</summary>
        Public Overrides Sub Refresh()
            Dim report As CrystalDecisions.CrystalReports.Engine.ReportDocument = TryCast(ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
            m_txtReport.Lines = If(report Is Nothing, New String() {}, report.Render())
            MyBase.Refresh()
        End Sub

        Public Sub Zoom(ByVal zoomLevel As Integer)
            m_txtReport.Font = New Drawing.Font(m_txtReport.Font.FontFamily, 8.25F * zoomLevel / 100)
        End Sub

        Public Sub PrintReport()
            Dim folder As String = System.Configuration.ConfigurationManager.AppSettings("ReportPrinterFolder")
            If String.IsNullOrEmpty(folder) Then folder = IO.Path.GetTempPath()
            IO.Directory.CreateDirectory(folder)
            IO.File.WriteAllLines(IO.Path.Combine(folder, "report-" & Date.Now.ToString("yyyyMMdd-HHmmss-fff") & ".txt"), m_txtReport.Lines)
        End Sub

    End Class

End Namespace
