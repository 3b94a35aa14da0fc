''' <summary>
''' Checks CSV export and the startup count of CSV files. The first test fills the grid from a
''' DataTable, writes it once and then appends, and expects quoted fields, doubled quotes, an empty
''' field for DBNull and a repeated header. The second puts 51 CSV files in a csvcheck folder under
''' the startup path and expects tmp_fchk to warn past 50 without removing any. Once only 50 files
''' remain, it expects no prompt at all.
''' </summary>
Public Class CsvTests
    <Fact>
    Public Sub CsvWrite_QuotesCommasAndQuotes_AndAppendsWhenAsked()
        Dim fm As Fm_main = ShowMain()
        Dim csv As String = Path.GetTempFileName()
        Try
            Dim dt As New DataTable
            dt.Columns.Add("x")
            dt.Columns.Add("y")
            dt.Rows.Add("a,b", "say ""hi""")
            dt.Rows.Add("plain", DBNull.Value)
            fm.DataGridView1.DataSource = dt
            fm.csv_write(csv, False)
            fm.csv_write(csv, True)
            Dim one() As String = {"x,y", """a,b"",""say """"hi""""""", "plain,"}
            Assert.Equal(one.Concat(one), File.ReadAllLines(csv))
        Finally
            File.Delete(csv)
            CloseMain()
        End Try
    End Sub

    <Fact>
    Public Sub StartupCheck_AsksPast50CsvFiles_AndKeepsThemOnCancel()
        Dim dir As String = Application.StartupPath & "/csvcheck"
        Directory.CreateDirectory(dir)
        For i As Integer = 1 To 51
            File.WriteAllText(dir & "/" & i & ".csv", "")
        Next
        Try
            Assert.Contains("50個を越えました", AnswerMessage(Sub() Forms.Help.tmp_fchk()))
            Assert.Equal(51, Directory.GetFiles(dir).Length)
            File.Delete(dir & "/51.csv")
            Assert.Null(AnswerMessage(Sub() Forms.Help.tmp_fchk()))
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
