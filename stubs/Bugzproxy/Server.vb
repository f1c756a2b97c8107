' Replacement for the Bugzproxy library's Server: a connection to a Bugzilla server's XML-RPC
' interface at http(s)://server:port/path/xmlrpc.cgi, with only the members that Form1 calls.
Imports System.IO
Imports System.Net
Imports System.Text

Public Class Server

    Private ReadOnly mUrl As String
    Private ReadOnly mProxy As IWebProxy
    Private mToken As String

    ''' <summary>
    ''' proxy is the web proxy to go through; Nothing connects directly.
    ''' </summary>
    Public Sub New(ByVal server As String, ByVal port As UInteger, ByVal path As String, ByVal https As Boolean, ByVal proxy As IWebProxy)
        mUrl = String.Format("{0}://{1}:{2}{3}/xmlrpc.cgi", If(https, "https", "http"), server, port, path)
        mProxy = proxy
    End Sub

    ''' <summary>
    ''' Calls a method with one struct of named parameters, adding the login's token once there is one.
    ''' </summary>
    Friend Function Invoke(ByVal methodName As String, ByVal params As Dictionary(Of String, Object)) As Dictionary(Of String, Object)
        If mToken IsNot Nothing Then params("Bugzilla_token") = mToken
        Dim request As HttpWebRequest = CType(WebRequest.Create(mUrl), HttpWebRequest)
        request.Method = "POST"
        request.ContentType = "text/xml"
        request.Proxy = mProxy
        Dim body As Byte() = Encoding.UTF8.GetBytes(XmlRpc.MethodCall(methodName, params))
        Using stream As Stream = request.GetRequestStream()
            stream.Write(body, 0, body.Length)
        End Using
        Using response As WebResponse = request.GetResponse(), reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
            Return CType(XmlRpc.ReadResponse(reader.ReadToEnd()), Dictionary(Of String, Object))
        End Using
    End Function

    Public Sub Login(ByVal login As String, ByVal password As String, ByVal remember As Boolean)
        Dim result = Invoke("User.login", New Dictionary(Of String, Object) From {{"login", login}, {"password", password}, {"remember", remember}})
        mToken = CStr(result("token"))
    End Sub

    Public Function GetAccessibleProductIds() As Integer()
        Dim result = Invoke("Product.get_accessible_products", New Dictionary(Of String, Object))
        Return Array.ConvertAll(CType(result("ids"), Object()), Function(id) CInt(id))
    End Function

    Public Function GetProducts(ByVal ids As Integer()) As Product()
        Dim result = Invoke("Product.get", New Dictionary(Of String, Object) From {{"ids", ids}})
        Return Array.ConvertAll(CType(result("products"), Object()), Function(fields) New Product(Me, CType(fields, Dictionary(Of String, Object))))
    End Function

    Public Function GetProduct(ByVal id As Integer) As Product
        Return GetProducts(New Integer() {id})(0)
    End Function

End Class
