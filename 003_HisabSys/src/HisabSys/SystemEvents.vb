' Publishes application-wide notifications about the company and user lifecycle as shared events.
' Any code may subscribe, but only this project's own code raises them, through the Friend or
' Protected Friend methods.
Namespace HisabSys
Public Class SystemEvents

    ''' <summary>
    ''' Handlers on shared events stay attached for the life of the application unless removed with
    ''' RemoveHandler.
    ''' </summary>
    Public Shared Event BeforeCloseCompany()
    Friend Shared Sub OnBeforeCloseCompany()
        RaiseEvent BeforeCloseCompany()
    End Sub

    ''' <summary>
    ''' The only event with an argument: handlers receive the code of the deleted company.
    ''' </summary>
    Public Shared Event AfterCompanyDeleted(ByVal co_code As String)
    Friend Shared Sub OnAfterCompanyDeleted(ByVal co_code As String)
        RaiseEvent AfterCompanyDeleted(co_code)
    End Sub

    Public Shared Event CompanyCodeChanged()
    Friend Shared Sub OnCompanyCodeChanged()
        RaiseEvent CompanyCodeChanged()
    End Sub

    Public Shared Event AfterCreateCompany()
    Protected Friend Shared Sub OnAfterCreateCompany()
        RaiseEvent AfterCreateCompany()
    End Sub

    Public Shared Event AfterCompanyOpen()
    Protected Friend Shared Sub OnAfterCompanyOpen()
        RaiseEvent AfterCompanyOpen()
    End Sub

    Public Shared Event UserChanged()
    Protected Friend Shared Sub OnUserChanged()
        RaiseEvent UserChanged()
    End Sub

    Public Shared Event AfterLogIn()
    Protected Friend Shared Sub OnAfterLogIn()
        RaiseEvent AfterLogIn()
    End Sub

End Class
End Namespace
