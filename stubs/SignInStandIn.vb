' Stand-in for the hospital application's sign-in, which is not part of this project: the nurse's
' session (HoCode, UserCode, UserName, OutletCode) is filled from the SignIn.* settings of Web.config
' on each request where it is empty. Registered as an HTTP module in Web.config.
Imports System.Configuration
Imports System.Web

Namespace Stubs

    Public Class SignInStandIn
        Implements IHttpModule

        Public Sub Init(app As HttpApplication) Implements IHttpModule.Init
            AddHandler app.AcquireRequestState, AddressOf FillSession
        End Sub

        Private Sub FillSession(sender As Object, e As EventArgs)
            Dim session = CType(sender, HttpApplication).Context.Session
            If session Is Nothing Then Return
            For Each key In {"HoCode", "UserCode", "UserName", "OutletCode"}
                If session(key) Is Nothing Then session(key) = ConfigurationManager.AppSettings("SignIn." & key)
            Next
        End Sub

        Public Sub Dispose() Implements IHttpModule.Dispose
        End Sub

    End Class

End Namespace
