Imports System.Reflection
Imports System.Text

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared steps: the program's forms are the default instances that its own code uses.
''' </summary>
Module TestSupport
    Public Const MENU_TEXT As String =
        "127.0.0.1,sa,secret,testdb,admin1" & vbCrLf &
        "社員検索,社員番号で検索します" & vbCrLf &
        "SELECT id, name FROM emp WHERE id = @data1" & vbCrLf &
        "★全件,管理者用" & vbCrLf &
        "SELECT * FROM emp" & vbCrLf &
        "名前検索,名前で検索します" & vbCrLf &
        "SELECT id, name FROM emp WHERE name = @data1" & vbCrLf

    Public Function Forms() As Quick_SQL.My.MyProject.MyForms
        Return Quick_SQL.My.MyProject.Forms
    End Function

    ''' <summary>Encrypts a menu text as the import does, into menu_file.</summary>
    Public Sub WriteMenu(ByVal menu_file As String)
        Dim plain As String = Path.GetTempFileName()
        File.WriteAllText(plain, MENU_TEXT, New UTF8Encoding(False))
        暗号化.EncryptFile(plain, menu_file, "KEY_HERE")
        File.Delete(plain)
    End Sub

    ''' <summary>Shows the main window on a fresh menu file; its Load reads settings, history and menu.</summary>
    Public Function ShowMain() As Fm_main
        menu_path = Path.GetTempFileName()
        WriteMenu(menu_path)
        Forms.Fm_main.Show()
        Return Forms.Fm_main
    End Function

    ''' <summary>Closes the main window and removes what its Load and close wrote.</summary>
    Public Sub CloseMain()
        Forms.Fm_main.Close()
        For Each f As String In {menu_path, RIREKI_TF, RIREKI_TFB, Application.StartupPath & "/" & HPRO_P() & "_ini.txt", Application.StartupPath & "/Quick-SQL.ini"}
            If File.Exists(f) Then File.Delete(f)
        Next
        admin_md = False
    End Sub

    ''' <summary>
    ''' Runs act, closing the message box that it opens (Mono's MessageBoxForm), or with ok pressing OK on each box
    ''' that it opens; returns the last box's text.
    ''' </summary>
    Public Function AnswerMessage(ByVal act As Action, Optional ByVal ok As Boolean = False) As String
        Dim said As String = Nothing
        Dim t As New Timer()
        t.Interval = 200
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                       If Not ok Then t.Stop()
                                       said = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                                       If ok Then f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick() Else f.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        act()
        t.Dispose()
        Return said
    End Function
End Module
