''' <summary>
''' Wraps an embedded Crystal layout as a typed report with five positional section accessors and
''' two positional parameter accessors. It also supplies a caching component that creates a new copy
''' of the report on demand. The report finds its layout through fixed resource names.
''' CachedcyrRepUsuarios reports constant caching settings and sites each new cyrRepUsuarios the
''' same as itself, so the two classes work as one report plus its factory.
''' </summary>
Public Class cyrRepUsuarios
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' Fixed short name of the .rpt; the setter does nothing.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "cyrRepUsuarios.rpt"
        End Get
        Set(ByVal Value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always True; values assigned here are thrown away.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Manifest name used to load the layout, formed from MiviRel and the file name. It must change
    ''' together with the embedded file's name or location.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "MiviRel.cyrRepUsuarios.rpt"
        End Get
        Set(ByVal Value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Sections are read by zero-based index, from Section1 at 0 to Section5 at 4. The attributes
    ''' hide each accessor from the property grid and from designer serialization.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Section1() As Global.CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Section2() As Global.CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Section3() As Global.CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Section4() As Global.CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Section5() As Global.CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    ''' <summary>
    ''' NombreEmpresa is parameter 0 and RangoFechas is parameter 1. Any change to parameter order
    ''' in the layout changes what these return.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Parameter_NombreEmpresa() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Parameter_RangoFechas() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property

End Class

''' <summary>
''' Component exposing cyrRepUsuarios through ICachedReport, with the report toolbox icon.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>
Public Class CachedcyrRepUsuarios
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    ''' <summary>
    ''' Caching is always reported as allowed, and the setter cannot change that.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Logon information is not shared between cached copies; the setter is a no-op.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Returns the library's default timeout regardless of any assignment.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
        End Set
    End Property

    ''' <summary>
    ''' A new report is created per call, so each cache entry has its own document.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As cyrRepUsuarios = New cyrRepUsuarios
        ' Shares this component's Site, and so its container, with the new report.
        rpt.Site = Me.Site
        Return rpt
    End Function

    ''' <summary>
    ''' The request is unused; Nothing means the default cache key applies.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        'The default cache key maintained by ReportSource
        'will be used if key is set to nothing
        'If you want to control what to cache against, set 
        'key to a string that uniquely identifies 
        'this report invocation and can be reproduced for 
        'subsequent invocations with the same inputs.

        Return key
    End Function
End Class
