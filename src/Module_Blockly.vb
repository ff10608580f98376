Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Web.WebView2.WinForms

Module Module_Blockly

    Friend BlocklyToolbox As String = ""

    ' The script is started and not awaited: a Turbo run may never return, and Break must still work.
    Friend Sub ExecuteScriptFunction(script As String)
        Try
            ' The task is dropped, so the script's result is never read here and a failure inside
            ' it goes unobserved; the Catch covers only what throws before a task exists.
            Form1.WV2.ExecuteScriptAsync(script)
        Catch
        End Try
    End Sub

    Friend Function JsString(s As String) As String
        ' Backslashes are doubled first, so the ones added for quotes and line breaks stay single;
        ' the text C:\a"b followed by CR LF becomes the literal "C:\\a\"b\r\n".
        Return """" & s.Replace("\", "\\").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n") & """"
    End Function

    Friend Sub ReadBloclyToolboxFromFile()
        If File.Exists(BlocklyFilesPath & "Toolbox.xml") Then BlocklyToolbox = File.ReadAllText(BlocklyFilesPath & "Toolbox.xml")
    End Sub

    Friend Sub SetBlocklyToolboxAndWorkspace()
        ExecuteScriptFunction("setToolbox(" & JsString(BlocklyToolbox) & ")")
        ExecuteScriptFunction("setWorkspace(" & JsString(BlocklyProgram) & ")")
    End Sub

    Friend Sub GetBlocklyToolbox()
        ExecuteScriptFunction("getToolbox()")
    End Sub

    Friend Sub DecodeBlocklyCommands(str As String, lstr As String)
        ' The prefix is tested on lstr but cut from str, so both must start with the same 8
        ' characters; "toolbox:<xml/>" leaves "<xml/>" in BlocklyToolbox.
        If lstr.StartsWith("toolbox:") Then BlocklyToolbox = str.Substring(8)
    End Sub

    Friend Sub AddHostObjectToScript(wv As WebView2)
        wv.CoreWebView2.AddHostObjectToScript("NordaTia", New BlocklyHost)
    End Sub

End Module

' The page calls chrome.webview.hostObjects.NordaTia.SetProgram(xml) on every change of the workspace.
<ComVisible(True), ClassInterface(ClassInterfaceType.AutoDual)>
Public Class BlocklyHost
    Public Sub SetProgram(xml As String)
        ' Each call replaces BlocklyProgram, so Save_Program writes what the page sent last.
        BlocklyProgram = xml
    End Sub
End Class
