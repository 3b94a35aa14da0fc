''' <summary>
''' Keeps a capped history of strings entered in the main form's combo box, with the newest entry
''' last, and feeds that history back as the box's suggestion list. ini_p drives start-up in this
''' order: INI_DEF sets defaults, INI_READ overlays them from the settings file, RIREKI_READ loads
''' the history file into RIREKI_D, RIREKI_WRITE writes it back, and AUTO_CONP copies, orders and
''' loads it into the combo. stock_p and D_MATCH add new input, and RIREKI_WRITE persists it. All of
''' them share INI_D, whose slot 1 sets the history size that every history array and loop uses.
''' </summary>
Module INPUT_LOG
    Public Const maxlog_n As Integer = 1000
    Public Const minlog_n As Integer = 5
    ''' <summary>
    ''' Default history capacity, which INI_DEF copies into INI_D(1).
    ''' </summary>
    Public Const D_RIREKI As Integer = 30
    Public set_tmp As String
    Public logn_ch As Boolean
    ''' <summary>
    ''' Index of the last non-empty slot that NN_make finds scanning up from 0. It is -1 when the
    ''' history file is missing or slot 0 is empty.
    ''' </summary>
    Public RIREKI_NN As Integer
    ''' <summary>
    ''' Index 0 holds the oldest entry and index INI_D(1)-1 the newest. stock_p makes room by
    ''' shifting entries toward 0, which drops slot 0.
    ''' </summary>
    Public RIREKI_D() As String
    ''' <summary>
    ''' Display copy of RIREKI_D, so AUTO_CONP can sort it without disturbing the history order.
    ''' </summary>
    Public A_COMP() As String
    Public RIREKI_TF As String
    Public RIREKI_TFB As String
    ''' <summary>
    ''' Settings are held as strings in 21 slots, 0 to 20, matching the 21 lines INI_READ and
    ''' INI_WRITE handle. Slots are converted implicitly where used, so a non-numeric INI_D(1) sends
    ''' the history routines into their error handlers.
    ''' </summary>
    Public INI_D(20) As String

    Public Sub T_ADD()
        On Error Resume Next
        stock_p()
    End Sub

    Public Sub RIREKI_READ()
        On Error GoTo Err_STOP
        ' Sizing here as well as in ini_p lets this routine run on its own. With INI_D(1)=30 the
        ' slots are 0 to 29.
        ReDim RIREKI_D(INI_D(1) - 1)

        If System.IO.File.Exists(RIREKI_TF) Then

            Dim idx As Integer

            Dim L_data As New System.IO.StreamReader(RIREKI_TF, System.Text.Encoding.GetEncoding(932))

            ' The file's first line is the newest entry, so lines fill from the top index down. A
            ' shorter file makes ReadLine return Nothing, leaving the low slots empty. A longer
            ' file is cut off: with capacity 10, a 30-line file keeps its newest 10 lines.
            idx = INI_D(1) - 1

            While idx >= 0
                RIREKI_D(idx) = L_data.ReadLine
                idx = idx - 1
            End While
            NN_make()
            L_data.Close()


        Else  '履歴ファイルが存在しないとき
            RIREKI_NN = -1
        End If

        Exit Sub

Err_STOP:
        'データ取得の際に、エラー
        On Error Resume Next
        Debug.Print("Error! RIREKI_READ")
    End Sub

    Public Sub NN_make()
        On Error GoTo Err_STOP
        Dim nnn As Integer
        ' Stops at the first empty slot, and a Nothing slot compares equal to "". If no slot is
        ' empty, the loop ends with nnn = INI_D(1), giving RIREKI_NN = INI_D(1)-1. Example: slots
        ' 0 to 4 filled and slot 5 empty gives 4.
        For nnn = 0 To INI_D(1) - 1
            If RIREKI_D(nnn) = "" Then Exit For
        Next nnn
        RIREKI_NN = nnn - 1
        Exit Sub

Err_STOP:
        'データ取得の際に、エラー
        On Error Resume Next
        Debug.Print("Error! NN_make")
    End Sub

    Public Sub RIREKI_WRITE()
        On Error GoTo Err_STOP

        Dim idx As Integer

        '既存のファイルがあるとき、削除する（無条件）
        If (System.IO.File.Exists(RIREKI_TF)) Then
            'ファイルを削除する
            System.IO.File.Delete(RIREKI_TF)
        End If

        ' The file is written as code page 932, the encoding RIREKI_READ reads it with.
        Dim L_DATA As New System.IO.StreamWriter(RIREKI_TF, True, System.Text.Encoding.GetEncoding(932))

        ' Writes from the top index down, so the newest entry becomes the first line, the order
        ' RIREKI_READ expects. Exactly INI_D(1) lines are written, with empty slots as blank
        ' lines.
        idx = INI_D(1) - 1
        While (idx >= 0)
            L_DATA.WriteLine(RIREKI_D(idx))
            idx = idx - 1
        End While

        L_DATA.Close()  'ファイルをクローズする　必須
        ' Recomputed so RIREKI_NN follows any change stock_p made since the last load.
        NN_make()
        Exit Sub

Err_STOP:
        'データ取得の際に、エラー
        On Error Resume Next
        Debug.Print("Error! RIREKI_WRITE")
    End Sub

    Public Sub stock_p()
        '最後に入力した文字列を履歴ファイルに格納
        On Error GoTo Err_STOP

        Dim idx, idx1 As Integer
        Dim cln_data As String
        Dim tmp_f As Boolean

        ' The text comes straight from the combo box rather than a parameter, so whatever the box
        ' shows is what gets stored.
        cln_data = Fm_main.CB_AC.Text

        '履歴データに、現在テキストデータがあるか
        For idx = 0 To INI_D(1) - 1
            ' A match is moved to the newest slot instead of being stored twice. Example with
            ' capacity 30 and a match at slot 10: slots 11 to 29 move to 10 to 28, and the text
            ' lands in 29.
            If RIREKI_D(idx) = cln_data Then
                tmp_f = True

                ' The upper bound simplifies to INI_D(1)-2, the last slot that has a successor.
                For idx1 = idx To (idx + (INI_D(1) - 1 - idx) - 1)
                    RIREKI_D(idx1) = RIREKI_D(idx1 + 1)
                Next

                RIREKI_D(INI_D(1) - 1) = cln_data

                Exit For
            Else
                ' tmp_f is reset on each miss, but the loop exits on a hit, so after the loop it
                ' is True exactly when a match was found.
                tmp_f = False
            End If
        Next

        ' On no match, every entry shifts one toward 0, the oldest is lost, and the text becomes
        ' the newest. Empty text matches the first empty slot instead.
        If tmp_f = False Then
            For idx1 = 0 To INI_D(1) - 1 - 1
                RIREKI_D(idx1) = RIREKI_D(idx1 + 1)
            Next

            RIREKI_D(INI_D(1) - 1) = cln_data

        End If
        Exit Sub

Err_STOP:
        'データ取得の際に、エラー
        On Error Resume Next
        Debug.Print("Error! stock_p")
    End Sub

    ''' <summary>
    ''' Declared without a type, so it returns Object. The name feeds the settings path
    ''' StartupPath\&lt;name&gt;_ini.txt.
    ''' </summary>
    Public Function HPRO_P() '自身のプロジェクト名を返します（「INI」ファイルの名前として使う）
        On Error GoTo Err_STOP

        Dim process As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()

        HPRO_P = process.ProcessName 'プロジェクト名を取得する

        process.Close() 'プロセスのリソースを解放する　必須
        process.Dispose() '「Close」を呼び出しているので、なくてもいい

        Exit Function

Err_STOP:
        'データ取得の際に、エラー
        On Error Resume Next
        Debug.Print("Error! HPRO_P")
        Return HPRO_P
    End Function

    ''' <summary>
    ''' Returns True on an exact match anywhere in the history. Otherwise it records the combo text
    ''' and returns False. An error inside the loop leaves the result Nothing.
    ''' </summary>
    Public Function D_MATCH(ByVal IN_T As String)
        '過去に入力された値と完全一致する値があるか
        On Error GoTo Err_STOP

        Dim idx As Integer

        For idx = 0 To INI_D(1) - 1
            If RIREKI_D(idx) = IN_T Then
                D_MATCH = True
                Exit Function
            End If
        Next

        ' On a miss, the combo box text is stored as the newest entry, the others shifting down.
        stock_p()

        D_MATCH = False

        Exit Function
Err_STOP:
        On Error Resume Next
        Debug.Print("Error! D_MATCH")
        Exit Function

    End Function

    Public Sub D_BACK()
        '履歴ファイルを指定されたファイルにコピーする
        On Error GoTo Err_STOP

        ' Overwrites any existing backup. A missing source file goes to the handler, which prints
        ' to debug output without telling the user.
        System.IO.File.Copy(RIREKI_TF, RIREKI_TFB, True)
        MsgBox(RIREKI_TFB & vbCrLf & "として、現状ファイルをバックアップしました。")

        Exit Sub

Err_STOP:
        'ファイルのバック中にエラー
        On Error Resume Next
        Debug.Print("Error! D_BACK")

    End Sub

    Public Sub ini_p()
        On Error GoTo Err_STOP

        ' Order matters: defaults come first so INI_READ can overwrite them, and INI_D(1) must be
        ' final before the arrays are sized. The history must also be loaded before AUTO_CONP
        ' copies it.
        INI_DEF()
        INI_READ()
        ReDim RIREKI_D(INI_D(1) - 1)
        ReDim A_COMP(INI_D(1) - 1)
        RIREKI_READ()
        ' Writing straight back trims or pads the file to INI_D(1) lines, so lowering the capacity
        ' drops the oldest entries from disk.
        RIREKI_WRITE()

        AUTO_CONP()

        Fm_main.CB_AC.Select()

        Exit Sub

Err_STOP:
        'ファイル読み込みの時にエラー
        On Error Resume Next
        Debug.Print("Error! Fm_main_Load")

    End Sub

    Public Sub INI_WRITE()
        On Error GoTo Err_STOP
        'INI定義ファイルを作成する

        Dim idx As Integer = 0
        Dim FILENAME As String

        FILENAME = Application.StartupPath & "\" & HPRO_P() & "_ini.txt"

        'ファイル存在チェック
        If System.IO.File.Exists(FILENAME) Then
            'ファイルを削除する
            System.IO.File.Delete(FILENAME)
        End If

        '書き込むファイルが既に存在している場合は、上書きする
        Dim L_DATA As New System.IO.StreamWriter(FILENAME, True, System.Text.Encoding.GetEncoding(932))
        ' All 21 slots are written, one per line, including those INI_DEF leaves empty.
        While idx <= 20
            L_DATA.WriteLine(INI_D(idx))
            idx = idx + 1
        End While
        L_DATA.Close()  'ファイルをクローズする　必須

        Exit Sub
Err_STOP:
        'ファイル書き出しのとき
        ' The failure goes back to the caller, which shows it.
        Debug.Print("Error! INI_WRITE")
        Throw Err.GetException()

    End Sub

    Public Sub INI_READ()
        On Error GoTo Err_STOP
        'INIファイルを読み込む
        Dim idx As Integer
        Dim FILENAME As String
        FILENAME = Application.StartupPath & "\" & HPRO_P() & "_ini.txt"
        'ファイルが存在するときだけ、処理
        If System.IO.File.Exists(FILENAME) Then

            Dim L_DATA As New System.IO.StreamReader(FILENAME, System.Text.Encoding.Default)
            idx = 0
            ' Exactly 21 lines are read. A shorter file sets the trailing slots to Nothing, which
            ' replaces their defaults with empty values.
            While idx <= 20
                INI_D(idx) = L_DATA.ReadLine
                idx = idx + 1
            End While
            L_DATA.Close()
        End If

        Exit Sub
Err_STOP:
        'ファイル読み込みの時にエラー
        On Error Resume Next
        Debug.Print("Error! INI_READ")
    End Sub

    Public Sub INI_DEF()
        'INIファイルの初期化
        On Error GoTo Err_STOP

        ' Booleans and numbers are stored in their string forms, so True becomes "True" and
        ' D_RIREKI becomes "30".
        INI_D(0) = True  ' 入力データ
        INI_D(1) = D_RIREKI    '配列の数(D_RIREKI)
        INI_D(2) = 1     '表示順(1:あいうえお順,2:最後に入力された文字が上(逆),3:登録順
        INI_D(3) = False '1文字目で絞込
        INI_D(4) = True  '入力ログ履歴を記録する
        INI_D(5) = False '鳥番号入力機能を使用する
        INI_D(6) = False ' ""
        INI_D(7) = False ' ""
        INI_D(8) = False ' ""
        INI_D(9) = "OK"  'デフォルトボタン
        INI_D(10) = True ' デバッグモード

        Exit Sub
Err_STOP:
        On Error Resume Next
        Debug.Print("Error! INI_DEF")

    End Sub

    Public Sub AUTO_CONP()
        On Error GoTo Err_STOP

        Dim idx As Integer

        ' The string is converted to Boolean, so "True" fills the list and "False" just clears it.
        If INI_D(0) Then

            ' Clone makes a separate array, so sorting A_COMP leaves RIREKI_D in history order.
            A_COMP = RIREKI_D.Clone '配列のコピー。コピーできる便利や

            Select Case INI_D(2)

                Case 1
                    Array.Sort(A_COMP)

                ' Sorting and then reversing gives descending alphabetical order.
                Case 2
                    Array.Sort(A_COMP)
                    Array.Reverse(A_COMP)

                ' Any other value keeps history order, oldest first, because the newest entry sits
                ' in the last slot.
                Case Else 'デフォルト(３)

            End Select

            Fm_main.CB_AC.Items.Clear()

            For idx = 0 To INI_D(1) - 1
                ' Empty slots are skipped, so 3 entries among 30 slots add 3 items.
                If A_COMP(idx) <> "" Then
                    Fm_main.CB_AC.Items.Add(A_COMP(idx))
                End If
            Next

            Fm_main.CB_AC.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            Fm_main.CB_AC.AutoCompleteSource = AutoCompleteSource.ListItems

        Else
            Fm_main.CB_AC.Items.Clear()

        End If

        Exit Sub

Err_STOP:

        On Error Resume Next
        Debug.Print("Error! AUTO_CONP")

    End Sub

    Public Sub DBUG_R()
        On Error GoTo Err_STOP
        Dim idx As Integer
        Dim str1, str2, str3, str4 As String
        str2 = ""

        ' Shows slots 0 to 10, the ones INI_DEF sets.
        For idx = 0 To 10
            str4 = "INI_D( " & idx & ")=【" & INI_D(idx) & "】"
            Console.WriteLine(str4)
            str2 = str2 & str4 & vbCrLf

        Next


        str3 = ""
        For idx = 0 To INI_D(1) - 1
            str4 = "RIREKI_D( " & idx & ")=【" & RIREKI_D(idx) & "】"
            Console.WriteLine(str4)
            str3 = str3 & str4 & vbCrLf
        Next

        str1 = ""
        For idx = 0 To INI_D(1) - 1
            str4 = "A_COMP( " & idx & ")=【" & A_COMP(idx) & "】"
            Console.WriteLine(str4)
            str1 = str1 & str4 & vbCrLf
        Next

        str4 = str2 & vbCrLf & str3 & vbCrLf & str1
        MsgBox(str4 & vbCrLf & "クリップボードにも入れました。")

        System.Windows.Forms.Clipboard.SetText(str4)

        Exit Sub

Err_STOP:
        On Error Resume Next
        Debug.Print("Error! DBUG_R")
        Exit Sub

    End Sub

End Module
