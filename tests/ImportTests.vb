Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports BugzillaServer
Imports BugZillaTest
Imports Xunit

''' <summary>
''' xUnit builds a new instance and calls Dispose for every test, so each test has its own server
''' and Bugs starts empty.
''' </summary>
Public Class ImportTests
    Implements IDisposable

    Private ReadOnly mServer As BugzillaStandIn
    Private ReadOnly mPort As Integer

    Public Sub New()
        ' Binding port 0 lets the system pick a free loopback port, which the server then listens
        ' on.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        mPort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        ' The order fixes the ids, 1 and 2, so the product the first test expects is not simply
        ' the first id the server lists.
        Dim products As New Dictionary(Of String, String()) From {{"Other", {"gTicket Application"}}, {"gTicket", {"Setup", "gTicket Application"}}}
        ' These must match what the form submits: its default login and the password Import types
        ' unless a test passes another.
        mServer = New BugzillaStandIn(mPort, "/bugzilla", "importer@company.example", "secret", products)
        mServer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mServer.Stop()
    End Sub

    ''' <summary>
    ''' Fills Form1's fields as a user would, leaving the form's defaults for product, component,
    ''' login and QA contact, and clicks Start Import.
    ''' </summary>
    Private Function Import(ByVal workbook As String, Optional ByVal password As String = "secret") As Form1
        Dim form As New Form1()
        ' Showing the form makes its controls visible, which PerformClick needs before it raises
        ' Click.
        form.Show()
        Dim fields As New Dictionary(Of String, String) From {{"FilePath", workbook}, {"ServerName", "localhost"}, {"Port", CStr(mPort)}, {"Password", password}, {"LogDir", LogDir}}
        For Each field As KeyValuePair(Of String, String) In fields
            ' Find searches nested containers; (0) throws at once if no control has that name.
            form.Controls.Find(field.Key, True)(0).Text = field.Value
        Next
        ' The callers read results straight after this, relying on the import finishing inside the
        ' Click handler.
        CType(form.Controls.Find("Button2", True)(0), Button).PerformClick()
        Return form
    End Function

    <Fact>
    Public Sub StartImportFilesEachRowAsABugAndLogsIt()
        Using form As Form1 = Import(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "Bugs.xls"))
            ' The workbook's middle row fails, so only two bugs reach the server, in row order.
            Assert.Equal({"Login button does nothing", "Typo on help page"}, mServer.Bugs.Select(Function(bug) CStr(bug("summary"))))
            Dim first As Dictionary(Of String, Object) = mServer.Bugs(0)
            Assert.Equal({"gTicket", "gTicket Application", "2.1.0", "P1", "major", "NEW", "dev.one@company.example", "qa.contact@company.example"},
                         {"product", "component", "version", "priority", "severity", "status", "assigned_to", "qa_contact"}.Select(Function(name) CStr(first(name))))
            Dim description As String = CStr(first("description"))
            Assert.True(description.IndexOf("Open the login page and click Login") < description.IndexOf("Comments :"))
            Assert.True(description.IndexOf("Comments :") < description.IndexOf("Seen on every browser"))
            Dim lines As String() = LogLines()
            ' Each line is cut at its first "[" to drop the timestamp; the middle row's empty cell
            ' comes back as DBNull, its String conversion fails, and the later row is still filed.
            Assert.Equal({"[Success]:Login button does nothing", "[Failed ]:Report total is wrong.Cause:Conversion from type 'DBNull' to type 'String' is not valid.", "[Success]:Typo on help page"},
                         lines.Skip(lines.Length - 3).Select(Function(line) line.Substring(line.IndexOf("["))))
            ' The count includes the failed row: three rows handled of three.
            Assert.Equal("3 / 3", form.Controls.Find("ProgressCount", True)(0).Text)
            Dim button As Control = form.Controls.Find("Button2", True)(0)
            Assert.Equal("Start Import", button.Text)
            Assert.True(button.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AMissingWorkbookOrAFailedLoginIsLoggedAndTheFormCanStartAgain()
        ' A file in the fresh log folder that is never created, so reading the workbook fails.
        Using form As Form1 = Import(LogDir & "missing.xls")
            Assert.Contains("Failed to read data from excel file.Cause:", LogLines().Last())
        End Using
        ' The server rejects the wrong password with the fault message checked below, which the
        ' form logs.
        Using form As Form1 = Import(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "Bugs.xls"), "wrong")
            Assert.EndsWith("The username or password you entered is not valid.", LogLines().Last())
            Assert.True(form.Controls.Find("Button2", True)(0).Enabled)
            Assert.True(form.Controls.Find("Panel1", True)(0).Enabled)
        End Using
        Assert.Empty(mServer.Bugs)
    End Sub

End Class
