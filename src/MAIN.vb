' Holds the connection settings and menu tables shared across the program, and fills them from a
' menu text. menu_show parses menu_dcdata into S_IP, S_ID, S_PW, S_DB and pass_d. It also fills
' the parallel arrays cmd_menu, cmd_help and SQL_C, one index per ListBox1 entry. S_CHK pings the
' server in S_IP, so it depends on menu_show having run. e_menuchk stops the program when a
' required local folder is absent.
Imports System.Data.SqlClient
Imports System.IO

Module MAIN
    Public S_IP, S_ID, S_PW, S_DB, select_t As String
    ''' <summary>
    ''' 1001 slots each, indexed 0 to 1000 by menu position.
    ''' </summary>
    Public cmd_menu(1000), SQL_C(1000), cmd_help(1000) As String
    Public menu_path, menu_path1, menu_dcdata As String
    Public admin_md, lb_one As Boolean
    Public pass_d As String
    Public ini_f As Boolean
    Public csv_fn As String

    Public Const ext_fname As String = "Quick-SQL_ext.ini" '外出しINIファイルの名称
    Public ext_fnamep As String

    Public ex_r_mode As Integer
    Public ex_fshow As Integer
    Public ex_data1 As String
    Public ex_data2
    Public ex_sqlistn As Integer
    Public ex_exen As Integer
    Public ex_csvfn, ex_csvm As String
    Public ex_exit As Integer

    Public sp_delete As Boolean

    Public Sub main()
    End Sub

#Region "通信系モジュール"

    Public Sub S_CHK() 'サーバー稼動チェックモジュール
        On Error Resume Next 'エラー処理
        Dim objPing As System.Management.ManagementObject
        Dim objMOS As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher()
        objMOS = New System.Management.ManagementObjectSearcher( _
                            "select * from Win32_PingStatus where address = '" & Replace(Replace(S_IP, "\", "\\"), "'", "\'") & "'")
        Dim objMOC As System.Management.ManagementObjectCollection = objMOS.Get()
        For Each objPing In objMOC
            ' A StatusCode of 0 is a reply and ends the check. A missing or non-zero code shows
            ' the message.
            If objPing.Properties("StatusCode").Value Is Nothing Or Convert.ToInt32(objPing.Properties("StatusCode").Value) <> 0 Then
                MsgBox("サーバーが稼働していません")
            Else
                Exit Sub

            End If
        Next
    End Sub
#End Region

#Region "Exact_menuチェック"
    Public Sub e_menuchk()
        On Error Resume Next
        ' Checked only when the shared directory is reachable. End terminates the application at
        ' once.
        If Directory.Exists("\\fileserver.example\s2設計") = True Then
            If Directory.Exists("C:\exact\menu") = False Then
                MsgBox("本ソフトを利用するには、Exact Menuをインストールする必要があります。")
                End
            End If
        End If
    End Sub
#End Region

#Region "メニュー表示モジュール"

    Public Sub menu_show()
        On Error GoTo Err_STOP

        Dim C_count As Integer
        Dim slashseparate1() As String

        Fm_main.ListBox1.Items.Clear()

        Dim sr As StringReader = New StringReader(menu_dcdata)
        Dim dbil_fg As Boolean

        ' Starts at -1 so that the increment after the header line puts the first menu entry at
        ' index 0.
        C_count = -1

        While sr.Peek > -1

            Dim instr As String
            instr = sr.ReadLine() '１行取得
            slashseparate1 = instr.Split(","c)

            If Not dbil_fg Then
                dbil_fg = True
                ' The header line holds five fields in this order: server, user ID, password,
                ' database and pass_d. Fewer fields throw, and parsing ends in the handler.
                S_IP = slashseparate1(0)
                S_ID = slashseparate1(1)
                S_PW = slashseparate1(2)
                S_DB = slashseparate1(3)
                pass_d = slashseparate1(4)
            Else

                ' For non-admin users, a ★ line becomes a [Spare] placeholder and its SQL line is
                ' read and discarded. This keeps later indexes aligned with the list box.
                If VBStrings.Left(instr, 1) = "★" And Not admin_md Then
                    SQL_C(C_count) = " "
                    Fm_main.ListBox1.Items.Add("[Spare]")
                    cmd_menu(C_count) = "[Spare]"
                    cmd_help(C_count) = ""

                    instr = sr.ReadLine() '１行取得

                Else
                    ' Each entry is a "name,help" line followed by its SQL line. Example:
                    ' "Sales,monthly" then "SELECT 1" fills index 0. A label line without a comma
                    ' throws on field 1.
                    Fm_main.ListBox1.Items.Add(slashseparate1(0))

                    cmd_menu(C_count) = slashseparate1(0)
                    cmd_help(C_count) = slashseparate1(1)

                    instr = sr.ReadLine() '１行取得

                    SQL_C(C_count) = instr
                End If

            End If

            C_count = C_count + 1
        End While
        sr.Close()

        Exit Sub

Err_STOP:
        On Error Resume Next
        Debug.Print("Error! menu_show")

    End Sub


#End Region


End Module
