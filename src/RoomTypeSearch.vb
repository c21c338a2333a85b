Imports System.Web
Imports System.Web.Script.Serialization
Imports Cylaza.Sysatro.CAS.Domain

''' <summary>
''' Answers the page's room type search box (/NS/RoomTypeSearch.ashx?term=...) with the matching room
''' type and admission category pairs as JSON, in the form that jQuery UI's autocomplete takes.
''' </summary>
Public Class RoomTypeSearch
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim pairs As New List(Of Dictionary(Of String, String))
        For Each row As DataRow In New InPatientBLL().SearchRoomTypeCategories(If(context.Request("term"), "")).Rows
            pairs.Add(New Dictionary(Of String, String) From {
                {"label", row("rt_name") & " / " & row("rc_name")},
                {"rtCode", row("rt_code")}, {"rtName", row("rt_name")},
                {"icu", row("rt_icu")}, {"occupType", row("rt_occuptype")},
                {"rcCode", row("rc_code")}, {"rcName", row("rc_name")}})
        Next
        context.Response.ContentType = "application/json"
        context.Response.Write(New JavaScriptSerializer().Serialize(pairs))
    End Sub
End Class
