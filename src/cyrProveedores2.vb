''' <summary>
''' Wraps a Crystal report layout that is embedded in the assembly as a strongly typed ReportClass,
''' and pairs it with a component that hands out fresh copies of that report to Crystal's caching.
''' The report class answers the engine's questions about where its layout lives with fixed resource
''' names. It then exposes five sections and five parameter fields by position, not by name.
''' CachedcyrProveedores2 answers the ICachedReport contract with constants, and whenever a report
''' is needed it builds a new cyrProveedores2 that shares its own Site. Because every accessor
''' indexes by position, the order of sections and parameters in the .rpt must match the properties
''' here.
''' </summary>
Public Class cyrProveedores2
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' Short name of the embedded .rpt. The setter discards whatever is assigned, so this name
    ''' cannot be redirected at run time, only by overriding.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "cyrProveedores2.rpt"
        End Get
        Set(ByVal Value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Fixed at True. As with the other overridden properties, assignments are silently dropped.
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
    ''' Manifest name the layout is loaded from: the prefix MiviRel, a dot, then the file name,
    ''' which is the form an embedded resource takes in the manifest. Renaming or moving the .rpt
    ''' without updating this string leaves the report with nothing to load.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "MiviRel.cyrProveedores2.rpt"
        End Get
        Set(ByVal Value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Sections are fetched by zero-based position, so Section1 is index 0 and Section5 is index 4.
    ''' A layout with fewer than five sections makes the higher accessors fail. The two attributes
    ''' keep these properties out of the property grid and out of designer serialization.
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
    ''' Parameters are also positional: NombreEmpresa is field 0 and NomSel is field 4. Inserting or
    ''' reordering a parameter in the layout silently shifts which field each property returns.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Parameter_NombreEmpresa() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Parameter_Gpo() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Parameter_NomGpo() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Parameter_Sel() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Parameter_NomSel() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property
End Class

''' <summary>
''' Component through which the ICachedReport contract obtains this report. The attribute gives it
''' the report icon in the toolbox, read from the assembly that holds ExportOptions.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>
Public Class CachedcyrProveedores2
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    ''' <summary>
    ''' Always reports cacheable. The setter ignores its value, so caching can only be turned off by
    ''' overriding this property.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Cached copies never share database logon information, and assigning True has no effect.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Uses the library's default timeout constant; any assigned TimeSpan is discarded.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
        End Set
    End Property

    ''' <summary>
    ''' Builds a new report on every call instead of reusing one, so each cache entry owns its own
    ''' ReportDocument.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As cyrProveedores2 = New cyrProveedores2
        ' Copying Site places the report in the same container as this component, so it reaches
        ' the same services through that site. When this component has no site, the report gets
        ' none either.
        rpt.Site = Me.Site
        Return rpt
    End Function

    ''' <summary>
    ''' The request argument is never read. Returning Nothing leaves key selection to the default.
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
