Imports System.Data.SqlClient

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

    Private Sub BT_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_OK.Click
        On Error GoTo Err_STOP

        ' FM_AC の自動変換(全角・半角・大文字・小文字)
        If CBool(INI_D(5)) Then CB_AC.Text = StrConv(CB_AC.Text, VbStrConv.Wide)
        If CBool(INI_D(6)) Then CB_AC.Text = StrConv(CB_AC.Text, VbStrConv.Narrow)
        If CBool(INI_D(7)) Then CB_AC.Text = StrConv(CB_AC.Text, VbStrConv.Uppercase)
        If CBool(INI_D(8)) Then CB_AC.Text = StrConv(CB_AC.Text, VbStrConv.Lowercase)
        Dim in_t As String = CB_AC.Text

        ' 入力履歴の学習は、オートコンプリートが有効で履歴を固定していないときだけ
        If CBool(INI_D(0)) And Not CBool(INI_D(3)) Then
            T_ADD()
            AUTO_CONP()
        End If
        If CBool(INI_D(4)) And in_t <> "" Then Clipboard.SetText(in_t)

        Dim mycmd As String
        If RadioButton1.Checked = True Then
            mycmd = TB_select.Text
        Else
            mycmd = Label2.Text
        End If

        ' メニューの SQL はそのまま実行し、入力値は @data1 として渡す
        Using cn As New SqlConnection("Data Source=" & S_IP & ";Initial Catalog=" & S_DB & ";User ID=" & S_ID & ";Password=" & S_PW)
            Dim sqlcmd As New SqlCommand(mycmd, cn)
            sqlcmd.Parameters.AddWithValue("@data1", in_t)
            Dim dt As New DataTable
            Dim da As New SqlDataAdapter(sqlcmd)
            da.Fill(dt)
            DataGridView1.DataSource = dt
        End Using

        Exit Sub
Err_STOP:
        MsgBox(Err.Description)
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
