Imports HisabSys.SystemData
Imports HisabSys.BusinessData ' for Options
Namespace HisabSys
''' <summary>
''' Structure to hold the Crystal Report View Attributes
''' </summary>
Public Structure sCrystalAttribs
    ''' <summary>
    ''' Crystal Report Window Title
    ''' </summary>
    ''' <remarks>Opens the Report in a Window with this Title</remarks>
    Public WinTitle As String
    Public Title1 As String
    Public Title2 As String
    Public Title3 As String
    Public Title4 As String
    ''' <summary>
    ''' Set only through the constructor. The structure's implicit parameterless constructor skips
    ''' SetDefault, which leaves the titles Nothing and every flag False.
    ''' </summary>
    Private desc_v As String
    Public DisplayStatusBar As Boolean
    Public DisplayToolbar As Boolean
    Public DisplayGroupTree As Boolean
    Public ShowCloseButton As Boolean
    Public ShowExportButton As Boolean
    Public ShowGotoPageButton As Boolean
    Public ShowGroupTreeButton As Boolean
    Public ShowPageNavigateButtons As Boolean
    Public ShowRefreshButton As Boolean
    Public ShowPrintButton As Boolean
    Public ShowZoomButton As Boolean
    Public ShowTextSearchButton As Boolean
    Public ShowPrintButton2 As Boolean
    Public ShowCopyButton As Boolean
    Public ShowLogo As Boolean
    Public ShowParameterPanelButton As Boolean
    Public IntegratedSecurity As Boolean
    ''' <summary>
    ''' A Constructor
    ''' </summary>
    ''' <param name="desc">Decription of the Purpose of Report</param>
    Public Sub New(ByVal desc As String)
        desc_v = desc
        SetDefault()
    End Sub
    Public ReadOnly Property Description() As String
        Get
            Return desc_v
        End Get
    End Property
    ''' <summary>
    ''' Set System Defaults - THis takes up values from BusinessData Namespace
    ''' </summary>
    Public Sub SetDefault()
        ' Overwrites every public field, so calling this after customizing a copy discards those
        ' changes.
        WinTitle = Reports.Options.WinTitle
        ' With no company open, the four header lines stay blank and company options are not read.
        If Company.Master.EmptyCo Then
            Title1 = ""
            Title2 = ""
            Title3 = ""
            Title4 = ""
        Else
            ' The header carries the company name, then three address lines.
            Title1 = BusinessData.Options.Company.Name
            Title2 = BusinessData.Options.Company.Address1
            Title3 = BusinessData.Options.Company.Address2
            Title4 = BusinessData.Options.Company.Address3
        End If
        DisplayStatusBar = True
        DisplayToolbar = True
        DisplayGroupTree = True
        ShowCloseButton = True
        ShowExportButton = True
        ShowGotoPageButton = True
        ShowGroupTreeButton = True
        ShowPageNavigateButtons = True
        ShowRefreshButton = True
        ShowPrintButton = True
        ShowZoomButton = True
        ShowTextSearchButton = True
        ShowPrintButton2 = True
        ShowCopyButton = True
        ' Logo, parameter panel and integrated security default to off, and every other viewer
        ' control defaults to on.
        ShowLogo = False
        ShowParameterPanelButton = False
        IntegratedSecurity = False
    End Sub
End Structure
End Namespace
