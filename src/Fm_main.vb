Public Class Fm_main

    Private Sub Fm_main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Err_STOP

        ' 履歴ファイルとバックアップは、INI_WRITE の設定ファイルと同じく起動フォルダにプロジェクト名で置く
        RIREKI_TF = Application.StartupPath & "\" & HPRO_P() & "_rireki.txt"
        RIREKI_TFB = Application.StartupPath & "\" & HPRO_P() & "_rireki_bak.txt"
        ini_p()
        BT_OK.Text = INI_D(9)

        ' メニューファイルは inport_exe と同じ鍵で復号する
        menu_dcdata = 暗号化.DecryptFile(menu_path, "KEY_HERE")
        menu_show()

        Exit Sub
Err_STOP:
        On Error Resume Next
        Debug.Print("Error! Fm_main_Load")
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        On Error Resume Next
        Label1.Text = cmd_help(ListBox1.SelectedIndex)
        Label2.Text = SQL_C(ListBox1.SelectedIndex)
    End Sub

    Private Sub BT_AC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_AC.Click
        FM_AC.ShowDialog()
    End Sub

    Private Sub BT_OP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_OP.Click
        FM_acoption.ShowDialog()
    End Sub

    Private Sub BT_HELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_HELP.Click
        On Error Resume Next
        ' Mono では Help_Load の ShowInTaskbar 変更後にハンドルが無くなるので、先にハンドルを作らせる
        Dim hwnd As IntPtr = Help.Handle
        ' Help は画面外に置かれているので、メイン画面の右に戻す
        Help.Location = New Point(Me.Right, Me.Top)
        Help.Activate()
    End Sub

    Private Sub Fm_main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        RIREKI_WRITE()
        ' メインフォームは Help なので、これを閉じてプログラムを終える
        Help.Close()
    End Sub
End Class
