' Converts a text file from one character encoding to another. It reads all the bytes, decodes
' them to a string with the source encoding, and re-encodes that string with the target encoding
' into a new file. Encoding names are upper-cased and matched against JIS, EUC, UNICODE, UTF7 and
' UTF8, and any other name is treated as Shift-JIS.
Imports System.IO
Imports System.Text

Module MD_codeconv

    Public Sub conv_test()
        ' "utf8" upper-cases to UTF8. "SHIFT-JIS" falls to the default branch, which is also
        ' Shift-JIS.
        code_conv("SHIFT-JIS", _
                   "C:\tmp\test.csv", _
                   "utf8", _
                   "C:\tmp\tmp\test1.csv")

    End Sub

    Public Sub code_conv(ByVal moto_c As String, _
                          ByVal moto_p As String, _
                          ByVal saki_c As String, _
                          ByVal saki_p As String)

        Dim read_file() As Byte = {}
        Dim msg As String

        Dim moto_stream As Stream = Nothing
        Dim saki_stream As Stream = Nothing

        Dim moto_reader As BinaryReader = Nothing
        Dim saki_writer As BinaryWriter = Nothing

        Try
            ' 読込

            moto_stream = File.Open(moto_p, FileMode.Open, FileAccess.Read)
            moto_reader = New BinaryReader(moto_stream)
            ' The whole file is read into memory in one call.
            ReDim read_file(moto_stream.Length - 1)
            read_file = moto_reader.ReadBytes(moto_stream.Length)
            moto_reader.Close()
            moto_stream.Close()

            ' テキスト変換
            Select Case UCase(moto_c)
                Case "JIS"
                    msg = Encoding.GetEncoding("ISO-2022-JP").GetString(read_file)
                Case "EUC"
                    msg = Encoding.GetEncoding("EUC-JP").GetString(read_file)
                Case "UNICODE"
                    msg = Encoding.GetEncoding("UNICODE").GetString(read_file)
                Case "UTF7"
                    msg = Encoding.GetEncoding("UTF-7").GetString(read_file)
                Case "UTF8"
                    msg = Encoding.GetEncoding("UTF-8").GetString(read_file)
                Case Else
                    msg = Encoding.GetEncoding("SHIFT-JIS").GetString(read_file)
            End Select
            ' Characters the target cannot represent are replaced by the encoder's fallback
            ' character. GetBytes writes no byte-order mark.
            Select Case UCase(saki_c)
                Case "JIS"
                    read_file = Encoding.GetEncoding("ISO-2022-JP").GetBytes(msg)
                Case "EUC"
                    read_file = Encoding.GetEncoding("EUC-JP").GetBytes(msg)
                Case "UNICODE"
                    read_file = Encoding.GetEncoding("UNICODE").GetBytes(msg)
                Case "UTF7"
                    read_file = Encoding.GetEncoding("UTF-7").GetBytes(msg)
                Case "UTF8"
                    read_file = Encoding.GetEncoding("UTF-8").GetBytes(msg)
                Case Else
                    read_file = Encoding.GetEncoding("SHIFT-JIS").GetBytes(msg)
            End Select

            ' 書込
            saki_stream = File.Open(saki_p, FileMode.Create, FileAccess.Write)
            saki_writer = New BinaryWriter(saki_stream)
            saki_writer.Write(read_file)
        Catch imperr As Exception
            Throw imperr
        Finally
            ' Runs on both success and failure. Streams already closed above are closed again,
            ' which Close tolerates.
            If Not (moto_reader Is Nothing) Then
                moto_reader.Close()
            End If
            If Not (saki_writer Is Nothing) Then
                saki_writer.Close()
            End If
            If Not (moto_stream Is Nothing) Then
                moto_stream.Close()
            End If
            If Not (saki_stream Is Nothing) Then
                saki_stream.Close()
            End If
        End Try
        '共有ファイルの文字コードをUTF８などコード変換するモジュール

    End Sub


End Module
