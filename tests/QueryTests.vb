Imports System.Data.SqlClient

''' <summary>
''' Starts the SQL Server stand-in (stubs/SqlServerStub) on port 1433 of this machine, where the test
''' menu's header (server 127.0.0.1) points, on a fresh SQLite file holding the table emp.
''' </summary>
Public Class SqlServerStandIn
    Implements IDisposable
    ''' <summary>
    ''' GetTempFileName leaves an empty file, which SQLite opens as a new, empty database.
    ''' </summary>
    Private ReadOnly db_file As String = Path.GetTempFileName()
    Private ReadOnly stub As Process

    Public Sub New()
        ' The server must already be built in Debug, four folders up from the test output.
        Dim dll As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/SqlServerStub/bin/Debug/net10.0/SqlServerStub.dll")
        Dim psi As New ProcessStartInfo("dotnet", """" & dll & """ 1433 """ & db_file & """")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        stub = Process.Start(psi)
        ' Blocks until the server prints its listening line, so the connection below cannot come
        ' before the port is open.
        stub.StandardOutput.ReadLine() ' it prints a line once it listens
        ' No catalog is named; the server accepts the login as it comes, and this unparameterised
        ' batch creates and fills emp in SQLite.
        Using cn As New SqlConnection("Data Source=127.0.0.1;User ID=sa;Password=x"),
              cmd As New SqlCommand("CREATE TABLE emp(id TEXT, name TEXT); INSERT INTO emp VALUES ('1', '山田'), ('2', '佐藤'), ('3', 'ABC')", cn)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Pooled connections are dropped before the server stops, so no later test reuses a dead
        ' socket.
        SqlConnection.ClearAllPools()
        stub.Kill()
        stub.WaitForExit()
        File.Delete(db_file)
    End Sub
End Class

''' <summary>
''' Through IClassFixture, one server is started for the whole class and shared by every test in it.
''' </summary>
Public Class QueryTests
    Implements IClassFixture(Of SqlServerStandIn)

    Private Function Run(ByVal fm As Fm_main, ByVal entry As Integer, ByVal input As String) As String()
        fm.ListBox1.SelectedIndex = entry
        fm.CB_AC.Text = input
        fm.BT_OK.PerformClick()
        ' Each row is reduced to its first two cells joined by a bar, for example 2|佐藤.
        Return fm.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value & "|" & r.Cells(1).Value)).ToArray()
    End Function

    <Fact>
    Public Sub EntrySql_ReturnsTheRowsMatchingTheInput()
        Dim fm As Fm_main = ShowMain()
        Try
            Assert.Equal({"2|佐藤"}, Run(fm, 0, "2"))
            ' A value that matches no row gives an empty grid, not an error.
            Assert.Empty(Run(fm, 0, "9"))
        Finally
            CloseMain()
        End Try
    End Sub

    <Fact>
    Public Sub AdminTypedSql_RunsWhenRadioButton1IsChecked()
        Dim fm As Fm_main = ShowMain()
        Try
            fm.TB_select.Text = "SELECT id, name FROM emp WHERE name = @data1"
            fm.RadioButton1.Checked = True
            Assert.Equal({"1|山田"}, Run(fm, 0, "山田"))
        Finally
            CloseMain()
        End Try
    End Sub

    <Fact>
    Public Sub BadSql_ShowsTheErrorAndTheWindowStaysUsable()
        Dim fm As Fm_main = ShowMain()
        Try
            fm.TB_select.Text = "SELECT * FROM nosuch"
            fm.RadioButton1.Checked = True
            ' SQLite's message reaches the message box through the server's error token; switching
            ' back to RadioButton2 then runs entry 0 as usual.
            Assert.Contains("no such table: nosuch", AnswerMessage(Sub() Run(fm, 0, "1")))
            fm.RadioButton2.Checked = True
            Assert.Equal({"1|山田"}, Run(fm, 0, "1"))
        Finally
            CloseMain()
        End Try
    End Sub

    <Fact>
    Public Sub LastSearchWordAndEntry_ComeBackAtTheNextStart()
        Dim fm As Fm_main = ShowMain()
        Try
            Run(fm, 2, "佐藤")
            fm.Close()
            fm = ShowMain()
            Assert.Equal("佐藤", fm.CB_AC.Text)
            Assert.Equal("名前検索", fm.ListBox1.SelectedItem)
        Finally
            CloseMain()
        End Try
    End Sub

    <Fact>
    Public Sub RemoteFile_RunsTheEntryWritesTheCsvAndEnds()
        Dim ini As String = Application.StartupPath & "/Quick-SQL_ext.ini"
        Dim csv As String = Path.GetTempFileName()
        File.WriteAllText(csv, "old" & vbCrLf)
        ' The remote keys run entry 0 with data1 2 and execute it, overwrite csvfn because csvm is
        ' 0, keep the window shown, then close.
        File.WriteAllText(ini, "[sys]" & vbCrLf & "r_mode=1" & vbCrLf & "sqlistn=0" & vbCrLf & "data1=2" & vbCrLf &
                          "exen=1" & vbCrLf & "csvfn=" & csv & vbCrLf & "csvm=0" & vbCrLf & "fshow=1" & vbCrLf & "exit=1" & vbCrLf)
        WriteMenu(Application.StartupPath & "/" & Process.GetCurrentProcess().ProcessName & "_aux.dat")
        Try
            Forms.Help.Show()
            Dim fm As Fm_main = Forms.Fm_main
            ' Lets the Close queued by BeginInvoke in the load run, so the window is disposed
            ' before the checks.
            Application.DoEvents()
            Assert.False(File.Exists(ini))
            Assert.Equal({"id,name", "2,佐藤"}, File.ReadAllLines(csv))
            Assert.True(fm.IsDisposed)
        Finally
            ' Reset so that later tests start the window without the remote steps.
            ex_r_mode = 0
            File.Delete(csv)
            CloseMain()
        End Try
    End Sub

    <Fact>
    Public Sub ConversionAndFixedHistory_ChangeWhatIsSentAndLearned()
        Dim fm As Fm_main = ShowMain()
        Try
            INI_D(7) = "True" ' upper case
            Assert.Equal({"3|ABC"}, Run(fm, 2, "abc"))
            ' The newest slot is the last one, at index INI_D(1)-1, and it holds the converted
            ' text.
            Assert.Equal("ABC", RIREKI_D(INI_D(1) - 1))
            INI_D(3) = "True" ' fixed history
            Run(fm, 2, "xyz")
            Assert.Equal("ABC", RIREKI_D(INI_D(1) - 1))
            Assert.DoesNotContain("XYZ", fm.CB_AC.Items.Cast(Of String)())
        Finally
            CloseMain()
        End Try
    End Sub

    <Fact>
    Public Sub ReaderTest_OkLimitsTheOutputToTheFirstThreeColumns()
        Dim fm As Fm_main = ShowMain()
        Try
            fm.TB_select.Text = "SELECT id, name, id, name FROM emp WHERE id = '2'"
            fm.RadioButton1.Checked = True
            Using cn As New SqlConnection("Data Source=127.0.0.1;User ID=sa;Password=x")
                cn.Open()
                ' ExecuteReaderTest shows only the first three of the four columns, joined without
                ' a separator: 2, 佐藤, 2.
                Assert.Equal("2佐藤2" & Environment.NewLine, AnswerMessage(Sub() ExecuteReaderTest(cn), True))
            End Using
        Finally
            CloseMain()
        End Try
    End Sub
End Class
