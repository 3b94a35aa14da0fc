''' <summary>
''' A settings dialog that edits the autocomplete options held as strings in INPUT_LOG.INI_D and
''' saves them through INPUT_LOG.INI_WRITE. On load, cont_ini copies INI_D into the controls. The
''' user must validate a new maximum log count with Button8, which sets the shared flags
''' INPUT_LOG.set_tmp and INPUT_LOG.logn_ch. Button2 then reads those flags, resizes the history
''' arrays and writes every option back. Closing the form reloads history and completion data when
''' the feature is enabled. Unchecking CheckBox1 or resetting defaults with Button7 saves at once
''' and closes the form.
''' </summary>
Public Class FM_AC


    Private Sub FM_AC_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub FM_AC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error GoTo L0

        ' INI_D(0) is stored as CStr of a Boolean, so it holds "True" or "False", and CBool turns
        ' that text back into a flag.
        If CBool(INPUT_LOG.INI_D(0)) = True Then
            INPUT_LOG.RIREKI_READ()
            INPUT_LOG.AUTO_CONP()

        End If
        Exit Sub
L0:
        On Error Resume Next
        Debug.Print("Error! FM_AC_FormClosing")
    End Sub


    Private Sub FM_AC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        On Error GoTo L0


        ' Seeds the pending count with the saved value and marks it valid. Saving without pressing
        ' Button8 therefore keeps the current count, even if TextBox1 was edited.
        INPUT_LOG.set_tmp = INPUT_LOG.INI_D(1)
        INPUT_LOG.logn_ch = True

        Me.Button8.BackColor = Color.Green
        ' CheckBox8 is set only here and not in cont_ini, so a reset through Button7 does not
        ' refresh it on screen.
        Me.CheckBox8.Checked = CBool(INPUT_LOG.INI_D(10))
        'ログの変数化


        If CBool(INPUT_LOG.INI_D(0)) = True Then

            INPUT_LOG.RIREKI_WRITE()

        End If

        Me.TextBox2.Text = INPUT_LOG.INI_D(9)

        ' Must run after INI_D is ready, because the checks below read CheckBox1 and CheckBox2 as
        ' cont_ini sets them.
        Call cont_ini()
        Dim txt As String = ""
        Dim txt2 As String = ""

        If (Not Me.CheckBox1.Checked) Then
            txt = "★オートコンプリート機能は無効になっています。" & vbCrLf & _
                  "【～機能を使用する】をチェックして下さい。" & vbCrLf & vbCrLf

        End If

        If (Me.CheckBox2.Checked) Then
            txt2 = "★オートコンプリート履歴データは固定しています。" & vbCrLf & _
                   "【コンプリートデータを固定する】のチェックを外して下さい。"

        End If

        ' Either condition alone shows one warning. When both hold, txt and txt2 are joined into a
        ' single message.
        If (Not Me.CheckBox1.Checked) Or (Me.CheckBox2.Checked) Then
            MsgBox("【注意】" & vbCrLf & txt & txt2)

        End If


        Me.Label3.Text = "(max:" & INPUT_LOG.maxlog_n & ")"

        Exit Sub
L0:
        On Error Resume Next
        Debug.Print("Error! FM_AC_Load")

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next

        Me.Close()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error GoTo L0

        ' logn_ch is cleared at the start of Button8_Click and set again only after a successful
        ' validation. A rejected count therefore blocks the save here.
        If INPUT_LOG.logn_ch = True Then 'ログ数異常なし
            INPUT_LOG.INI_D(1) = INPUT_LOG.set_tmp
            'ログ数設定
            INPUT_LOG.RIREKI_D = New String(INPUT_LOG.INI_D(1) - 1) {}
            INPUT_LOG.A_COMP = New String(INPUT_LOG.INI_D(1) - 1) {}
        Else
            MsgBox("最大LOG数が異常です。再入力して下さい。")
            Exit Sub
        End If


        ' CStr writes "True" or "False", which cont_ini and the closing handler read back with
        ' CBool.
        INPUT_LOG.INI_D(0) = CStr(Me.CheckBox1.Checked)
        'オートコンプリート機能の有効性

        If Me.RadioButton1.Checked = True Then
            INPUT_LOG.INI_D(2) = "1"
        End If

        ' The radio buttons are checked in order, so if more than one were checked, the last match
        ' would win.
        If Me.RadioButton2.Checked = True Then
            INPUT_LOG.INI_D(2) = "2"
        End If

        If Me.RadioButton3.Checked = True Then
            INPUT_LOG.INI_D(2) = "3"
        End If

        'コンプリートソート
        INPUT_LOG.INI_D(3) = CStr(Me.CheckBox2.Checked)
        'データを固定する
        INPUT_LOG.INI_D(4) = CStr(Me.CheckBox3.Checked)
        'クリップボードへ
        INPUT_LOG.INI_D(5) = CStr(Me.CheckBox4.Checked)
        'オプション1～5
        INPUT_LOG.INI_D(6) = CStr(Me.CheckBox5.Checked)
        INPUT_LOG.INI_D(7) = CStr(Me.CheckBox6.Checked)
        INPUT_LOG.INI_D(8) = CStr(Me.CheckBox7.Checked)
        ' An empty TextBox2 keeps the old INI_D(9). Otherwise the new text is also shown at once
        ' on Fm_main.BT_OK.
        If Me.TextBox2.Text <> "" Then
            INPUT_LOG.INI_D(9) = Me.TextBox2.Text
            Fm_main.BT_OK.Text = INPUT_LOG.INI_D(9)
        End If


        INPUT_LOG.INI_D(10) = CStr(Me.CheckBox8.Checked)
        ' All of INI_D is written in one call, after every slot has been filled.
        INPUT_LOG.INI_WRITE()
        MsgBox("設定を保存しました。")
        Me.Close()

        Exit Sub
L0:
        MsgBox(Err.Description)
        On Error Resume Next
        Debug.Print("Error! Button2_Click")
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        On Error GoTo L0

        ' Turning the feature off bypasses Button2. It writes INI_D(0) immediately, empties the
        ' main form's completion list and closes the dialog.
        If Me.CheckBox1.Checked = False Then

            MsgBox("オートコンプリート機能を終了します。")
            INPUT_LOG.INI_D(0) = CStr(Me.CheckBox1.Checked)
            INPUT_LOG.INI_WRITE()

            Fm_main.CB_AC.Items.Clear()
            Me.Close()

        End If

        Exit Sub
L0:
        MsgBox(Err.Description)
        On Error Resume Next
        Debug.Print("Error! CheckBox1_CheckedChanged")
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        On Error GoTo L0

        If Me.CheckBox2.Checked = True Then
            MsgBox("チェックすると、入力履歴は固定され、入力履歴の学習機能はありません。")

        End If

        Exit Sub
L0:
        On Error Resume Next
        Debug.Print("Error! CheckBox2_CheckedChanged")
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        On Error GoTo L0

        Dim txt As String

        txt = "デフォルトに設定に戻して良いですか。" & vbCrLf & "デフォルトの最大LOG数は【" & INPUT_LOG.D_RIREKI & "】です。最大LOG数を現在より小さくすると、古いデータから削除されます。またオプションによりデータをテキスト編集可能です。"
        ' vbDefaultButton2 makes Cancel the default button, so pressing Enter does not reset
        ' anything.
        If MsgBox(txt, vbQuestion + vbOKCancel + vbDefaultButton2, "確認") = MsgBoxResult.Cancel Then
            Exit Sub

        End If

        ' The defaults are written before cont_ini runs, so the controls show exactly what was
        ' saved.
        INPUT_LOG.INI_DEF()
        INPUT_LOG.INI_WRITE()
        Call cont_ini()
        MsgBox("設定を保存しました。")
        Me.Close()
        Exit Sub
L0:
        MsgBox(Err.Description)
        On Error Resume Next
        Debug.Print("Error! Button7_Click")
    End Sub

    Public Sub cont_ini()
        On Error GoTo L0

        Me.CheckBox1.Checked = CBool(INPUT_LOG.INI_D(0))
        Me.TextBox1.Text = INPUT_LOG.INI_D(1)

        ' There is no Case Else, so a value other than "1" to "3" leaves the radio buttons
        ' unchanged.
        Select Case INPUT_LOG.INI_D(2)

            Case "1"
                Me.RadioButton1.Checked = True
            Case "2"
                Me.RadioButton2.Checked = True
            Case "3"
                Me.RadioButton3.Checked = True

        End Select
        ' The handler is detached while CheckBox2 is loaded from INI_D(3), so restoring a True
        ' value does not pop up the warning meant for the user's own click.
        RemoveHandler Me.CheckBox2.CheckedChanged, AddressOf CheckBox2_CheckedChanged
        Me.CheckBox2.Checked = CBool(INPUT_LOG.INI_D(3))
        AddHandler Me.CheckBox2.CheckedChanged, AddressOf CheckBox2_CheckedChanged

        Me.CheckBox3.Checked = CBool(INPUT_LOG.INI_D(4))
        Me.CheckBox4.Checked = CBool(INPUT_LOG.INI_D(5))
        Me.CheckBox5.Checked = CBool(INPUT_LOG.INI_D(6))
        Me.CheckBox6.Checked = CBool(INPUT_LOG.INI_D(7))
        Me.CheckBox7.Checked = CBool(INPUT_LOG.INI_D(8))

        Exit Sub
L0:
        On Error Resume Next
        Debug.Print("Error! cont_ini")
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        On Error GoTo L0

        ' The flag stays False on every early exit, so Button2 refuses to save until a count
        ' passes validation here.
        INPUT_LOG.logn_ch = False 'ログ数異常にする

        If n_chk() = True Then
            Dim txt As String
            txt = "最大LOG数を現在より小さくすると、古いデータから削除されます。またオプションによりデータをテキスト編集可能です。"
            If MsgBox(txt, vbQuestion + vbOKCancel + vbDefaultButton2, "確認") = MsgBoxResult.Cancel Then
                Me.TextBox1.Text = INPUT_LOG.INI_D(1)
                Exit Sub

            End If
        Else

            ' On failure the rejected text is kept in set_tmp, TextBox1 returns to the saved
            ' value, and the button turns red.
            INPUT_LOG.set_tmp = Me.TextBox1.Text

            MsgBox("再入力して下さい。" & vbCrLf & INPUT_LOG.minlog_n & "～" & INPUT_LOG.maxlog_n & "が有効です。")
            Me.TextBox1.Text = INPUT_LOG.INI_D(1)
            Me.Button8.BackColor = Color.Red

            Exit Sub
        End If

        'ログ数セット
        INPUT_LOG.set_tmp = Me.TextBox1.Text
        ' Green marks a validated count. The value is applied to INI_D(1) only when Button2 saves.
        Me.Button8.BackColor = Color.Green
        MsgBox("値は有効です。" & vbCrLf & "★まだ設定は保存されていません。【設定保存を行って下さい。】")
        INPUT_LOG.logn_ch = True 'ログ数正常にする
        Exit Sub
L0:
        On Error Resume Next
        Debug.Print("Error! Button8_Click")
    End Sub

    ''' <summary>
    ''' Returns True only when TextBox1 parses as an Integer within minlog_n to maxlog_n, both ends
    ''' included. For example, "abc" fails TryParse and returns False. If an error occurs, the
    ''' function exits without setting a return value.
    ''' </summary>
    Public Function n_chk()
        On Error GoTo L0

        Dim i As Integer

        If Integer.TryParse(Me.TextBox1.Text, i) = True Then
            ' The comparisons are strict, so a value exactly equal to minlog_n or maxlog_n is
            ' accepted.
            If i < INPUT_LOG.minlog_n Or i > INPUT_LOG.maxlog_n Then
                n_chk = False
            Else
                n_chk = True
            End If
        Else

            n_chk = False
        End If

        Exit Function
L0:
        On Error Resume Next
        Debug.Print("Error! n_chk")
        Exit Function
    End Function

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        ' CheckBox4 and CheckBox5 exclude each other, but both may be left unchecked.
        If Me.CheckBox4.Checked = True Then
            Me.CheckBox5.Checked = False
        End If
    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        If Me.CheckBox5.Checked = True Then
            Me.CheckBox4.Checked = False
        End If
    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        ' CheckBox6 and CheckBox7 follow the same pairing rule as CheckBox4 and CheckBox5.
        If Me.CheckBox6.Checked = True Then
            Me.CheckBox7.Checked = False
        End If
    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        If Me.CheckBox7.Checked = True Then
            Me.CheckBox6.Checked = False
        End If
    End Sub
End Class
