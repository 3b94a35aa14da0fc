' Runs a query typed or chosen on the main form against SQL Server and shows the result rows as
' text in a message box. 接続1 builds the connection string, opens the connection and hands it,
' already open, to ExecuteReaderTest, which reads the rows and closes only the reader. Both
' routines catch their own errors, show them in a message box and print a debug line.
Imports System.Data.SqlClient

Module DataGridView以外の方法
    Private Sub 接続test()
        Call 接続1()
    End Sub
    Public Sub 接続1()
        On Error GoTo L0
        ' 接続文字列生成
        Dim strConn As String = String.Empty

        strConn += "Data Source         = 192.168.0.11;"
        strConn += "User ID             = sec;"
        strConn += "Password            = <password>;"
        strConn += "Initial Catalog     = sec;"


        ' インスタンス生成
        Dim cSqlConnection As New SqlConnection(strConn)


        ' 接続
        cSqlConnection.Open()

        ' ExcuteReaderテスト
        Call ExecuteReaderTest(cSqlConnection)

        ' 接続終了
        cSqlConnection.Close()
        ' ExecuteReaderTest handles its own errors, so a failure inside it still returns here and
        ' reaches Close and Dispose.
        cSqlConnection.Dispose()
        Exit Sub
L0:
        MsgBox(Err.Description)
        On Error Resume Next
        Debug.Print("Error! 接続1")

    End Sub
    Public Sub ExecuteReaderTest( _
   ByVal cSqlConnection As SqlConnection)
        On Error GoTo L0
        ' コマンド生成
        Dim sqlcmd As SqlClient.SqlCommand = cSqlConnection.CreateCommand
        Dim mycmd As String

        Dim str As String

        ' RadioButton2 picks the SQL source: when it is checked, Label2's text is run, otherwise
        ' the free text in TB_select.
        If Fm_main.RadioButton2.Checked = True Then
            mycmd = Fm_main.Label2.Text
        Else
            mycmd = Fm_main.TB_select.Text
        End If

        ' コマンド設定
        sqlcmd.CommandText = mycmd
        ' ここでExcuteReader実行(out的要素なので変数ではなく取得する必要あり)
        Dim cSqlDataReader As SqlClient.SqlDataReader
        ' Disposing the command afterwards does not close this reader, so rows are still read
        ' below.
        cSqlDataReader = sqlcmd.ExecuteReader()
        ' コマンド実行後はCommand閉じる
        sqlcmd.Dispose()

        Dim i As Integer
        str = ""

        Dim c_num As Integer
        ' FieldCount is the number of result columns. If OK is pressed, 5 columns become 3, while
        ' 2 stay 2 because of the > 3 check.
        c_num = cSqlDataReader.FieldCount
        ' データ取得

        MsgBox("取得出来ました。列数＝" & c_num)
        ' OK caps output at the first 3 columns and Cancel keeps them all; Enter picks Cancel
        ' because it is the default button.
        If MsgBox("出力列数を頭3個のみにしますか（高速処理の為）", vbOKCancel + vbQuestion + vbDefaultButton2, "確認") = vbOK Then
            If c_num > 3 Then c_num = 3
        Else
        End If
        While cSqlDataReader.Read()

            ' 取得データを使った処理
            For i = 0 To c_num - 1
                ' Values are joined with no separator, so each row becomes one run-together line.
                str &= cSqlDataReader(i).ToString()
            Next
            str &= System.Environment.NewLine

        End While
        ' 閉じる
        cSqlDataReader.Close()

        ' If the query returns no rows, str stays empty and an empty box is shown.
        MessageBox.Show(str)

        Exit Sub
' Any failure above is shown, then the routine returns.
L0:
        MsgBox(Err.Description)
        On Error Resume Next
        Debug.Print("Error! ExecuteReaderTest")
    End Sub
End Module
