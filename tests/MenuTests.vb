Imports System.Text

''' <summary>
''' Covers loading the encrypted menu at start, the import of a Shift-JIS menu file, and admin mode.
''' </summary>
Public Class MenuTests
    <Fact>
    Public Sub Start_ShowsMainWindowListingTheMenu()
        ' Help_Load looks for <process name>_aux.dat beside the program.
        Dim aux As String = Application.StartupPath & "/" & Process.GetCurrentProcess().ProcessName & "_aux.dat"
        WriteMenu(aux)
        Forms.Help.Show()
        Try
            ' After Help starts, the entries, the server values and pass_d that the test menu
            ' supplies are checked.
            Assert.True(Forms.Help.EXE_OK)
            Assert.True(Forms.Fm_main.Visible)
            Assert.Equal({"社員検索", "[Spare]", "名前検索"}, Forms.Fm_main.ListBox1.Items.Cast(Of String)())
            Assert.Equal({"127.0.0.1", "sa", "secret", "testdb", "admin1"}, {S_IP, S_ID, S_PW, S_DB, pass_d})
            ' Index 2 selects the third entry, whose help text and SQL go to Label1 and Label2.
            Forms.Fm_main.ListBox1.SelectedIndex = 2
            Assert.Equal("名前で検索します", Forms.Fm_main.Label1.Text)
            Assert.Equal("SELECT id, name FROM emp WHERE name = @data1", Forms.Fm_main.Label2.Text)
        Finally
            CloseMain()
            File.Delete(aux)
        End Try
        ' Closing the main window closes Help, the application's main form.
        Assert.True(Forms.Help.IsDisposed OrElse Not Forms.Help.Visible)
    End Sub

    <Fact>
    Public Sub Import_ShiftJisFileIsConvertedAndEncrypted()
        Dim sjis As String = Path.GetTempFileName()
        Dim utf8 As String = sjis & ".txt"
        Dim dat As String = sjis & ".dat"
        ' Code page 932 is Shift-JIS; code_conv turns the file into UTF-8 before it is encrypted.
        File.WriteAllText(sjis, MENU_TEXT, Encoding.GetEncoding(932))
        code_conv("SHIFT-JIS", sjis, "utf8", utf8)
        暗号化.EncryptFile(utf8, dat, "KEY_HERE")
        ' The encrypted bytes must not show the plain text, and decrypting must give back the
        ' original exactly.
        Assert.DoesNotContain("社員", File.ReadAllText(dat, Encoding.UTF8))
        Assert.Equal(MENU_TEXT, 暗号化.DecryptFile(dat, "KEY_HERE"))
        For Each f As String In {sjis, utf8, dat}
            File.Delete(f)
        Next
    End Sub

    <Fact>
    Public Sub AdminMode_ShowsTypedSqlControlsAndStarEntries()
        Dim fm As Fm_main = ShowMain()
        Try
            Assert.False(fm.GroupBox3.Visible)
            ' After admin_m and the admin flag are set, menu_show rebuilds the list with the typed
            ' SQL box shown and RadioButton2 still selected.
            Forms.Help.admin_m()
            admin_md = True
            menu_show()
            Assert.True(fm.TB_select.Visible)
            Assert.True(fm.RadioButton2.Checked)
            Assert.Equal("★全件", fm.ListBox1.Items(1))
        Finally
            CloseMain()
        End Try
    End Sub
End Class
