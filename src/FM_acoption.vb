' Form handlers for the input-history options dialog. On load the in-memory history is written
' out, and the buttons let the user clear, back up or edit it. Editing shows the rules first and
' then opens the history file in Notepad. On closing, when INI_D(0) is True, the file is read back
' and RIREKI_READ then AUTO_CONP run, so changes made on disk reach the main form.
Partial Public Class FM_acoption

    Private Sub Button3_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Button3.Click
        On Error GoTo ErrRtn
        '確認ダイアログを表示する
        Dim result As MsgBoxResult = MsgBox("入力履歴データを削除します。", _
            MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        'ダイアログ結果確認
        If result = MsgBoxResult.Yes Then
            'YESボタンがクリックされたとき()
            If System.IO.File.Exists(INPUT_LOG.RIREKI_TF) Then
                ' Deleting only an existing file keeps a missing file from jumping to ErrRtn and
                ' skipping the array reset below.
                System.IO.File.Delete(INPUT_LOG.RIREKI_TF)
            End If
            ' ReDim without Preserve discards every stored entry and reallocates INI_D(1) slots;
            ' for example, INI_D(1) = 50 gives indices 0 to 49.
            ReDim INPUT_LOG.RIREKI_D(INPUT_LOG.INI_D(1) - 1)
            ReDim INPUT_LOG.A_COMP(INPUT_LOG.INI_D(1) - 1)
            Fm_main.CB_AC.Items.Clear()
            ' RIREKI_NN is set to -1 together with the emptied arrays and the cleared CB_AC list.
            INPUT_LOG.RIREKI_NN = -1
        Else
            'NOボタンがクリックされたとき()
        End If
        Exit Sub
ErrRtn:
        On Error Resume Next
        Debug.Print("Error! Button3_Click")
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Button5.Click
        ' Unlike the other handlers, errors here are ignored without any Debug.Print.
        On Error Resume Next
        '確認ダイアログを表示する
        Dim result As MsgBoxResult = MsgBox("現在の履歴データをバックアップします。", _
        MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        'ダイアログ結果確認
        If result = MsgBoxResult.Yes Then
            INPUT_LOG.D_BACK()
            'YESボタンがクリックされたとき()
        Else
            'NOボタンがクリックされたとき()
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Button4.Click
        On Error GoTo ErrRtn
        Button4.BackColor = Color.Green
        '確認ダイアログを表示する
        Dim result As MsgBoxResult = MsgBox("現在の履歴データをバックアップします。", _
        MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        'ダイアログ結果確認
        If result = MsgBoxResult.Yes Then
            'YESボタンがクリックされたとき()
            INPUT_LOG.D_BACK()
        Else
            'NOボタンがクリックされたとき()
        End If
        ' This check runs whichever answer was given to the backup prompt.
        If System.IO.File.Exists(INPUT_LOG.RIREKI_TF) Then
            Dim TT As String
            TT = "★編集方法★" & vbCrLf & _
            "現在の最大LOG設定値は【" & INPUT_LOG.INI_D(1) & "】です。" & vbCrLf & _
            "●最大LOGより行数が多い場合は、下が切り捨てられます。" & vbCrLf & _
            "●上のデータが最新で下が古いデータです。"
            MsgBox(TT, MsgBoxStyle.OkOnly)
            ' The OK-only message above blocks, so the editing rules are seen before Notepad
            ' opens. Process.Start does not wait, and edits are picked up only when the form
            ' closes.
            System.Diagnostics.Process.Start("Notepad", INPUT_LOG.RIREKI_TF)
        Else
            MsgBox("ファイルがありません。消去したか、まだ使用していない為に作成されていません。", MsgBoxStyle.OkOnly)
        End If
        Exit Sub
ErrRtn:
        On Error Resume Next
        Debug.Print("Error! Button4_Click")
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Button6.Click
        On Error Resume Next
        ' Mono の Process.Start はフォルダを開かないので、Linux では xdg-open に渡す
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' The quotes keep a startup path containing spaces as a single argument.
            Process.Start("xdg-open", """" & Application.StartupPath & """")
        Else
            System.Diagnostics.Process.Start(Application.StartupPath)
        End If
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Button9.Click
        On Error GoTo ErrRtn
        ' Above 100, the user gets a message and DBUG_R is not called.
        If INPUT_LOG.INI_D(1) > 100 Then
            MsgBox("最大LOG数が、100を超えるため、本機能は利用出来ません。", MsgBoxStyle.OkOnly)
        Else
            INPUT_LOG.DBUG_R()
        End If
        Exit Sub
ErrRtn:
        On Error Resume Next
        Debug.Print("Error! Button9_Click")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub FM_acoption_Activated(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub FM_acoption_FormClosing(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error GoTo ErrRtn
        ' The history is reread only when this flag is True; otherwise edits to the file stay on
        ' disk only.
        If INPUT_LOG.INI_D(0) = True Then
            Call INPUT_LOG.RIREKI_READ()
            Call INPUT_LOG.AUTO_CONP()
        End If
        Exit Sub
ErrRtn:
        On Error Resume Next
        Debug.Print("Error! FM_acoption_FormClosing")
    End Sub

    Private Sub FM_acoption_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Me.Load
        On Error GoTo ErrRtn
        ' Writing on load makes the file match memory before it is backed up or opened in Notepad.
        Call INPUT_LOG.RIREKI_WRITE()
        Exit Sub
ErrRtn:
        On Error Resume Next
        Debug.Print("Error! FM_acoption_Load")
    End Sub
End Class
