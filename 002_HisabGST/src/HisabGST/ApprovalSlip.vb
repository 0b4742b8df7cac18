' Binds a Crystal Reports layout embedded as a resource to a strongly typed report class, so
' callers can load it, reach its sections and set its parameters without string lookups. The
' resource-name overrides tell the ReportClass base which embedded layout to load. The section and
' parameter properties each return an item by its zero-based position in the loaded definition.
' Their values depend on the order of items inside the layout file, not on the names shown here.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine

Namespace HisabGST
Public Class ApprovalSlip
    Inherits ReportClass

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The setter discards any assignment, so the report always resolves to this one layout
    ''' whatever a caller or designer writes.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "ApprovalSlip.rpt"
        End Get
        Set(ByVal value As String)
        ' do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always reports True, and assignments are ignored like the resource-name setters.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        ' do nothing
        End Set
    End Property

    ''' <summary>
    ''' The base class uses this qualified name to locate the embedded resource; it must match the
    ''' resource's manifest name or loading the layout fails.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "BraraNo.ApprovalSlip.rpt"
        End Get
        Set(ByVal value As String)
        ' do nothing
        End Set
    End Property

    ' Summary:
    '     Returns the Section of Section1.
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As Section
        Get
            ' Sections are indexed from zero, so Section1 is Sections(0) and Section5 is
            ' Sections(4); the layout must contain at least five sections for every accessor to
            ' resolve.
            Return ReportDefinition.Sections(0)
        End Get
    End Property

    ' Summary:
    '     Returns the Section of Section2.
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As Section
        Get
            Return ReportDefinition.Sections(1)
        End Get
    End Property

    ' Summary:
    '     Returns the Section of Section3.
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As Section
        Get
            Return ReportDefinition.Sections(2)
        End Get
    End Property

    ' Summary:
    '     Returns the Section of Section4.
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As Section
        Get
            Return ReportDefinition.Sections(3)
        End Get
    End Property

    ' Summary:
    '     Returns the Section of Section5.
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As Section
        Get
            Return ReportDefinition.Sections(4)
        End Get
    End Property

    ''' <summary>
    ''' Browsable(False) hides this property from the designer's property grid, and Hidden keeps the
    ''' designer from serializing it. It binds by position, so index 0 must stay the CompanyAddress2
    ''' parameter.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_CompanyAddress2() As CrystalDecisions.Shared.IParameterField
        Get
            Return DataDefinition.ParameterFields(0)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_CompanyAddress3() As CrystalDecisions.Shared.IParameterField
        Get
            Return DataDefinition.ParameterFields(1)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_CompanyDlNo() As CrystalDecisions.Shared.IParameterField
        Get
            Return DataDefinition.ParameterFields(2)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_CompanyRegNo() As CrystalDecisions.Shared.IParameterField
        Get
            Return DataDefinition.ParameterFields(3)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_CompanyGSTN() As CrystalDecisions.Shared.IParameterField
        Get
            Return DataDefinition.ParameterFields(4)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_pBmpPath() As CrystalDecisions.Shared.IParameterField
        Get
            ' Parameter field index 5 in the layout's declared parameter order.
            Return DataDefinition.ParameterFields(5)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_n2kd() As CrystalDecisions.Shared.IParameterField
        Get
            ' The last accessor uses index 6, so the layout must declare at least seven parameter
            ' fields in this order.
            Return DataDefinition.ParameterFields(6)
        End Get
    End Property
End Class
End Namespace
