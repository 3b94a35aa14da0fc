''' <summary>
''' On load this form reads one-shot options from a settings file, requires the menu data file in
''' the startup folder, and if that file exists it moves itself off-screen and shows Fm_main. It
''' also warns about piling-up CSV files, unlocks admin controls after a password check, and imports
''' a dropped Shift-JIS text file by converting it to UTF-8 and encrypting it into menu_path. EXE_OK
''' and menu_path, both set during load, steer the later handlers.
''' </summary>
Public Class Help
    ''' <summary>
    ''' True only after load finds the menu data file; while False, the Button1 handlers close the
    ''' form.
    ''' </summary>
    Public EXE_OK As Boolean
    Private Sub Help_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
On Error Resume Next 'エラーの場合次の行を実行

' ext_fread reads this path, so it must be set before that call.
ext_fnamep = Application.StartupPath & "\Quick-SQL_ext.ini"

ext_fread() 'ext ファイルを設定機構入れる

e_menuchk()

Dim myProc As Process
myProc = Process.GetCurrentProcess()
' The data file name follows the process name, so a process named App needs App_aux.dat;
' inport_exe also writes to this path.
menu_path = Application.StartupPath & "\" & myProc.ProcessName & "_aux.dat"
menu_path1 = "c:\" & myProc.ProcessName & "_aux.dat"

access_data_write()

If System.IO.File.Exists(menu_path) = True Then
    ' This keeps the form open but out of view instead of closing it.
    Location = New Point(5000, 5000)
    Fm_main.Show()
    EXE_OK = True
Else
    MsgBox("エラー！　起動するには、" & vbCrLf & menu_path & vbCrLf & "が必要です。")
End If

Me.ShowInTaskbar = False
Me.TopMost = True

tmp_fchk()

    End Sub


    Public Sub tmp_fchk()
On Error GoTo err_
Dim f_arrays() As String

f_arrays = System.IO.Directory.GetFiles(Application.StartupPath, "*.csv", IO.SearchOption.AllDirectories)
' UBound is the count minus one, so the prompt appears at 51 or more CSV files, subfolders
' included.
If UBound(f_arrays) >= 50 Then
    Dim messg As String
    messg = "検索結果の一時保存ファイル　*.csv　が50個を越えました。" & Environment.NewLine & "全削除して良いですか？" & Environment.NewLine & "または、フォルダを開きますので、手操作で削除して下さい。"
    ' DefaultButton2 makes Cancel the default, so pressing Enter keeps the files.
    If MsgBox(messg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Cancel Then
    Else
        Kill(Application.StartupPath & "\*.csv")
        MsgBox("削除しました。")
    End If
    ' The folder opens on both OK and Cancel; on Linux through xdg-open, as BT_CSV does.
    If Environment.OSVersion.Platform = PlatformID.Unix Then
        Process.Start("xdg-open", """" & Application.StartupPath & """")
    Else
        System.Diagnostics.Process.Start(Application.StartupPath)
    End If
End If

Exit Sub
err_:
On Error Resume Next 'エラーの場合次の行を実行
Debug.Print("Error! tmp_fchk")

End Sub


    Public Sub ext_fread()
On Error Resume Next 'エラーの場合次の行を実行

' Under Resume Next, a missing key or a non-numeric value leaves that variable unset and the other
' reads still run; the file is then deleted, so its options apply to one launch only.
If System.IO.File.Exists(ext_fnamep) = True Then

    ex_r_mode = Integer.Parse(read_extf("r_mode"))
    ex_fshow = Integer.Parse(read_extf("fshow"))
    ex_data1 = read_extf("data1")
    ex_data2 = read_extf("data2")
    ex_sqlistn = Integer.Parse(read_extf("sqlistn"))
    ex_exen = Integer.Parse(read_extf("exen"))
    ex_csvfn = read_extf("csvfn")
    ex_csvm = read_extf("csvm")
    ex_exit = Integer.Parse(read_extf("exit"))
    If ex_fshow = 0 Then
        ex_exit = 0
    End If
    System.IO.File.Delete(ext_fnamep)

Else

End If

Exit Sub
err_:

On Error Resume Next 'エラーの場合次の行を実行
Debug.Print("Error! ext_fread")
If System.IO.File.Exists(ext_fnamep) = True Then
    System.IO.File.Delete(ext_fnamep)
End If

End Sub

    ''' <summary>
    ''' Both clicking and hovering over Button1 either close the form after a failed load or send it
    ''' back off-screen.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
