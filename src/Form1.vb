' Imports every row of the Bugs sheet of an Excel workbook into a bug-tracking server through
' Bugzproxy, one new bug per row, when the import button is clicked. The click handler logs in,
' looks up the product named on the form, reads the sheet into a DataSet, and files each row as a
' bug. Progress goes to the form, and each row's outcome goes to a file log through writeToFile.
Imports System.Data.OleDb
Imports Bugzproxy
Public Class Form1
    ''' <summary>
    ''' Assigned at the start of each import; writeToFile uses it, so it must be set before any
    ''' result is written.
    ''' </summary>
    Protected mLogger As Welsanex.Utilities.Logging.Logger
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Controls stay disabled while rows are imported, and the outer Finally turns them back on
        ' even when the import fails.
        Me.Button2.Text = "Processing..."
        Me.Button2.Enabled = False
        Me.Panel1.Enabled = False
        ' The Jet provider reads the workbook as a database, so the sheet is queried as the table
        ' [Bugs$].
        Dim ExcelCn As String = "Provider=Microsoft.Jet.OleDb.4.0;data source=" + Me.FilePath.Text + ";Extended Properties=Excel 8.0;"

        Dim ExcelConnection As New OleDbConnection(ExcelCn)
        Dim strResult As String
        Dim ExcelQuery As String = "Select * From [Bugs$]"

        Dim strDescription As String

        Dim ExcelCommand As New OleDbCommand(ExcelQuery, ExcelConnection)

        Dim ExcelDataAdapter As New OleDbDataAdapter

        ExcelDataAdapter.SelectCommand = ExcelCommand

        Dim ExcelDataSet As New DataSet



        'Code for Logger
        mLogger = Welsanex.Utilities.Logging.Logger.Instance
        mLogger.RegisterObserver(New Welsanex.Utilities.Logging.FileLogger("TestTrackLog.txt", Me.LogDir.Text))
        mLogger.AddMessageToLogFile(Me.ProductName.Text + " TestTrack Logging started initialising at {0}", Welsanex.Utilities.Logging.MessageSeverity.Information, DateTime.Now)
        strResult = String.Empty
        strDescription = String.Empty
        Dim strLineSep As String = vbNewLine + "--------------------------------------------------" + vbNewLine

        Dim iCounter As Integer = 1
        Dim iProgBarLimit As Integer = 0
        Try
            ' A non-numeric port makes CUInt throw here; the outer Catch logs this and the Finally
            ' still restores the form.
            Dim bugzilla As Bugzproxy.Server = New Bugzproxy.Server(Me.ServerName.Text, CUInt(Me.Port.Text), Me.Path.Text, False, Nothing)
            bugzilla.Login(Me.UserName.Text, Me.Password.Text, True)
            Dim products As Integer() = bugzilla.GetAccessibleProductIds()
            Dim prod As Bugzproxy.Product() = bugzilla.GetProducts(products)
            Dim productToReportBugsAgainst As Integer = 0
            ' If two products share the name, the last one wins; if none matches, the id stays 0
            ' and is passed on unchanged.
            For Each p As Bugzproxy.Product In prod
                If (p.Name = Me.ProductName.Text) Then
                    productToReportBugsAgainst = p.Id
                End If
            Next
            Dim product As Bugzproxy.Product = bugzilla.GetProduct(productToReportBugsAgainst)
            ExcelConnection.Open()
            ExcelDataAdapter.Fill(ExcelDataSet, "Bugs")
            Me.ProgressBar1.Maximum = ExcelDataSet.Tables(0).Rows.Count
            iProgBarLimit = ExcelDataSet.Tables(0).Rows.Count
            For Each row As DataRow In ExcelDataSet.Tables(0).Rows
                Try
                    strResult = String.Format("{0}", row("Title"))
                    ' Value is set before iCounter grows, so with 20 rows the bar reads 1 / 20 on
                    ' the first row and 20 / 20 on the last, never passing Maximum.
                    Me.ProgressBar1.Value = iCounter
                    Me.ProgressCount.Text = String.Format("{0} / {1}", iCounter, iProgBarLimit)
                    iCounter += 1
                    strDescription = String.Format("{0}{1}Comments :{2}{3}", row("ReproSteps"), strLineSep, strLineSep, row("Comments"))
                    product.CreateBug("", Me.ComponentName.Text, row("FixBy"), "Windows", "Other", row("Title"), strDescription, row("Priority"), row("Severity"), "NEW", "---", row("ResolvedBy"), Nothing, Me.QAContactName.Text)
                    strResult = String.Format("{0}:{1}", "[Success]", strResult)

                Catch ex1 As Exception
                    strResult = String.Format("{0}:{1}.Cause:{2}", "[Failed ]", strResult, ex1.Message)
                Finally
                    Me.RecordSummary.Text = strResult
                    ' Lets the form repaint during the long loop on the UI thread.
                    Application.DoEvents()
                    writeToFile(strResult)
                End Try
            Next
        Catch ex As Exception
            writeToFile("Failed to read data from excel file.Cause:" + ex.Message)
        Finally
            ExcelConnection.Dispose()
            Me.Button2.Text = "Start Import"
            Me.Button2.Enabled = True
            Me.Panel1.Enabled = True
        End Try

    End Sub
    Private Sub writeToFile(ByVal strResult As String)
        ' The text goes in as the argument to a {0} template, not as the template itself, so
        ' braces inside a result aren't read as placeholders.
        mLogger.AddMessageToLogFile("{0}", Welsanex.Utilities.Logging.MessageSeverity.Information, strResult)
    End Sub
End Class
