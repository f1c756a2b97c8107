' Stand-in for the Jet Excel provider behind System.Data.OleDb, which Mono does not implement:
' compiled into the program where it is not built on Windows. It reads the sheet that a
' "Select * From [Sheet$]" query names from the .xls workbook of the connection string's data
' source with ExcelDataReader, the first row giving the column names, as Jet does by default.
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions
Imports ExcelDataReader

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Private ReadOnly mDataSource As String
        Private mReader As IExcelDataReader

        Public Sub New(ByVal connectionString As String)
            Dim builder As New DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            mDataSource = CStr(builder("data source"))
        End Sub

        Friend ReadOnly Property Reader() As IExcelDataReader
            Get
                Return mReader
            End Get
        End Property

        Public Sub Open()
            mReader = ExcelReaderFactory.CreateBinaryReader(File.OpenRead(mDataSource))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If mReader IsNot Nothing Then mReader.Dispose()
        End Sub

    End Class

    Public Class OleDbCommand

        Friend ReadOnly CommandText As String
        Friend ReadOnly Connection As OleDbConnection

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

    End Class

    Public Class OleDbDataAdapter

        Public Property SelectCommand() As OleDbCommand

        ''' <summary>
        ''' Adds the sheet as table srcTable, empty cells as DBNull, and returns the number of rows.
        ''' </summary>
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Dim sheet As String = Regex.Match(SelectCommand.CommandText, "\[(.+)\$\]").Groups(1).Value
            Dim reader As IExcelDataReader = SelectCommand.Connection.Reader
            reader.Reset()
            Do Until reader.Name = sheet
                If Not reader.NextResult() Then Throw New InvalidOperationException(String.Format("The workbook has no sheet named '{0}'.", sheet))
            Loop
            Dim table As New DataTable(srcTable)
            If reader.Read() Then
                For i As Integer = 0 To reader.FieldCount - 1
                    table.Columns.Add(Convert.ToString(reader.GetValue(i)), GetType(Object))
                Next
                While reader.Read()
                    Dim values(reader.FieldCount - 1) As Object
                    For i As Integer = 0 To values.Length - 1
                        values(i) = If(reader.IsDBNull(i), DBNull.Value, reader.GetValue(i))
                    Next
                    table.Rows.Add(values)
                End While
            End If
            dataSet.Tables.Add(table)
            Return table.Rows.Count
        End Function

    End Class

End Namespace
