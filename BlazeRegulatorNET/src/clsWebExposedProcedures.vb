''' <summary>
''' Each Public method here is reachable as /function/Name, with query values passed as strings.
''' </summary>
Public Class clsWebExposedProcedures

    Private WCLink As clsWebClient
    Private AppLink As Object

    Public Sub New(ByVal WebClientLink As clsWebClient, ByVal ApplicationLink As Object)
        WCLink = WebClientLink
        AppLink = ApplicationLink

    End Sub

    ' Add wanted procedures to expose to the Web Server here
End Class
