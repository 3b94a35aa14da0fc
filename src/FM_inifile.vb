' Reads and writes string values in INI files through the Windows ANSI profile-string API. GetIni
' and PutIni wrap the two kernel32 calls. The serchw and selw helpers save and load one key each
' in section "sys" of an INI file named after the assembly in the startup folder, and read_extf
' reads any "sys" key from the file whose path is held in ext_fnamep.
Imports System.Runtime.InteropServices
Module FM_inifile
    '---------------通过API读写INI文件----------- 
    '写INI文件 
    Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias "WritePrivateProfileStringA" _
    (ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFileName As String) As Int32 

    '读INI文件 
    Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileStringA" _
    (ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Int32, _
    ByVal lpFileName As String) As Int32 

    'GetIni  从INI文件中读出一个字符串 
    '参数: (  Apname  as   String)   节点名称;(  KeyName   as   String)   关键字;(  Defaults   as   String)   缺省值;  (Filename)   Ini文件名; 
    '返回值: 成功--返回从INI文件中读到的字符串; 失败--返回缺省值 
    Public Function GetIni(ByVal ApName As String, ByVal KeyName As String, _
               ByVal Defaults As String, ByVal Filename As String) As String 
        ' The API fills this fixed 255-character buffer, so longer values come back cut to fit.
        Dim InputString As String = Space(255) 
        GetPrivateProfileString(ApName, KeyName, Defaults, InputString, Len(InputString), Filename) 
        ' The API ends the text with a null, so only the part before the first Chr(0) is kept; for
        ' example, "abc" gives InStr 4 and Left takes 3 characters.
        GetIni = Left(InputString, InStr(InputString, Chr(0)) - 1) 
    End Function 

    '更改INI文件   PutIni()   过程 
    Public Sub PutIni(ByVal ApName As String, ByVal KeyName As String, _
          ByVal Param As String, ByVal Filename As String) 
        WritePrivateProfileString(ApName, KeyName, Param, Filename) 
    End Sub

   Public Sub serchw_wri(ByVal serchw As String)
        ' Write errors are ignored, so the caller carries on.
        On Error Resume Next
        PutIni("sys", "serchw", serchw, Application.StartupPath & "\" & My.Application.Info.AssemblyName & ".ini")
  End Sub
  Public Function read_serchw()
        On Error Resume Next
       ' Returns an empty string when the key is missing.
       Return GetIni("sys", "serchw", "", Application.StartupPath & "\" & My.Application.Info.AssemblyName & ".ini")
  End Function

  Public Sub selw_wri(ByVal selw As String)
        On Error Resume Next
        PutIni("sys", "selw", selw, Application.StartupPath & "\" & My.Application.Info.AssemblyName & ".ini")
  End Sub
  Public Function read_selw()
        On Error Resume Next
        Return GetIni("sys", "selw", "", Application.StartupPath & "\" & My.Application.Info.AssemblyName & ".ini")
  End Function
  '扩展功能bin
  Public Function read_extf(ByVal data1 As String)
        ' The key name comes from data1 and the file path from ext_fnamep; the result is empty
        ' when the key is absent.
        Return GetIni("sys", data1, "", ext_fnamep)
  End Function
  
    
End Module
