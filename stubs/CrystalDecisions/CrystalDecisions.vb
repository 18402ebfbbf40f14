' Stand-in for the Crystal Reports runtime (CrystalDecisions.*), which cannot be had on this machine.
' It holds only the types and members that MiviRel's report classes and frmChp_ImpReportes call.
' No .rpt design is read or rebuilt: a report keeps its data source and its parameter values, and
' the viewer shows the report's name, each parameter with its value and the rows in a plain grid.

Namespace CrystalDecisions.Shared

    Public Interface IParameterField
    End Interface

    Public Class RequestContext
    End Class

    Public Class ExportOptions
    End Class

End Namespace

Namespace CrystalDecisions.ReportSource

    Public Interface ICachedReport
        Property IsCacheable() As Boolean
        Property ShareDBLogonInfo() As Boolean
        Property CacheTimeOut() As System.TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As System.TimeSpan = System.TimeSpan.FromHours(6)
    End Class

End Namespace

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Inherits System.ComponentModel.Component

        Private mReportDefinition As New ReportDefinition
        Private mDataDefinition As New DataDefinition
        Friend mDatos As System.Data.DataTable

        ' Each Parameter_X property of the report class names the parameter at its index.
        Public Sub New()
            For Each prop As System.Reflection.PropertyInfo In Me.GetType().GetProperties()
                If prop.Name.StartsWith("Parameter_") Then CType(prop.GetValue(Me, Nothing), ParameterFieldDefinition).Name = prop.Name.Substring(10)
            Next
        End Sub

        Public Sub SetDataSource(ByVal dataTable As System.Data.DataTable)
            mDatos = dataTable
        End Sub

        Public Sub SetParameterValue(ByVal name As String, ByVal val As Object)
            Dim par As ParameterFieldDefinition = mDataDefinition.ParameterFields.mLista.Find(Function(p) p.Name = name)
            If par Is Nothing Then Throw New System.ArgumentException("Invalid parameter name: " & name)
            par.Valor = val
        End Sub

        Public Overridable Property ResourceName() As String
        Public Overridable Property NewGenerator() As Boolean
        Public Overridable Property FullResourceName() As String

        Public ReadOnly Property ReportDefinition() As ReportDefinition
            Get
                Return mReportDefinition
            End Get
        End Property

        Public ReadOnly Property DataDefinition() As DataDefinition
            Get
                Return mDataDefinition
            End Get
        End Property
    End Class

    Public Class ReportClass
        Inherits ReportDocument
    End Class

    Public Class ReportDefinition
        Public ReadOnly Sections As New Sections
    End Class

    Public Class Sections
        Private mLista As New System.Collections.Generic.List(Of Section)

        Default Public ReadOnly Property Item(ByVal index As Integer) As Section
            Get
                ' An index past the end appends blank sections until that index exists. Crystal
                ' Reports instead throws for an out-of-range index.
                While mLista.Count <= index
                    mLista.Add(New Section)
                End While
                Return mLista(index)
            End Get
        End Property
    End Class

    Public Class Section
    End Class

    Public Class DataDefinition
        Public ReadOnly ParameterFields As New ParameterFieldDefinitions
    End Class

    Public Class ParameterFieldDefinitions
        Friend mLista As New System.Collections.Generic.List(Of ParameterFieldDefinition)

        Default Public ReadOnly Property Item(ByVal index As Integer) As ParameterFieldDefinition
            Get
                ' Here too, an index past the end appends new definitions instead of throwing as
                ' Crystal Reports does.
                While mLista.Count <= index
                    mLista.Add(New ParameterFieldDefinition)
                End While
                Return mLista(index)
            End Get
        End Property
    End Class

    Public Class ParameterFieldDefinition
        Implements CrystalDecisions.Shared.IParameterField
        Friend Name As String
        Friend Valor As Object
    End Class

End Namespace

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.Control

        Private mReportSource As Object
        Private lblReporte As New System.Windows.Forms.Label With {.Dock = System.Windows.Forms.DockStyle.Top, .AutoSize = True}
        Private grdReporte As New System.Windows.Forms.DataGrid With {.Dock = System.Windows.Forms.DockStyle.Fill, .ReadOnly = True}

        Public Sub New()
            Controls.Add(grdReporte)
            Controls.Add(lblReporte)
        End Sub

        Public Property ReportSource() As Object
            Get
                Return mReportSource
            End Get
            Set(ByVal value As Object)
                mReportSource = value
                ' Only a ReportDocument is accepted here. A report file path, which the Crystal
                ' Reports viewer takes as its source, fails this conversion. No layout is
                ' rendered; the viewer shows only the name, the parameters and the data table.
                Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument = value
                Dim strTexto As String = rpt.ResourceName
                For Each par As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinition In rpt.DataDefinition.ParameterFields.mLista
                    strTexto &= vbCrLf & par.Name & ": " & par.Valor
                Next
                lblReporte.Text = strTexto
                grdReporte.DataSource = rpt.mDatos
            End Set
        End Property
    End Class

End Namespace
