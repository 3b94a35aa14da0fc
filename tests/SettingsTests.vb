''' <summary>
''' Checks the settings file and the history-size check. Values written by INI_WRITE survive a fresh
''' INI_DEF call and come back through INI_READ, with slot 9 keeping OK. FM_AC's n_chk accepts whole
''' numbers from 5 to 1000 and rejects 4, 1001 and 12.5.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub IniWriteThenRead_KeepsTheSettings()
        INI_DEF()
        INI_D(1) = "50"
        INI_D(2) = "3"
        INI_D(7) = "True"
        INI_WRITE()
        INI_DEF()
        INI_READ()
        File.Delete(Application.StartupPath & "/" & HPRO_P() & "_ini.txt")
        Assert.Equal({"50", "3", "True", "OK"}, {INI_D(1), INI_D(2), INI_D(7), INI_D(9)})
    End Sub

    <Fact>
    Public Sub MaximumHistorySize_AcceptsOnlyWholeNumbersFrom5To1000()
        Dim ac As New FM_AC()
        Dim check = Function(s As String)
                        ac.TextBox1.Text = s
                        Return CBool(ac.n_chk())
                    End Function
        Assert.True(check("5"))
        Assert.True(check("1000"))
        Assert.False(check("4"))
        Assert.False(check("1001"))
        Assert.False(check("12.5"))
        ac.Dispose()
    End Sub
End Class
