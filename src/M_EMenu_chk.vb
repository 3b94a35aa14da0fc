''' <summary>
''' Checks that a specific process is running and ends the application with End if it is not. If the
''' process lookup itself fails, the handler asks for a password in an InputBox. The expected text
''' lets the function return and the program continue, and any other input ends the program.
''' </summary>
Module M_EMenu_chk
    Public Function exact_mas_chk()
        On Error GoTo Err_STOP

        '実行中のプロセスをすべて取得する

        exact_mas_chk = False

        Dim ProcessList As System.Diagnostics.Process()
        ProcessList = System.Diagnostics.Process.GetProcesses()

        Dim temp_pro As System.Diagnostics.Process

        For Each temp_pro In ProcessList

            If temp_pro.ProcessName = "Exact_mas" Then
                exact_mas_chk = True
                GoTo End_MAS
            End If

        Next

End_MAS:

        If Not exact_mas_chk Then
            MsgBox("Quick-SQLを使用するには、Exact Menuの起動が必要です。")
            End
        End If

        Exit Function

Err_STOP:
        '処理中にエラー
        On Error Resume Next
        Debug.Print("Error! exact_mas_chk")

        Dim pass_in As String

        pass_in = InputBox("Exact Menu起動チェックエラーしました！" & vbCrLf & "パスワードを入力すれば、プログラムは続けて動作可能です。入力して下さい。")
        If pass_in = "PASSWORD_PLACEHOLDER" Then
            Exit Function
        Else
            MsgBox("パスワードが違います。")
            End
        End If

        Exit Function

    End Function

End Module
