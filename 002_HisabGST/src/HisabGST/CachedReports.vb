Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing
Imports System.Drawing.Printing

Namespace HisabGST
''' Cached Class
<ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")>
Public Class CachedReportItemsLedgerValidStock
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' A new report instance is built on every call. Whether it is reused afterwards depends on
        ' the caching properties below.
        Dim rpt As ReportDocument = New ReportItemsLedgerValidStock
        ' The report takes this component's Site, so it shares the container and designer services
        ' the component was added to. Site is Nothing when the component was created with New and
        ' never added to a container, and the report then has no site either.
        rpt.Site = Me.Site
        Return rpt
    End Function
    ''' Default Constructor
    Public Sub New()
        MyBase.New()
    End Sub

    ''' If set, the report will be cached(if possible)
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Always True. The setter discards its value, so assigning False has no effect. A
            ' subclass must override this property to turn caching off.
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' Determines whether a copy of the Report Object to be bound can be shared with other clients.
    ''' If true, the Report Object to be bound can be shared.
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' Always False. The setter discards its value, so a subclass override is the only way
            ' to change it.
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' Expiration timeout of the Object Cache
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Always the library default. Assigned TimeSpans are discarded. Override in a subclass
            ' for a different expiry.
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)
        End Set
    End Property

    ''' Returns a customized cache key. This key will be used to store the report object
    ''' into the object cache if Caching is turned on.  Caching is turned on by default.
    ''' <returns>A customized cache key</returns>
    ''' <param name="request">A Report Request Context that can be used to construct a customized cache key.</param>
    ''' <remarks>
    ''' Returns a null reference (Nothing in Visual Basic),
    ''' which means the default cache key is used.
    ''' </remarks>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' The request argument is not read, so every request for this report gets the same default
        ' key.
        Dim key As String = Nothing
        Return key
    End Function
End Class
''' Cached Class
<ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")>
Public Class CachedReportSundryOutstanding
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As ReportDocument = New ReportSundryOutstanding
        ' Gives the report the same Site as this component; Nothing when the component is not in a
        ' container.
        rpt.Site = Me.Site
        Return rpt
    End Function
    ''' Default Constructor
    Public Sub New()
        MyBase.New()
    End Sub

    ''' If set, the report will be cached(if possible)
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Always True; the empty setter ignores assignments, so changes need an override.
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' Determines whether a copy of the Report Object to be bound can be shared with other clients.
    ''' If true, the Report Object to be bound can be shared.
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' Always False; assignments are ignored.
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' Expiration timeout of the Object Cache
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Always the library default; assignments are ignored.
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)
        End Set
    End Property

    ''' Returns a customized cache key. This key will be used to store the report object
    ''' into the object cache if Caching is turned on.  Caching is turned on by default.
    ''' <returns>A customized cache key</returns>
    ''' <param name="request">A Report Request Context that can be used to construct a customized cache key.</param>
    ''' <remarks>
    ''' Returns a null reference (Nothing in Visual Basic),
    ''' which means the default cache key is used.
    ''' </remarks>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' The request is not read, so the key never varies per request.
        Dim key As String = Nothing
        Return key
    End Function
End Class
''' Cached Class
<ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")>
Public Class CachedReturn_Route_Period
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As ReportDocument = New Return_Route_Period
        ' Gives the report the same Site as this component; Nothing when the component is not in a
        ' container.
        rpt.Site = Me.Site
        Return rpt
    End Function
    ''' Default Constructor
    Public Sub New()
        MyBase.New()
    End Sub

    ''' If set, the report will be cached(if possible)
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Always True; the empty setter ignores assignments, so changes need an override.
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' Determines whether a copy of the Report Object to be bound can be shared with other clients.
    ''' If true, the Report Object to be bound can be shared.
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' Always False; assignments are ignored.
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' Expiration timeout of the Object Cache
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Always the library default; assignments are ignored.
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)
        End Set
    End Property

    ''' Returns a customized cache key. This key will be used to store the report object
    ''' into the object cache if Caching is turned on.  Caching is turned on by default.
    ''' <returns>A customized cache key</returns>
    ''' <param name="request">A Report Request Context that can be used to construct a customized cache key.</param>
    ''' <remarks>
    ''' Returns a null reference (Nothing in Visual Basic),
    ''' which means the default cache key is used.
    ''' </remarks>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' The request is not read, so the key never varies per request.
        Dim key As String = Nothing
        Return key
    End Function
End Class
''' Cached Class
<ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")>
Public Class CachedRouteMfgItem
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As ReportDocument = New RouteMfgItem
        ' Gives the report the same Site as this component; Nothing when the component is not in a
        ' container.
        rpt.Site = Me.Site
        Return rpt
    End Function
    ''' Default Constructor
    Public Sub New()
        MyBase.New()
    End Sub

    ''' If set, the report will be cached(if possible)
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Always True; the empty setter ignores assignments, so changes need an override.
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' Determines whether a copy of the Report Object to be bound can be shared with other clients.
    ''' If true, the Report Object to be bound can be shared.
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' Always False; assignments are ignored.
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' Expiration timeout of the Object Cache
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Always the library default; assignments are ignored.
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)
        End Set
    End Property

    ''' Returns a customized cache key. This key will be used to store the report object
    ''' into the object cache if Caching is turned on.  Caching is turned on by default.
    ''' <returns>A customized cache key</returns>
    ''' <param name="request">A Report Request Context that can be used to construct a customized cache key.</param>
    ''' <remarks>
    ''' Returns a null reference (Nothing in Visual Basic),
    ''' which means the default cache key is used.
    ''' </remarks>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' The request is not read, so the key never varies per request.
        Dim key As String = Nothing
        Return key
    End Function
End Class
''' Cached Class
<ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")>
Public Class CachedRouteWiseCollection
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As ReportDocument = New RouteWiseCollection
        ' Gives the report the same Site as this component; Nothing when the component is not in a
        ' container.
        rpt.Site = Me.Site
        Return rpt
    End Function
    ''' Default Constructor
    Public Sub New()
        MyBase.New()
    End Sub

    ''' If set, the report will be cached(if possible)
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Always True; the empty setter ignores assignments, so changes need an override.
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' Determines whether a copy of the Report Object to be bound can be shared with other clients.
    ''' If true, the Report Object to be bound can be shared.
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' Always False; assignments are ignored.
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' Expiration timeout of the Object Cache
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Always the library default; assignments are ignored.
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)
        End Set
    End Property

    ''' Returns a customized cache key. This key will be used to store the report object
    ''' into the object cache if Caching is turned on.  Caching is turned on by default.
    ''' <returns>A customized cache key</returns>
    ''' <param name="request">A Report Request Context that can be used to construct a customized cache key.</param>
    ''' <remarks>
    ''' Returns a null reference (Nothing in Visual Basic),
    ''' which means the default cache key is used.
    ''' </remarks>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' The request is not read, so the key never varies per request.
        Dim key As String = Nothing
        Return key
    End Function
End Class
End Namespace
