' Stand-in for the hospital application's shared look-up service, which is not part of this project:
' the page's view asks it for the visit types, doctors, discount authorities and categories whose name
' holds the typed text (GET Services/Lookup.ashx?list=visit|doctor|authority|category&term=...), and it
' answers [{code, name, consult}] from the database. Registered as an HTTP handler in Web.config.
Imports System.Web
Imports System.Web.Script.Serialization
Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Stubs

    Public Class LookupStandIn
        Implements IHttpHandler

        Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
            Get
                Return True
            End Get
        End Property

        Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
            Dim sql As String
            Select Case context.Request("list")
                Case "visit" : sql = "SELECT VSC_CODE, VSC_DESC, VSC_CONSULT FROM VISITTYPE WHERE VSC_DESC ILIKE @p0 ORDER BY VSC_DESC"
                Case "doctor" : sql = "SELECT DOC_CODE, DOC_NAME, '' FROM DOCTOR WHERE DOC_NAME ILIKE @p0 ORDER BY DOC_NAME"
                Case "authority" : sql = "SELECT DAC_CODE, DAC_DESC, '' FROM DISCAUTHORITY WHERE DAC_DESC ILIKE @p0 ORDER BY DAC_DESC"
                Case "category" : sql = "SELECT DCC_CODE, DCC_DESC, '' FROM DISCCATEGORY WHERE DCC_DESC ILIKE @p0 ORDER BY DCC_DESC"
                Case Else
                    context.Response.StatusCode = 400
                    Return
            End Select
            Dim rows As New List(Of Dictionary(Of String, String))
            For Each row As DataRow In SqlHelper.GetDataTable(sql & " LIMIT 20", "%" & context.Request("term") & "%").Rows
                rows.Add(New Dictionary(Of String, String) From {{"code", row(0).ToString}, {"name", row(1).ToString}, {"consult", row(2).ToString}})
            Next
            context.Response.ContentType = "application/json"
            context.Response.Write(New JavaScriptSerializer().Serialize(rows))
        End Sub

    End Class

End Namespace
