Imports System.IO

Module Module_Program

    ' The program XML as the page last handed it over (BlocklyHost.SetProgram) or as it was read from file.
    Friend BlocklyProgram As String = ""

    Friend Sub Load_Program(FilePathAndName As String)
        ' An empty argument keeps the current ProgramFile_PathAndName, so Load_Program("") reloads
        ' the last file.
        If FilePathAndName <> "" Then ProgramFile_PathAndName = FilePathAndName
        ' Cleared first: a missing or unset file gives an empty workspace rather than the previous
        ' program.
        BlocklyProgram = ""
        If ProgramFile_PathAndName <> "" AndAlso File.Exists(ProgramFile_PathAndName) Then
            BlocklyProgram = File.ReadAllText(ProgramFile_PathAndName)
        End If
        ' Before WebView2 is ready only BlocklyProgram changes; SetBlocklyToolboxAndWorkspace
        ' sends the same setWorkspace call.
        If Form1.WV2.CoreWebView2 IsNot Nothing Then ExecuteScriptFunction("setWorkspace(" & JsString(BlocklyProgram) & ")")
        Form1.ShowWindowTitle()
    End Sub

    Friend Sub Save_Program(FilePathAndName As String)
        If FilePathAndName = "" Then Exit Sub
        ' Writes BlocklyProgram as the page last reported it through BlocklyHost.SetProgram; the
        ' page is not asked again.
        File.WriteAllText(FilePathAndName, BlocklyProgram)
    End Sub

    Friend Sub LoadProgramDialog()
        Using d As New OpenFileDialog With {.Filter = "Programs (*.xml)|*.xml", .FileName = ProgramFile_PathAndName}
            If d.ShowDialog() = DialogResult.OK Then Load_Program(d.FileName)
        End Using
    End Sub

    Friend Sub SaveProgramDialog()
        Using d As New SaveFileDialog With {.Filter = "Programs (*.xml)|*.xml", .FileName = ProgramFile_PathAndName}
            If d.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' Stored before saving so ShowWindowTitle shows the new name.
            ProgramFile_PathAndName = d.FileName
            Save_Program(ProgramFile_PathAndName)
            Form1.ShowWindowTitle()
        End Using
    End Sub

    Friend Sub LodedProgramMessage()
        AddTextToOutputBox("Program: " & Path.GetFileName(ProgramFile_PathAndName) & vbCrLf)
    End Sub

End Module
