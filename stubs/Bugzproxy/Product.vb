' Replacement for the Bugzproxy library's Product: a product read with Product.get, in which
' CreateBug files a bug through Bug.create.
Public Class Product

    Private ReadOnly mServer As Server
    Private ReadOnly mId As Integer
    Private ReadOnly mName As String

    Friend Sub New(ByVal server As Server, ByVal fields As Dictionary(Of String, Object))
        mServer = server
        mId = CInt(fields("id"))
        mName = CStr(fields("name"))
    End Sub

    Public ReadOnly Property Id() As Integer
        Get
            Return mId
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return mName
        End Get
    End Property

    Public Sub CreateBug(ByVal [alias] As String, ByVal component As String, ByVal version As String, ByVal opSys As String, ByVal platform As String, ByVal summary As String, ByVal description As String, ByVal priority As String, ByVal severity As String, ByVal status As String, ByVal targetMilestone As String, ByVal assignedTo As String, ByVal cc As String(), ByVal qaContact As String)
        Dim fields As New Dictionary(Of String, Object) From {
            {"product", mName}, {"alias", [alias]}, {"component", component}, {"version", version},
            {"op_sys", opSys}, {"platform", platform}, {"summary", summary}, {"description", description},
            {"priority", priority}, {"severity", severity}, {"status", status},
            {"target_milestone", targetMilestone}, {"assigned_to", assignedTo}, {"cc", cc}, {"qa_contact", qaContact}}
        ' Bugzilla's Bug.create answers with the new bug's id, but this CreateBug throws the
        ' result away and returns nothing to its caller.
        mServer.Invoke("Bug.create", fields)
    End Sub

End Class
