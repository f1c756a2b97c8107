' Stand-in for a Bugzilla server, where none can be installed: answers User.login,
' Product.get_accessible_products, Product.get and Bug.create over XML-RPC at
' http://localhost:port/path/xmlrpc.cgi from its own state (one account, products with their
' components, and the bugs filed, in Bugs).
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Public Class BugzillaStandIn

    Private ReadOnly mListener As New HttpListener
    Private ReadOnly mLogin As String
    Private ReadOnly mPassword As String
    Private ReadOnly mProducts As Dictionary(Of String, String())
    Private ReadOnly mProductNames As List(Of String)
    Private ReadOnly mTokens As New List(Of String)

    ''' <summary>
    ''' The bugs filed, oldest first, each with all the fields that Bug.create was given and its "id".
    ''' </summary>
    Public ReadOnly Bugs As New List(Of Dictionary(Of String, Object))

    ''' <summary>
    ''' products maps each product's name to its components; products get ids 1, 2, 3... in that order.
    ''' </summary>
    Public Sub New(ByVal port As Integer, ByVal path As String, ByVal login As String, ByVal password As String, ByVal products As Dictionary(Of String, String()))
        mListener.Prefixes.Add(String.Format("http://localhost:{0}{1}/", port, path.TrimEnd("/"c)))
        mLogin = login
        mPassword = password
        mProducts = products
        mProductNames = products.Keys.ToList()
    End Sub

    Public Sub Start()
        mListener.Start()
        Dim serving As New Thread(AddressOf Serve)
        serving.IsBackground = True
        serving.Start()
    End Sub

    Public Sub [Stop]()
        mListener.Close()
    End Sub

    Private Sub Serve()
        Do
            Dim context As HttpListenerContext
            Try
                context = mListener.GetContext()
            Catch ex As Exception When TypeOf ex Is HttpListenerException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is InvalidOperationException
                Return
            End Try
            Dim reply As String
            Try
                Dim params As Object() = Nothing
                Dim method As String
                Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
                    method = XmlRpc.ReadCall(reader.ReadToEnd(), params)
                End Using
                reply = XmlRpc.Response(Answer(method, CType(params(0), Dictionary(Of String, Object))))
            Catch ex As Exception
                ' Every fault goes out with code 32000 here, whereas Bugzilla gives each kind of
                ' error its own fault code.
                reply = XmlRpc.Fault(32000, ex.Message)
            End Try
            Dim body As Byte() = Encoding.UTF8.GetBytes(reply)
            context.Response.ContentType = "text/xml"
            context.Response.ContentLength64 = body.Length
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub

    Private Function Answer(ByVal method As String, ByVal args As Dictionary(Of String, Object)) As Dictionary(Of String, Object)
        If method = "User.login" Then
            If CStr(args("login")) <> mLogin OrElse CStr(args("password")) <> mPassword Then
                Throw New ArgumentException("The username or password you entered is not valid.")
            End If
            Dim token As String = Guid.NewGuid().ToString("N")
            mTokens.Add(token)
            ' The user id is fixed at 1 here, whereas Bugzilla returns the logged-in account's own
            ' id.
            Return New Dictionary(Of String, Object) From {{"id", 1}, {"token", token}}
        End If
        If Not args.ContainsKey("Bugzilla_token") OrElse Not mTokens.Contains(CStr(args("Bugzilla_token"))) Then
            Throw New ArgumentException("You must log in before using this part of Bugzilla.")
        End If
        args.Remove("Bugzilla_token")
        Select Case method
            Case "Product.get_accessible_products"
                Return New Dictionary(Of String, Object) From {{"ids", Enumerable.Range(1, mProductNames.Count).ToArray()}}
            Case "Product.get"
                Dim found As New List(Of Object)
                For Each id As Integer In CType(args("ids"), Object())
                    If id < 1 OrElse id > mProductNames.Count Then Throw New ArgumentException(String.Format("Product #{0} does not exist.", id))
                    ' Each product carries only its id and name here, whereas Bugzilla's
                    ' Product.get also returns fields such as its description and components.
                    found.Add(New Dictionary(Of String, Object) From {{"id", id}, {"name", mProductNames(id - 1)}})
                Next
                Return New Dictionary(Of String, Object) From {{"products", found}}
            Case "Bug.create"
                Dim product As String = CStr(args("product"))
                If Not mProducts.ContainsKey(product) Then Throw New ArgumentException(String.Format("There is no product named '{0}'.", product))
                If Not mProducts(product).Contains(CStr(args("component"))) Then
                    Throw New ArgumentException(String.Format("There is no component named '{0}' in the '{1}' product.", args("component"), product))
                End If
                If String.IsNullOrEmpty(CStr(args("summary"))) Then Throw New ArgumentException("You must enter a summary for this bug.")
                ' The version is only checked for being non-empty and op_sys, platform, priority
                ' and severity not at all, whereas Bugzilla rejects values the product or
                ' installation does not define.
                If String.IsNullOrEmpty(CStr(args("version"))) Then Throw New ArgumentException("You must select a version for this bug.")
                SyncLock Bugs
                    args("id") = Bugs.Count + 1
                    Bugs.Add(args)
                End SyncLock
                Console.WriteLine("Bug {0}: product={1} component={2} summary={3} version={4} priority={5} severity={6} status={7} assigned_to={8} qa_contact={9}",
                                  args("id"), product, args("component"), args("summary"), args("version"), args("priority"), args("severity"), args("status"), args("assigned_to"), args("qa_contact"))
                Return New Dictionary(Of String, Object) From {{"id", args("id")}}
            Case Else
                Throw New ArgumentException(String.Format("The method '{0}' is not supported.", method))
        End Select
    End Function

End Class
