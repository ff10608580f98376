Imports System.IO

Module Module_INI

    Private ReadOnly IniFile As String = Application.StartupPath & "\NordaTia.ini"

    Friend Sub Save_INI()
        With Form1
            ' When maximized or minimized, RestoreBounds gives the normal-state rectangle, so the
            ' saved size is the one to restore to.
            Dim b As Rectangle = If(.WindowState = FormWindowState.Normal, .Bounds, .RestoreBounds)
            Dim lines As New List(Of String) From {
                "Left=" & b.Left, "Top=" & b.Top, "Width=" & b.Width, "Height=" & b.Height,
                "WindowState=" & CInt(.WindowState),
                "Speed=" & .tkbar_Speed.Value, "Zoom=" & .tkbar_Zoom.Value, "Transparency=" & .tkbar_Transparency.Value,
                "Turbo=" & .rb_Turbo.Checked, "SplitterDistance=" & .SplitContainer1.SplitterDistance,
                "GroupBox1=" & .GroupBox1.Height, "GroupBox2=" & .GroupBox2.Height, "GroupBox3=" & .GroupBox3.Height,
                "Program=" & ProgramFile_PathAndName}
            File.WriteAllLines(IniFile, lines)
        End With
    End Sub

    Friend Sub Load_INI()
        If Not File.Exists(IniFile) Then Exit Sub
        Dim ini As New Dictionary(Of String, String)
        For Each line As String In File.ReadAllLines(IniFile)
            ' Splits at the first "=", so a Program path containing "=" survives; lines without
            ' "=" or starting with it are skipped, and a repeated key keeps its last value.
            Dim p As Integer = line.IndexOf("="c)
            If p > 0 Then ini(line.Substring(0, p).Trim) = line.Substring(p + 1).Trim
        Next
        Dim v As String = ""
        With Form1
            ' CInt throws on text that is not a number, which stops loading every key after it.
            If ini.TryGetValue("Left", v) Then .Left = CInt(v)
            If ini.TryGetValue("Top", v) Then .Top = CInt(v)
            If ini.TryGetValue("Width", v) Then .Width = CInt(v)
            If ini.TryGetValue("Height", v) Then .Height = CInt(v)
            ' Bounds are set before WindowState, so a window saved maximized keeps its saved
            ' normal size for restoring.
            If ini.TryGetValue("WindowState", v) Then .WindowState = CType(CInt(v), FormWindowState)
            If ini.TryGetValue("Speed", v) Then .tkbar_Speed.Value = CInt(v)
            If ini.TryGetValue("Zoom", v) Then .tkbar_Zoom.Value = CInt(v)
            If ini.TryGetValue("Transparency", v) Then .tkbar_Transparency.Value = CInt(v)
            ' Both statements after Then belong to the single-line If, so rb_Normal is only
            ' touched when the key exists.
            If ini.TryGetValue("Turbo", v) Then .rb_Turbo.Checked = CBool(v) : .rb_Normal.Checked = Not CBool(v)
            ' A distance outside what the SplitContainer allows makes WinForms throw here.
            If ini.TryGetValue("SplitterDistance", v) Then .SplitContainer1.SplitterDistance = CInt(v)
            If ini.TryGetValue("GroupBox1", v) Then .GroupBox1.Height = CInt(v)
            If ini.TryGetValue("GroupBox2", v) Then .GroupBox2.Height = CInt(v)
            If ini.TryGetValue("GroupBox3", v) Then .GroupBox3.Height = CInt(v)
            If ini.TryGetValue("Program", v) Then ProgramFile_PathAndName = v
        End With
    End Sub

End Module
