''' <summary>
''' Holds state shared across the program's modules and a few helpers: the title with the assembly
''' version, keeping a normal window inside its screen's working area, and raising and restoring the
''' Windows timer resolution in matched 1 ms calls. Output text is not shown here:
''' AddTextToOutputBox appends to ReceivedText and sets ReceivedTextChanged for whatever reads them.
''' </summary>
Module Module_Globals

    Friend EventsAreEnabled As Boolean
    Friend Running As Boolean
    Friend LoopMillisec As Integer
    Friend ReceivedText As String = ""
    Friend ReceivedTextChanged As Boolean
    Friend ProgramFile_PathAndName As String = ""
    Friend BlocklyFilesPath As String = Application.StartupPath & "\Blockly\"

    Private Declare Function timeBeginPeriod Lib "winmm.dll" (uPeriod As Integer) As Integer
    Private Declare Function timeEndPeriod Lib "winmm.dll" (uPeriod As Integer) As Integer

    Friend Function AppTitleAndVersion(ShowBuildAndRevision As Boolean) As String
        Dim v As Version = Reflection.Assembly.GetExecutingAssembly().GetName().Version
        Dim s As String = "NordaTia  " & v.Major & "." & v.Minor
        If ShowBuildAndRevision Then s &= "." & v.Build & "." & v.Revision
        Return s
    End Function

    Friend Sub LimitFormPosition(f As Form)
        If f.WindowState <> FormWindowState.Normal Then Exit Sub
        Dim wa As Rectangle = Screen.FromControl(f).WorkingArea
        ' Work area 0..1920 and a form 800 wide at Left 1500 give Min(1500, 1120) then Max(0,
        ' 1120) = 1120; a form wider than the area ends at the area's left edge.
        Dim l As Integer = Math.Max(wa.Left, Math.Min(f.Left, wa.Right - f.Width))
        Dim t As Integer = Math.Max(wa.Top, Math.Min(f.Top, wa.Bottom - f.Height))
        If l <> f.Left Or t <> f.Top Then f.Location = New Point(l, t)
    End Sub

    ' The scheduler calls exist only on Windows: elsewhere the timer resolution stays as it is.
    Friend Sub SchedulerMaxPrecision()
        Try
            ' Must be matched by SchedulerDefaultPrecision with the same period of 1.
            timeBeginPeriod(1)
        Catch
        End Try
    End Sub

    Friend Sub SchedulerDefaultPrecision()
        Try
            timeEndPeriod(1)
        Catch
        End Try
    End Sub

    Friend Sub AddTextToOutputBox(s As String)
        ReceivedText &= s
        ReceivedTextChanged = True
    End Sub

End Module
