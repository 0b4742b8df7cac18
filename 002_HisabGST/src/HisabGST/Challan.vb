' Binds the Challan.rpt layout embedded in the assembly to a strongly typed report class, so code
' can create it with New and read its sections and parameters by name. The base ReportClass finds
' the layout through the resource name properties. The Section and Parameter accessors then index
' into ReportDefinition and DataDefinition by fixed position. These accessors stay correct only
' while the .rpt keeps the same order of sections and parameters. CachedChallan creates instances
' of this class for cached viewing.
Namespace HisabGST
Public Class Challan
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' This is the short file name of the layout. The setter ignores writes, so the name cannot be
    ''' redirected at run time.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "Challan.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Fixed at True, and the empty setter means callers cannot switch it off.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' This is the namespace-qualified manifest resource name, made of HisabGST plus the file name.
    ''' If the .rpt is moved into a folder or the namespace changes, this string must be updated to
    ''' the new manifest name.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "HisabGST.Challan.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Browsable(False) and the Hidden serialization setting keep these accessors out of the
    ''' property grid and out of designer-written code. Section1 reads index 0, the first section in
    ''' the layout.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 4 is the fifth and highest section reached by these accessors. Any sections
            ' beyond it in the layout have no named accessor.
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    ''' <summary>
    ''' Parameters are mapped by position, the same way as sections: CompanyAddress2 is
    ''' ParameterFields(0), CompanyAddress3 is 1, and so on up to n2kd at 6.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
        System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_CompanyAddress2() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
        System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_CompanyAddress3() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
        System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_CompanyDlNo() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
        System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_CompanyRegNo() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
        System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_CompanyGSTN() As CrystalDecisions.Shared.IParameterField
        Get
            ' For example, Parameter_CompanyGSTN reads ParameterFields(4), the fifth parameter.
            ' Adding a parameter earlier in the .rpt would shift this accessor onto a different
            ' field.
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
        System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_pBmpPath() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(5)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
        System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_n2kd() As CrystalDecisions.Shared.IParameterField
        Get
            ' This is the last index used. The seven parameter accessors and their order must
            ' match the parameters defined in Challan.rpt.
            Return Me.DataDefinition.ParameterFields(6)
        End Get
    End Property


End Class
End Namespace
