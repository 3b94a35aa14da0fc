''' <summary>
''' Brings to the front the first running Excel process whose main window title starts with
''' "Microsoft Excel - " plus f_name; for example, "A.xlsx" matches the title "Microsoft Excel -
''' A.xlsx". Once the search ends, every fetched Process object is disposed. An error skips to a
''' debug print only.
''' </summary>
Module Excel_EX
    ''==============================================================================
    Public Sub Excel_act(ByVal f_name As String)
        On Error GoTo L0
        Dim procsArray() As System.Diagnostics.Process
        ' アプリケーション名「Microsoft Excel -」の内、
        ' 先頭文字列「ファイルA」とマッチする
        procsArray = System.Diagnostics.Process.GetProcessesByName("Excel")
        Dim pattern As String = "Microsoft Excel - " + f_name
        For Each p As System.Diagnostics.Process In procsArray
            If p.MainWindowTitle.StartsWith(pattern) Then
                ' アクティブにする
                AppActivate(p.MainWindowTitle)
                Exit For
            End If
        Next
        For Each p As System.Diagnostics.Process In procsArray
            p.Dispose()
        Next
        Exit Sub
L0:
        On Error Resume Next
        Debug.Print("Error! Excel_act")

    End Sub
End Module
