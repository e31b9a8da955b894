' Stand-in for the EMR's doctor picker at /EMR/DoctorPicker.aspx?DoCode=&ctrlId= (All=Y for every doctor), which the
' page opens on a double click on Prepared By. The schema holds no units, so both lists are every doctor of the doctors
' table. A click sets, in the opener, the field ctrlId to the doctor's name and hid + ctrlId + Code to the code, sets
' hdnChanged to "1" and closes the picker.
Public Class DoctorPicker
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal Context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim Doctors As DataTable = Cylaza.Mediware.CAS.Domain.GetTable("SELECT do_code, doc_name FROM doctors ORDER BY doc_name")
        Context.Response.ContentType = "text/html"
        Context.Response.Write("<html><head><title>Doctors</title><script type=""text/javascript"">" &
            "function Pick(a) { var d = window.opener.document, id = " & HttpUtility.JavaScriptStringEncode(Context.Request("ctrlId"), True) & ";" &
            " d.getElementById(id).value = a.getAttribute('data-name'); d.getElementById('hid' + id + 'Code').value = a.getAttribute('data-code');" &
            " d.getElementById('hdnChanged').value = '1'; window.close(); }</script></head><body><h3>Doctors (stand-in)</h3><ul>")
        For Each Row As DataRow In Doctors.Rows
            Dim Code As String = HttpUtility.HtmlEncode(Row("do_code")), Name As String = HttpUtility.HtmlEncode(Row("doc_name"))
            Context.Response.Write("<li><a href=""#"" data-code=""" & Code & """ data-name=""" & Name & """ onclick=""Pick(this); return false;"">" & Name & " (" & Code & ")</a></li>")
        Next
        Context.Response.Write("</ul></body></html>")
    End Sub
End Class
