' Stand-in for the portal's sign-in, which is not in these files: when a session starts it
' signs the user in to the hospital and referral hospital that web.config's HoCode and
' LPRHCode settings name. src/Global.asax makes it the application class.
Imports System.Configuration
Imports System.Web

Public Class SignInStandIn
    Inherits HttpApplication

    Protected Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        Session("HoCode") = ConfigurationManager.AppSettings("HoCode")
        Session("LPRHCode") = ConfigurationManager.AppSettings("LPRHCode")
    End Sub

End Class
