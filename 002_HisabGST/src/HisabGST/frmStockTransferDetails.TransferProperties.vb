' Adds a splash screen manager and four string properties to the stock transfer form; each
' property reads and writes its backing field directly.
Namespace HisabGST
Partial Public Class frmStockTransferDetails
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' WithEvents lets methods of this class handle its events through Handles clauses.
    ''' </summary>
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager

    ''' <summary>
    ''' No validation or conversion here: null or empty values are stored and returned unchanged.
    ''' </summary>
    Public Property myHguid As String
        Get
            Return _myHguid
        End Get
        Set(ByVal value As String)
            _myHguid = value
        End Set
    End Property
    Public Property myJHguid As String
        Get
            Return _myJHguid
        End Get
        Set(ByVal value As String)
            _myJHguid = value
        End Set
    End Property
    Public Property myFromLocation As String
        Get
            Return _myFromLocation
        End Get
        Set(ByVal value As String)
            _myFromLocation = value
        End Set
    End Property
    Public Property myToLocation As String
        Get
            Return _myToLocation
        End Get
        Set(ByVal value As String)
            _myToLocation = value
        End Set
    End Property
End Class
End Namespace
