''' <summary>
''' Appends one line to a CSV log on a network share, holding the computer name, a fixed label with
''' the application version, and the current time. If the folder is missing, nothing is written. A
''' write failure shows a message box and writes to the console, and Finally disposes the writer
''' either way.
''' </summary>
Module access_data
    Public Sub access_data_write()
        If System.IO.Directory.Exists("\\fileserver.example\Exact\sp_tool_open\sp_tool_data\") Then 'ディレクトリがあるか
            Dim sw As System.IO.StreamWriter = Nothing
            Try
                sw = New System.IO.StreamWriter("\\fileserver.example\Exact\sp_tool_open\sp_tool_data\Q-Magic_Ex_access.csv", True, System.Text.Encoding.Default)
                sw.WriteLine(Environ("ComputerName") & ",Q-Magic_Ex, Ver. " & My.Application.Info.Version.ToString & "," & Now())
                sw.Flush()
                sw.Close()
            Catch ex As Exception
                MsgBox("エラー")
                Console.WriteLine("access_data_write　err!")
                Console.WriteLine(ex.Message)
            Finally
                If sw IsNot Nothing Then sw.Dispose()
            End Try
        End If
    End Sub
End Module
