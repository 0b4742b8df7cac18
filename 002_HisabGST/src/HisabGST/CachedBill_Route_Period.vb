' Lets a Crystal Reports viewer or report cache build the Bill_Route_Period report on demand
' through the ICachedReport contract. Each CreateReport call makes a new report object and gives
' it this component's Site. The fixed property values tell the cache three things: the report may
' be cached, it does not share database logon info, and it uses the library's default timeout.
Namespace HisabGST
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedBill_Route_Period
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport
    
    Public Sub New()
        MyBase.New()
    End Sub
   
    ''' <summary>
    ''' The setter is empty, so assigning this property has no effect and the getter keeps returning
    ''' True.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set
        End Set
    End Property
    
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set
        End Set
    End Property
    
    ''' <summary>
    ''' Writes are ignored, so the timeout can only be changed by overriding this property in a
    ''' subclass.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
        End Set
    End Property
   
    ''' <summary>
    ''' A fresh report is built on every call rather than reused. Copying Site lets it reach the
    ''' same container services as this component.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim tempReport As Bill_Route_Period

        tempReport = New Bill_Route_Period

        tempReport.Site = Me.Site

        Return tempReport
    End Function
   
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        ' The key will default to the ReportSource (filename) if null is returned
        ' NOTE - using the ReportSource is not reliable when two reports in different
        ' folders have the same name
        Return key
    End Function
End Class
End Namespace
