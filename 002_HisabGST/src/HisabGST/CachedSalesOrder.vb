Namespace HisabGST

''' <summary>
''' Cache wrapper for the SalesOrder report. Its property setters keep no value.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedSalesOrder
	Inherits System.ComponentModel.Component
	Implements CrystalDecisions.ReportSource.ICachedReport
    

	Public Overridable Overloads Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
		' A fresh report is made on each call, and this class keeps no reference to it.
		Dim rpt As New SalesOrder()
  
		' Copies this component's site onto the new report.
		rpt.Site = Me.Site
      
		Return rpt
	End Function 

	
	Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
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
			' Always False, so logon info is not shared.
			Return False
		End Get

		Set(ByVal value As Boolean)
        End Set
	End Property
	
	Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
		Get	
			' Library default. The empty setter ignores any other timeout.
			Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
		End Get

		Set(ByVal value As System.TimeSpan)
        End Set
	End Property
#End Region

End Class
End Namespace
