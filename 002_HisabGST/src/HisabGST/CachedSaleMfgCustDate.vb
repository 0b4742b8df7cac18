Namespace HisabGST

''' <summary>
''' Cache wrapper for the SaleMfgCustDate report. All three property setters ignore what is
''' assigned.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedSaleMfgCustDate
	Inherits System.ComponentModel.Component
	Implements CrystalDecisions.ReportSource.ICachedReport
    

	Public Overridable Overloads Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
		' A new report object is made on each call, and nothing is reused from earlier calls.
		Dim rpt As New SaleMfgCustDate()
  
		rpt.Site = Me.Site
      
		Return rpt
	End Function 

	
	Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
		' No custom key is built, and Nothing is returned regardless of the request.
		Dim key As String = Nothing

		Return key
	End Function	

#Region "   ICachedReport inherited methods and properties "
	' You should not make changes in this region.
	
	Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
		Get	
			Return True
		End Get

		Set(ByVal value As Boolean)
        End Set
	End Property

	Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
		Get	
			Return False
		End Get

		Set(ByVal value As Boolean)
        End Set
	End Property
	
	Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
		Get	
			' Library default timeout. Setting CacheTimeOut has no effect.
			Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
		End Get

		Set(ByVal value As System.TimeSpan)
        End Set
	End Property
#End Region

End Class
End Namespace