On Error Resume Next 'エラーの場合次の行を実行

If EXE_OK = False Then
    Me.Close()
Else
    Me.Location = New Point(5000, 5000)
End If

End Sub

    Private Sub Button1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseMove
On Error Resume Next 'エラーの場合次の行を実行

If EXE_OK = False Then
    Me.Close()
Else
    Me.Location = New Point(5000, 5000)
End If

End Sub

    Private Sub Help_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

On Error Resume Next 'エラーの場合次の行を実行

    lb_one = False

End Sub

    Private Sub Help_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick

    End Sub

    ''' <summary>
    ''' Label1_Click calls this once the password matches.
    ''' </summary>
    Sub admin_m()
On Error Resume Next 'エラーの場合次の行を実行
    Fm_main.GroupBox3.Visible = True
    Fm_main.RadioButton1.Visible = True
    Fm_main.RadioButton2.Visible = True

    Fm_main.TB_select.Visible = True
End Sub


    Private Sub Help_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
On Error GoTo err_

Dim FileList() As String '配列
Dim Path As String
' Only the first dropped file is imported, through a temporary tmp.txt written beside it.
FileList = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
Path = System.IO.Path.GetDirectoryName(FileList(0))
MsgBox("インポート出来るファイルは、shift jisのテキストファイルです。" & vbCrLf & "このインポートプログラムではコードはチェックしていませんので、御注意下さい。")
code_conv("SHIFT-JIS", FileList(0), "utf8", Path & "\tmp.txt")
inport_exe(Path & "\tmp.txt", FileList(0))
System.IO.File.Delete(Path & "\tmp.txt")
Me.Close()
Exit Sub
err_:
On Error Resume Next 'エラーの場合次の行を実行

Debug.Print("Error! Help_DragDrop")

    End Sub

    Private Sub Help_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
On Error Resume Next 'エラーの場合次の行を実行
    'ドラッグ中のデータがファイルの場合、カーソルを変更する
    If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
        e.Effect = DragDropEffects.Copy
    Else
        e.Effect = DragDropEffects.None
    End If
    End Sub


    Private Sub Button1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Button1.DragDrop
On Error Resume Next 'エラーの場合次の行を実行

Dim fileList() As String '配列
fileList = CType(e.Data.GetData(DataFormats.FileDrop, False), String())

TopMost = True

' TopMost is raised only while the dropped path is shown.
MsgBox(fileList(0))

TopMost = False

End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
On Error Resume Next 'エラーの場合次の行を実行
Dim s As String
s = InputBox("入力してください", "タイトル")

' The empty check stops a blank or cancelled entry from matching an empty pass_d.
If s = pass_d And s <> "" Then
    admin_m()
    admin_md = True
    menu_show()
    Me.Location = New Point(5000, 5000)
Else
    MsgBox("パスワードが違います。")
End If

End Sub

    Sub inport_exe(ByVal moto_fpath As String, ByVal ori_f As String)
On Error GoTo err_
' Cancel returns before anything is written to menu_path.
If MsgBox("【" & ori_f & "】" & vbLf & "を暗号化してセットします。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Cancel Then
    Exit Sub
End If
暗号化.EncryptFile(moto_fpath, menu_path, "KEY_HERE")
' The new data is read only when Help_Load runs again, hence the restart.
MsgBox("インポート完了しました。再起動して下さい。")
Exit Sub
err_:
MsgBox(Err.Description)
On Error Resume Next 'エラーの場合次の行を実行
Debug.Print("Error! inport_exe")

End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub
End Class
