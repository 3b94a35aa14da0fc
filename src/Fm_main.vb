Imports System.Data.SqlClient

''' <summary>
''' Runs the chosen menu SQL with the typed text, shows the rows and exports them as CSV.
''' </summary>
Public Class Fm_main

    Private Sub Fm_main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failure jumps to Err_STOP, which only prints a debug line, so the remaining steps
        ' are skipped without a message.
        On Error GoTo Err_STOP

        ' 履歴ファイルとバックアップは、INI_WRITE の設定ファイルと同じく起動フォルダにプロジェクト名で置く
        ' (Path.Combine: Mono の Process.Start は引数の \ を落とすので、Notepad に渡す名前に \ を使わない)
        RIREKI_TF = IO.Path.Combine(Application.StartupPath, HPRO_P() & "_rireki.txt")
        RIREKI_TFB = IO.Path.Combine(Application.StartupPath, HPRO_P() & "_rireki_bak.txt")
        ini_p()
        BT_OK.Text = INI_D(9)

        ' メニューファイルは inport_exe と同じ鍵で復号する
        menu_dcdata = 暗号化.DecryptFile(menu_path, "KEY_HERE")
        menu_show()

        ' 前回の検索語と項目
        CB_AC.Text = read_serchw()
        ' Setting the item raises SelectedIndexChanged, which fills Label1 and Label2 for that
        ' entry.
        ListBox1.SelectedItem = read_selw()

        ' リモート操作(Help.ext_fread が Quick-SQL_ext.ini から読んだ値)
        If ex_r_mode = 1 Then
            ListBox1.SelectedIndex = ex_sqlistn
            CB_AC.Text = ex_data1
            If ex_fshow = 0 Then WindowState = FormWindowState.Minimized
            If ex_exen = 1 Then
                ' Called directly, so the grid is filled before the CSV is written; if the query
                ' fails, that handler shows its own message and the CSV gets the grid as it was.
                BT_OK_Click(BT_OK, EventArgs.Empty)
                ' A csvm of 1 appends and anything else overwrites, so in the remote test a file
                ' holding old ends up as the header plus one row.
                If ex_csvfn <> "" Then csv_write(ex_csvfn, ex_csvm = "1")
            End If
            ' Help の Load が終わってから閉じる
            If ex_exit = 1 Then BeginInvoke(New MethodInvoker(AddressOf Close))
        End If

        Exit Sub
Err_STOP:
        On Error Resume Next
        Debug.Print("Error! Fm_main_Load")
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' With nothing selected the index is -1, both lookups fail, and Resume Next leaves both
        ' labels unchanged.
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
        ' Taken after conversion, so the history, the clipboard and @data1 all get the converted
        ' text.
        Dim in_t As String = CB_AC.Text

        ' 入力履歴の学習は、オートコンプリートが有効で履歴を固定していないときだけ
        If CBool(INI_D(0)) And Not CBool(INI_D(3)) Then
            T_ADD()
            AUTO_CONP()
        End If
        ' Clipboard.SetText throws on an empty string, which would skip the query through
        ' Err_STOP.
        If CBool(INI_D(4)) And in_t <> "" Then Clipboard.SetText(in_t)
        ' Saved before the query, so they survive a failing query; the load reads them back.
        serchw_wri(in_t)
        selw_wri(ListBox1.Text)

        Dim mycmd As String
        ' RadioButton1 runs the SQL typed into TB_select; otherwise it runs Label2's statement,
        ' which the selection change set from SQL_C.
        If RadioButton1.Checked = True Then
            mycmd = TB_select.Text
        Else
            mycmd = Label2.Text
        End If

        ' メニューの SQL はそのまま実行し、入力値は @data1 として渡す
        Using cn As New SqlConnection("Data Source=" & S_IP & ";Initial Catalog=" & S_DB & ";User ID=" & S_ID & ";Password=" & S_PW)
            Dim sqlcmd As New SqlCommand(mycmd, cn)
            ' The input goes only as the parameter @data1, never into the SQL text.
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

    Private Sub BT_CSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_CSV.Click
        On Error GoTo Err_STOP

        ' 起動フォルダに日時の名前で書く(Help.tmp_fchk が数える *.csv)
        csv_fn = Format(Now, "yyyyMMdd_HHmmss") & ".csv"
        ' Names have one-second resolution and add is False, so two exports in the same second
        ' share one file and the later one overwrites it.
        Dim csv_path As String = IO.Path.Combine(Application.StartupPath, csv_fn)
        csv_write(csv_path, False)
        ' Mono の Process.Start は関連付けのプログラムを探さないので、Linux では xdg-open に渡す
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", """" & csv_path & """")
        Else
            Process.Start(csv_path)
        End If
        Excel_act(csv_fn)

        Exit Sub
Err_STOP:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' グリッドを CSV に書く。列名の行、次に1行ずつ。add なら既存のファイルに追加する。
    ''' </summary>
    Public Sub csv_write(ByVal fname As String, ByVal add As Boolean)
        ' With add True the header line is repeated before the appended rows.
        Dim sw As New IO.StreamWriter(fname, add, System.Text.Encoding.Default)
        Dim fields As New List(Of String)
        For Each col As DataGridViewColumn In DataGridView1.Columns
            fields.Add(csv_field(col.HeaderText))
        Next
        sw.WriteLine(String.Join(",", fields))
        For Each row As DataGridViewRow In DataGridView1.Rows
            fields.Clear()
            For Each cell As DataGridViewCell In row.Cells
                fields.Add(csv_field(Convert.ToString(cell.Value)))
            Next
            sw.WriteLine(String.Join(",", fields))
        Next
        sw.Close()
    End Sub

    ' カンマ・引用符・改行を含む値は引用符で囲み、中の引用符は二重にする
    Private Function csv_field(ByVal s As String) As String
        ' Example: say "hi" becomes "say ""hi""" and a,b becomes "a,b"; other values pass
        ' unchanged.
        If s.Contains(",") Or s.Contains("""") Or s.Contains(vbCr) Or s.Contains(vbLf) Then
            Return """" & s.Replace("""", """""") & """"
        End If
        Return s
    End Function

    Private Sub BT_AC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_AC.Click
        FM_AC.ShowDialog()
    End Sub

    Private Sub BT_OP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_OP.Click
        FM_acoption.ShowDialog()
    End Sub

    Private Sub BT_HELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_HELP.Click
        On Error Resume Next
        ' Help は画面外に置かれているので、メイン画面の右に戻す
        Help.Location = New Point(Me.Right, Me.Top)
        Help.Activate()
    End Sub

    Private Sub Fm_main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' The history is written first, because closing Help ends the program.
        RIREKI_WRITE()
        ' メインフォームは Help なので、これを閉じてプログラムを終える
        Help.Close()
    End Sub
End Class
