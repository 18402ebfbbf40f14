' Lista de cheques (modRep 4, y 13 sin la columna del concepto) sobre cyrCheques.rpt.
Public Class cyrCheques
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' This is the short resource name of the report layout. The setter ignores assignments, so the
    ''' value stays fixed.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "cyrCheques.rpt"
        End Get
        Set(ByVal Value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns True, and assignments are discarded.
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
    ''' This qualified name must match the name under which cyrCheques.rpt is embedded, because the
    ''' layout is loaded by it.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "MiviRel.cyrCheques.rpt"
        End Get
        Set(ByVal Value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Hidden and non-browsable, so the designer neither serializes the property nor shows it in
    ''' the property grid.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Section1() As Global.CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Sections are taken by position, from Section1 at index 0 to Section5 at index 4.
            ' Reordering the sections in the .rpt changes what each property returns.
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
            ' Section5 uses index 4, so the loaded layout needs at least five sections for it to
            ' resolve.
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    ''' <summary>
    ''' Parameter fields are positional too: Titulo is index 0, then Fecha1 is 1, Fecha2 is 2 and
    ''' Banco is 3. These properties match only while the .rpt keeps that order.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Parameter_Titulo() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Parameter_Fecha1() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Parameter_Fecha2() As CrystalDecisions.Shared.IParameterField
        Get
            ' Fecha2 is index 2, right after Fecha1, so swapping the two in the layout swaps which
            ' date each property returns.
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.[Hidden]), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Parameter_Banco() As CrystalDecisions.Shared.IParameterField
        Get
            ' This is the highest index used here, so the loaded report needs at least four
            ' parameter fields for all four properties to resolve.
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property

End Class
