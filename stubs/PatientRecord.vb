' Stand-in for the EMR's patient record at /EMR/PatientRecord.aspx?pt_no=&PageFor=&mode=, which the page's header
' link opens: it only shows what it was opened with.
Public Class PatientRecord
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal Context As HttpContext) Implements IHttpHandler.ProcessRequest
        Context.Response.ContentType = "text/html"
        Context.Response.Write("<html><body><h3>Patient record (stand-in for the EMR's patient record page)</h3>" &
            "<p>Patient number: " & HttpUtility.HtmlEncode(Context.Request("pt_no")) & "</p>" &
            "<p>PageFor: " & HttpUtility.HtmlEncode(Context.Request("PageFor")) & "</p>" &
            "<p>mode: " & HttpUtility.HtmlEncode(Context.Request("mode")) & "</p></body></html>")
    End Sub
End Class
