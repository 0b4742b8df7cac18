Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource

Namespace HisabGST
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedStockByBatch

    Inherits Global.System.ComponentModel.Component
    Implements Global.CrystalDecisions.ReportSource.ICachedReport

#Region " Report Creation Code "
    Public Overridable Function CreateReport() As Global.CrystalDecisions.CrystalReports.Engine.ReportDocument _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.CreateReport

        Dim rptDoc As StockByBatch
        rptDoc = New StockByBatch
        rptDoc.Site = Me.Site
        Return rptDoc

    End Function
#End Region


#Region " IReportSource Implementation Code "

    Public Overridable Function GetCustomizedCacheKey(ByVal request As Global.CrystalDecisions.Shared.RequestContext) As String _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey

        Dim key As String = Nothing

        Return key
    End Function

    Public Overridable Property IsCacheable() As Boolean _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            '  do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean _
    Implements Global.CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            '  do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan _
    Implements Global.CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get

        Set(ByVal value As TimeSpan)
            ' do nothing
        End Set
    End Property
#End Region

End Class
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedStockByBatchAlphabatically
    Inherits Global.System.ComponentModel.Component
    Implements Global.CrystalDecisions.ReportSource.ICachedReport
#Region " Report Creation Code "
    Public Overridable Function CreateReport() As Global.CrystalDecisions.CrystalReports.Engine.ReportDocument _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.CreateReport

        Dim rptDoc As StockByBatchAlphabatically
        rptDoc = New StockByBatchAlphabatically
        rptDoc.Site = Me.Site
        Return rptDoc

    End Function
#End Region
#Region " IReportSource Implementation Code "

    Public Overridable Function GetCustomizedCacheKey(ByVal request As Global.CrystalDecisions.Shared.RequestContext) As String _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey

        Dim key As String = Nothing

        Return key
    End Function

    Public Overridable Property IsCacheable() As Boolean _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            '  do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean _
    Implements Global.CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            '  do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan _
    Implements Global.CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get

        Set(ByVal value As TimeSpan)
            ' do nothing
        End Set
    End Property
#End Region
End Class
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedStockByBatchAndMFG
    Inherits Global.System.ComponentModel.Component
    Implements Global.CrystalDecisions.ReportSource.ICachedReport
#Region " Report Creation Code "
    Public Overridable Function CreateReport() As Global.CrystalDecisions.CrystalReports.Engine.ReportDocument _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.CreateReport

        Dim rptDoc As StockByBatchAndMFG
        rptDoc = New StockByBatchAndMFG
        rptDoc.Site = Me.Site
        Return rptDoc

    End Function
#End Region
#Region " IReportSource Implementation Code "

    Public Overridable Function GetCustomizedCacheKey(ByVal request As Global.CrystalDecisions.Shared.RequestContext) As String _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey

        Dim key As String = Nothing

        Return key
    End Function

    Public Overridable Property IsCacheable() As Boolean _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            '  do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean _
    Implements Global.CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            '  do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan _
    Implements Global.CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get

        Set(ByVal value As TimeSpan)
            ' do nothing
        End Set
    End Property
#End Region
End Class
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedStockByExpiry
    Inherits Global.System.ComponentModel.Component
    Implements Global.CrystalDecisions.ReportSource.ICachedReport
#Region " Report Creation Code "
    Public Overridable Function CreateReport() As Global.CrystalDecisions.CrystalReports.Engine.ReportDocument _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.CreateReport

        Dim rptDoc As StockByExpiry
        rptDoc = New StockByExpiry
        rptDoc.Site = Me.Site
        Return rptDoc

    End Function
#End Region
#Region " IReportSource Implementation Code "

    Public Overridable Function GetCustomizedCacheKey(ByVal request As Global.CrystalDecisions.Shared.RequestContext) As String _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey

        Dim key As String = Nothing

        Return key
    End Function

    Public Overridable Property IsCacheable() As Boolean _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            '  do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean _
    Implements Global.CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            '  do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan _
    Implements Global.CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get

        Set(ByVal value As TimeSpan)
            ' do nothing
        End Set
    End Property
#End Region
End Class
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedStockByExpiryManufact
    Inherits Global.System.ComponentModel.Component
    Implements Global.CrystalDecisions.ReportSource.ICachedReport
#Region " Report Creation Code "
    Public Overridable Function CreateReport() As Global.CrystalDecisions.CrystalReports.Engine.ReportDocument _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.CreateReport

        Dim rptDoc As StockByExpiryManufact
        rptDoc = New StockByExpiryManufact
        rptDoc.Site = Me.Site
        Return rptDoc

    End Function
#End Region
#Region " IReportSource Implementation Code "

    Public Overridable Function GetCustomizedCacheKey(ByVal request As Global.CrystalDecisions.Shared.RequestContext) As String _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey

        Dim key As String = Nothing

        Return key
    End Function

    Public Overridable Property IsCacheable() As Boolean _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            '  do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean _
    Implements Global.CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            '  do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan _
    Implements Global.CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get

        Set(ByVal value As TimeSpan)
            ' do nothing
        End Set
    End Property
#End Region
End Class
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedStockByExpiryManufactRack
    Inherits Global.System.ComponentModel.Component
    Implements Global.CrystalDecisions.ReportSource.ICachedReport
#Region " Report Creation Code "
    Public Overridable Function CreateReport() As Global.CrystalDecisions.CrystalReports.Engine.ReportDocument _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.CreateReport

        Dim rptDoc As StockByExpiryManufactRack
        rptDoc = New StockByExpiryManufactRack
        rptDoc.Site = Me.Site
        Return rptDoc

    End Function
#End Region
#Region " IReportSource Implementation Code "

    Public Overridable Function GetCustomizedCacheKey(ByVal request As Global.CrystalDecisions.Shared.RequestContext) As String _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey

        Dim key As String = Nothing

        Return key
    End Function

    Public Overridable Property IsCacheable() As Boolean _
        Implements Global.CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            '  do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean _
    Implements Global.CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            '  do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan _
    Implements Global.CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get

        Set(ByVal value As TimeSpan)
            ' do nothing
        End Set
    End Property
#End Region
End Class

End Namespace
