' Stand-in for the wider application's list of user collections, which Search opens: the collections
' of a date range (today by default), each linked to UserCollection.aspx?Slno=... with the DtlReq it was given.
Imports System.Text
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

Public Class UserCollectionView
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim genFun As New GenFunction
        Dim fromDate, toDate As Date
        If Not genFun.ConvertToDate(context.Request("From"), fromDate, "yyyy-MM-dd") Then fromDate = Date.Today
        If Not genFun.ConvertToDate(context.Request("To"), toDate, "yyyy-MM-dd") Then toDate = Date.Today
        Dim dto As New UserCollectionDto With {.COL_FDATE = fromDate, .COL_TDATE = toDate}
        Dim dtlReq As String = HttpUtility.UrlEncode(If(context.Request("DtlReq"), ""))
        Dim html As New StringBuilder("<!DOCTYPE html><html><head><title>User Collections</title></head><body><form method=""get"">")
        html.AppendFormat("<input type=""hidden"" name=""DtlReq"" value=""{0}"">From <input type=""date"" name=""From"" value=""{1:yyyy-MM-dd}""> To <input type=""date"" name=""To"" value=""{2:yyyy-MM-dd}""> <input type=""submit"" value=""Show""></form>",
                          dtlReq, dto.COL_FDATE, dto.COL_TDATE)
        html.Append("<table border=""1"" cellspacing=""0""><tr><th>Doc No</th><th>Date</th><th>User</th><th>Amount</th><th>Status</th></tr>")
        For Each row As DataRow In (New CollectionBLL).GetUserDailyCollectionDetails(dto).Rows
            html.AppendFormat("<tr><td><a href=""UserCollection.aspx?Slno={0}&amp;DtlReq={1}"">{2}</a></td><td>{3}</td><td>{4}</td><td>{5:0.00}</td><td>{6}</td></tr>",
                              row("Slno"), dtlReq, row("DU_NO"), row("DATE"), HttpUtility.HtmlEncode(row("USER")), row("AMOUNT"), row("Status"))
        Next
        context.Response.ContentType = "text/html"
        context.Response.Write(html.Append("</table></body></html>").ToString())
    End Sub

End Class
