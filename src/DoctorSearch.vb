Imports System.Web
Imports System.Web.Script.Serialization
Imports Cylaza.Sysatro.CAS.Core

''' <summary>The doctor search of the page's txtDocName: the doctors whose name holds ?term=, as JSON
''' items of jQuery UI's autocomplete (label and value the name, code the doctor's code).</summary>
Public Class DoctorSearch
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim dtDoctors As DataTable = Db.Query("SELECT do_code, do_name FROM doctors WHERE do_name ILIKE '%' || @p0 || '%' ORDER BY do_name",
                                              If(context.Request("term"), ""))
        Dim items = dtDoctors.Rows.Cast(Of DataRow)().Select(Function(r) New With {
            .label = r("do_name"), .value = r("do_name"), .code = r("do_code")})
        context.Response.ContentType = "application/json"
        context.Response.Write(New JavaScriptSerializer().Serialize(items))
    End Sub

End Class
