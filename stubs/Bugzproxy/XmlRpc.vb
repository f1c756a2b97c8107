' Part of the replacement for the Bugzproxy library, shared with the Bugzilla stand-in server
' (stubs/BugzillaServer): writes and reads XML-RPC calls, responses, faults and values with
' System.Xml. Structs are Dictionary(Of String, Object), arrays Object().
Imports System.Globalization
Imports System.Security
Imports System.Text
Imports System.Xml

Friend Module XmlRpc

    Private Const Header As String = "<?xml version=""1.0""?>"

    Friend Function MethodCall(ByVal methodName As String, ByVal params As Dictionary(Of String, Object)) As String
        Return Header & "<methodCall><methodName>" & SecurityElement.Escape(methodName) & "</methodName><params><param>" & ValueXml(params) & "</param></params></methodCall>"
    End Function

    Friend Function Response(ByVal result As Object) As String
        Return Header & "<methodResponse><params><param>" & ValueXml(result) & "</param></params></methodResponse>"
    End Function

    Friend Function Fault(ByVal code As Integer, ByVal message As String) As String
        Dim fields As New Dictionary(Of String, Object) From {{"faultCode", code}, {"faultString", message}}
        Return Header & "<methodResponse><fault>" & ValueXml(fields) & "</fault></methodResponse>"
    End Function

    Private Function ValueXml(ByVal value As Object) As String
        Dim xml As New StringBuilder("<value>")
        If value Is Nothing Then
            ' <nil/> is an extension to XML-RPC, not part of its base specification.
            xml.Append("<nil/>")
        ElseIf TypeOf value Is Integer Then
            xml.Append("<int>").Append(CInt(value).ToString(CultureInfo.InvariantCulture)).Append("</int>")
        ElseIf TypeOf value Is Boolean Then
            xml.Append("<boolean>").Append(If(CBool(value), "1", "0")).Append("</boolean>")
        ElseIf TypeOf value Is String Then
            xml.Append("<string>").Append(SecurityElement.Escape(CStr(value))).Append("</string>")
        ElseIf TypeOf value Is Dictionary(Of String, Object) Then
            xml.Append("<struct>")
            For Each member As KeyValuePair(Of String, Object) In CType(value, Dictionary(Of String, Object))
                xml.Append("<member><name>").Append(SecurityElement.Escape(member.Key)).Append("</name>").Append(ValueXml(member.Value)).Append("</member>")
            Next
            xml.Append("</struct>")
        ElseIf TypeOf value Is IEnumerable Then
            xml.Append("<array><data>")
            For Each item As Object In CType(value, IEnumerable)
                xml.Append(ValueXml(item))
            Next
            xml.Append("</data></array>")
        Else
            ' Only nil, int, boolean, string, struct and array are written; XML-RPC's double,
            ' dateTime.iso8601 and base64 are not, so a Double or a DateTime throws here.
            Throw New ArgumentException("XML-RPC has no type for " & value.GetType().FullName)
        End If
        Return xml.Append("</value>").ToString()
    End Function

    ''' <summary>
    ''' Returns the method's name and sets params to its parameters.
    ''' </summary>
    Friend Function ReadCall(ByVal xml As String, ByRef params As Object()) As String
        Dim document As New XmlDocument()
        document.LoadXml(xml)
        Dim values As New List(Of Object)
        For Each value As XmlElement In document.SelectNodes("/methodCall/params/param/value")
            values.Add(ReadValue(value))
        Next
        params = values.ToArray()
        Return document.SelectSingleNode("/methodCall/methodName").InnerText.Trim()
    End Function

    ''' <summary>
    ''' Returns the response's value, or throws an exception with the fault's message.
    ''' </summary>
    Friend Function ReadResponse(ByVal xml As String) As Object
        Dim document As New XmlDocument()
        document.LoadXml(xml)
        Dim fault As XmlElement = CType(document.SelectSingleNode("/methodResponse/fault/value"), XmlElement)
        If fault IsNot Nothing Then
            Throw New Exception(CStr(CType(ReadValue(fault), Dictionary(Of String, Object))("faultString")))
        End If
        Return ReadValue(CType(document.SelectSingleNode("/methodResponse/params/param/value"), XmlElement))
    End Function

    Private Function ReadValue(ByVal value As XmlElement) As Object
        Dim typed As XmlElement = CType(value.SelectSingleNode("*"), XmlElement)
        If typed Is Nothing Then Return value.InnerText
        Select Case typed.Name
            Case "int", "i4"
                Return Integer.Parse(typed.InnerText.Trim(), CultureInfo.InvariantCulture)
            Case "boolean"
                Return typed.InnerText.Trim() = "1"
            Case "string"
                Return typed.InnerText
            Case "nil"
                Return Nothing
            Case "struct"
                Dim fields As New Dictionary(Of String, Object)
                For Each member As XmlElement In typed.SelectNodes("member")
                    fields(member.SelectSingleNode("name").InnerText) = ReadValue(CType(member.SelectSingleNode("value"), XmlElement))
                Next
                Return fields
            Case "array"
                Dim items As New List(Of Object)
                For Each item As XmlElement In typed.SelectNodes("data/value")
                    items.Add(ReadValue(item))
                Next
                Return items.ToArray()
            ' Reading likewise rejects double, dateTime.iso8601 and base64 values, which XML-RPC
            ' allows.
            Case Else
                Throw New FormatException("Unsupported XML-RPC type " & typed.Name)
        End Select
    End Function

End Module
