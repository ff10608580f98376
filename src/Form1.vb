' Runs the main window of a block-programming editor. The program lives in a WebView2 page and is
' executed by script functions called in that page. Loading the form sets up layout and settings
' and then starts the browser; WV2_NavigationCompleted finishes setup once the page exists. A run
' either calls runTurbo once or starts Timer2, whose tick loops runSingleStep until
' BreakRunningLoop is set, while Timer1 copies ReceivedText into PrintTextBox whenever
' ReceivedTextChanged is set. Running, BreakRunningLoop and EventsAreEnabled are shared by all
' these paths, and EventsAreEnabled is cleared whenever code changes a control itself.
Imports System.IO
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms

Public Class Form1

    ' ========================================================================================================================
    '   GLOBAL DATA
    ' ========================================================================================================================

    Private ReadOnly SW As New Stopwatch
    ''' <summary>
    ''' Set to True to end the paced loop in Timer2_Tick. StopRunning also reads it to tell whether
    ''' that loop is still running.
    ''' </summary>
    Friend BreakRunningLoop As Boolean

    Private ReadOnly WM_POINTERDOWN As Integer = &H246
    Private ReadOnly WM_POINTERUP As Integer = &H247

    ' ========================================================================================================================
    '   Form, Menu and various interface events
    ' ========================================================================================================================


    ' ----------------------------------------------------------------------------------------------------- Init and Exit
    ' -------------------------------------------------------------------------------------------------------------------------------
    '   FORM - Load
    ' -------------------------------------------------------------------------------------------------------------------------------
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' First init --------------------------------------------------------------
        ShowWindowTitle()
        ' Must run before any box is collapsed, since it records the current heights as the
        ' expanded ones.
        InitPanels()
        Load_INI()

        ' So that displayed sizes are equal to internal ones
        SplitContainer1.Panel1.BorderStyle = BorderStyle.Fixed3D
        SplitContainer1.Panel2.BorderStyle = BorderStyle.Fixed3D

        ' Interface sizes (must be AFTER the reading of Ini file) ------------------
        With WV2
            .Location = New Point(4, 4)
            .Width = SplitContainer1.Panel1.ClientSize.Width - 8
            .Height = SplitContainer1.Panel1.ClientSize.Height - 8
        End With

        ' The output box uses a 2 pixel inset instead of the browser's 4.
        With PrintTextBox
            .Location = New Point(2, 2)
            .Width = SplitContainer1.Panel2.ClientSize.Width - 6
            .Height = SplitContainer1.Panel2.ClientSize.Height - 6
        End With

        Load_Program("")
        UpdateStartStopButton()
        ShowHideTextAndTools()

        ' Load stuff -----------------------------------------------------------------
        ReadBloclyToolboxFromFile()

        ' Web control ----------------------------------------------------------------
        WebBrowser_Start()
        ' Runs once the browser start call has returned, which is before the page has loaded, so
        ' the layout does not wait for the page.
        UpdateAllPanels()
        SetFormOpacity()

        Timer1.Interval = 100           ' Events checker
        Timer1.Start()

        ' Timer2 only gets its interval here; StartStopRunning starts it when a paced run begins.
        Timer2.Interval = 100           ' Running loop  
        ' Turned on last, so resize, move and slider events raised during the setup above are
        ' ignored.
        EventsAreEnabled = True

        SchedulerMaxPrecision()
        Me.Opacity = 1
    End Sub
    ' -------------------------------------------------------------------------------------------------------------------------------
    '  FORM - Closing
    ' -------------------------------------------------------------------------------------------------------------------------------
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' The timers stop first so no tick runs while the program and settings are saved.
        Timer1.Stop()
        Timer2.Stop()

        Save_Program(ProgramFile_PathAndName)
        Save_INI()

        SchedulerDefaultPrecision()
        ' Ends a paced loop in Timer2_Tick if one is still running.
        BreakRunningLoop = True
        ExecuteScriptFunction("resetInterpreter()")

    End Sub

    ' ----------------------------------------------------------------------------------------------------------------------------------
    ' Form Move and Resize
    ' ----------------------------------------------------------------------------------------------------------------------------------
    Private Sub Form1_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If EventsAreEnabled = False Then Exit Sub
        LimitFormPosition(Me)
    End Sub

    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If EventsAreEnabled = False Then Exit Sub
        LimitFormPosition(Me)
        ShowHideTextAndTools()
    End Sub


    Friend Sub ShowWindowTitle()
        If ProgramFile_PathAndName <> "" Then
            ' Only the file name is shown, without its folder.
            Me.Text = AppTitleAndVersion(False) & "  -  Program :  " & Path.GetFileName(ProgramFile_PathAndName)
        Else
            Me.Text = AppTitleAndVersion(False)
        End If
    End Sub

    Friend Sub ShowProgramTitle()
        ShowHideTextAndTools()
    End Sub


    ' ------------------------------------------------------------------------------------------ MAIN AREA AND WORKSPACE
    ' ------------------------------------------------------------------------------------------------------------------------------
    '   SplitContainer - MouseDown/Up  for resizing
    ' ------------------------------------------------------------------------------------------------------------------------------
    Private Sub SplitContainer1_MouseDown(sender As Object, e As MouseEventArgs) Handles SplitContainer1.MouseDown
        ' While the left button is down, the built-in splitter drag is switched off and MouseMove
        ' sets the distance instead.
        SplitContainer1.IsSplitterFixed = True
    End Sub
    Private Sub SplitContainer1_MouseUp(sender As Object, e As MouseEventArgs) Handles SplitContainer1.MouseUp
        SplitContainer1.IsSplitterFixed = False
    End Sub

    Private Sub SplitContainer1_MouseMove(sender As Object, e As MouseEventArgs) Handles SplitContainer1.MouseMove
        If e.Button = MouseButtons.Left Then
            ' Set distance moving with mouse
            If e.Y > 0 And e.Y < SplitContainer1.Height Then
                ' The cursor's Y position inside the container becomes the splitter position
                ' directly. Positions at or beyond the edges are ignored.
                SplitContainer1.SplitterDistance = e.Y
                ' show changes while mouse is moving
                SplitContainer1.Refresh()
            End If
        End If
    End Sub


    ' ------------------------------------------------------------------------------ CONTROLS Undo, Redo, Save, Load, Run
    ' ------------------------------------------------------------------------------------------------------------------------------
    '   BUTTON - Undo/Redo
    ' ------------------------------------------------------------------------------------------------------------------------------

    Private Sub Chk_Undo_Click(sender As Object, e As EventArgs) Handles chk_Undo.Click
        ' The page must have focus first so the sent Ctrl+Z reaches it rather than the button.
        WV2.Select()
        WV2.Focus()
        SendKeys.Send("^z")
    End Sub
    Private Sub Chk_Redo_Click(sender As Object, e As EventArgs) Handles chk_Redo.Click
        WV2.Select()
        WV2.Focus()
        SendKeys.Send("^y")
    End Sub

    ' ------------------------------------------------------------------
    '   BUTTON -  LOAD Program
    ' ------------------------------------------------------------------
    Private Sub Chk_Load_MouseDown(sender As Object, e As MouseEventArgs) Handles chk_Load.MouseDown
        ' The checkbox is shown pressed while the operation runs, then released.
        chk_Load.Checked = True
        ' The left button opens a file dialog; any other button reloads the current program file
        ' without asking.
        If e.Button = MouseButtons.Left Then
            LoadProgramDialog()
        Else
            Load_Program(ProgramFile_PathAndName)
        End If
        LodedProgramMessage()
        chk_Load.Checked = False
    End Sub

    ' ------------------------------------------------------------------
    '   BUTTON -  SAVE Program
    ' ------------------------------------------------------------------
    Private Sub Chk_Save_MouseDown(sender As Object, e As MouseEventArgs) Handles chk_Save.MouseDown
        chk_Save.Checked = True
        ' The left button asks for a file name; any other button saves straight to the current
        ' file.
        If e.Button = MouseButtons.Left Then
            SaveProgramDialog()
        Else
            Save_Program(ProgramFile_PathAndName)
        End If
        chk_Save.Checked = False
    End Sub

    ' ------------------------------------------------------------------
    '   CHECKBOX -   RUN / STOP
    ' ------------------------------------------------------------------
    Private Sub Chk_Run_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Run.CheckedChanged
        If EventsAreEnabled = False Then Exit Sub
        ' Running is flipped rather than read from Checked, because UpdateStartStopButton sets
        ' Checked to the opposite of Running (unchecked while running).
        Running = Not Running
        If Not Running Then AddTextToOutputBox("RUN PAUSED" & vbCrLf)
        UpdateStartStopButton()
        ' Passes True so that starting a run first saves the program.
        StartStopRunning(True)
    End Sub

    Friend Sub UpdateStartStopButton()
        Dim OldEventsAreEnabled As Boolean = EventsAreEnabled
        ' Otherwise changing Checked below would re-enter Chk_Run_CheckedChanged and flip Running
        ' again.
        EventsAreEnabled = False
        If Running Then
            chk_Run.Checked = False
            chk_Run.Text = "STOP"
        Else
            chk_Run.Checked = True
            chk_Run.Text = "RUN"
        End If
        EnableDisableButtons()
        EventsAreEnabled = OldEventsAreEnabled

    End Sub

    Friend Sub StartStopRunning(Optional SaveProgram As Boolean = True)
        If Running Then
            ' Calling StartInterpreter function clears all the variables
            ' and resets the state machine of the interpreter
            If SaveProgram Then Save_Program(ProgramFile_PathAndName)
            ExecuteScriptFunction("initInterpreter()")
            ReceivedText = ""
            ' Empties the output and flags it, so Timer1 clears PrintTextBox on its next tick.
            ReceivedTextChanged = True
            If (rb_Turbo.Checked) Then
                ' No paced loop runs in Turbo, so StopRunning finalizes the run itself.
                BreakRunningLoop = True
                StartRunningTime()
                ExecuteScriptFunction("runTurbo()")
            Else
                ' Timer2's first tick, 100 ms later, enters the paced loop.
                Timer2.Start()

                StartRunningTime()

            End If

        Else
            ' Goes through StopRunning, so a running paced loop is broken first and the run is
            ' finalized in one place.
            StopRunning()

        End If
    End Sub

    Friend Sub StartRunningTime()
        ' Reset followed by Start restarts timing from zero. TestRunningTime then reports the
        ' elapsed milliseconds, for example "Time = 1250mS".
        SW.Reset()
        SW.Start()
    End Sub
    Friend Sub TestRunningTime()
        AddTextToOutputBox("Time = " & SW.ElapsedMilliseconds.ToString & "mS" & vbCrLf)
        UpdateOutputBox()
    End Sub

    Private Sub EnableDisableButtons()
    End Sub

    ' ------------------------------------------------------------------------------------------------ CONTROLS - RUNNING
    ' ------------------------------------------------------------------------------------------------------------------------------
    '   BUTTON  -  STEP
    ' ------------------------------------------------------------------------------------------------------------------------------
    Private Sub Chk_Step_Click(sender As Object, e As EventArgs) Handles chk_Step.Click
        ' Executes one interpreter step, whatever the Running flag says.
        ExecuteScriptFunction("runSingleStep()")
    End Sub


    ' ------------------------------------------------------------------------------------------------------------------------------
    '  BUTTON Stop
    ' ------------------------------------------------------------------------------------------------------------------------------
    Private Sub Chk_Break_Click(sender As Object, e As EventArgs) Handles chk_Break.Click
        ExecuteScriptFunction("resetInterpreter()")
        ' 0 To 10 gives 11 passes of 10 ms, about 110 ms in which messages are pumped so the
        ' page's last output can arrive.
        For n As Integer = 0 To 10
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
        ' If the output never reached the end marker (checked case-insensitively), the browser is
        ' discarded and reloaded with a new page.
        If Not PrintTextBox.Text.ToLower.Contains("end_of_program") Then RestartWV2()
    End Sub

    ' ------------------------------------------------------------------------------------------------------------------------------
    '   BUTTON Help, Test
    ' ------------------------------------------------------------------------------------------------------------------------------
    Private Sub Btn_Help_Click(sender As Object, e As EventArgs) Handles btn_Help.Click

        ' Opens the Docs folder under the application directory through the shell.
        Process.Start(Application.StartupPath & "\Docs")
    End Sub

    Private Sub Btn_Test_Click(sender As Object, e As EventArgs) Handles chk_Test.Click
        ' Forces the run state on, executes four single steps, then asks the page to list its
        ' variables.
        Running = True
        UpdateStartStopButton()
        ExecuteScriptFunction("runSingleStep()")
        ExecuteScriptFunction("runSingleStep()")
        ExecuteScriptFunction("runSingleStep()")
        ExecuteScriptFunction("runSingleStep()")

        ExecuteScriptFunction("listVars()")


        GetBlocklyToolbox()
    End Sub

    ' ------------------------------------------------------------------------------------------------------------------------------
    '   WEBVIEW - NavigationCompleted
    ' ------------------------------------------------------------------------------------------------------------------------------

    Private Sub WV2_NavigationCompleted(sender As Object, e As CoreWebView2NavigationCompletedEventArgs) Handles WV2.NavigationCompleted

        ' Set the Blockly's toolbox and Workspace here
        SetBlocklyToolboxAndWorkspace()

        ' Reapplied on every page load, including after RestartWV2, which resets the browser zoom
        ' to 1.
        Set_ZOOM()
        SetSpeed(tkbar_Speed.Value)

        UpdateStartStopButton()
        ' Passes False so a page load never saves the program file. With Running False, this just
        ' finalizes through StopRunning.
        StartStopRunning(False)

        ' Add Pribevel function to execute from form via javascript execute script
        AddHostObjectToScript(WV2)

    End Sub
    ''' <summary>
    ''' Maps the speed level to the delay between steps of the paced loop, from 1000 ms at level 1
    ''' down to none at level 9. Any other value leaves LoopMillisec unchanged.
    ''' </summary>
    Private Sub SetSpeed(n As Integer)
        Select Case n
            Case 1
                LoopMillisec = 1000
            Case 2
                LoopMillisec = 500
            Case 3
                LoopMillisec = 200
            Case 4
                LoopMillisec = 100
            Case 5
                LoopMillisec = 50
            Case 6
                LoopMillisec = 20
            Case 7
                LoopMillisec = 10
            Case 8
                LoopMillisec = 5
            Case 9
                LoopMillisec = 0
        End Select
    End Sub

    ''' <summary>
    ''' Runs every 100 ms. It copies pending output into the box, and stops a run when the left
    ''' button is held with the cursor over the browser.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If ReceivedTextChanged = True Then
            ReceivedTextChanged = False
            UpdateOutputBox()
        End If
        ' ----------------------------------  if user press mouse -> stop
        If Running = True Then
            If MouseButtons = Windows.Forms.MouseButtons.Left Then
                ' MouseButtons and MousePosition are read directly, so a press is detected
                ' whichever control receives it.
                If (WV2.DisplayRectangle.Contains(WV2.PointToClient(MousePosition))) Then
                    AddTextToOutputBox("USER CLICK" & vbCrLf)
                    StopRunning()
                End If
            End If
        End If
    End Sub

    Private Sub UpdateOutputBox()
        ' Replaces the whole text with ReceivedText, then moves the caret to the end so the newest
        ' line is visible.
        PrintTextBox.Text = ReceivedText
        PrintTextBox.SelectionStart = PrintTextBox.TextLength
        PrintTextBox.ScrollToCaret()
        ' Refresh paints at once, which matters when this is called from inside the stepping loop.
        PrintTextBox.Refresh()
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' https://www.c-sharpcorner.com/article/how-many-ways-we-can-delay-in-c-sharp/
        If Running = True And rb_Normal.Checked Then
            ' The timer is stopped before the loop so no further tick starts a second loop while
            ' this one pumps messages.
            Timer2.Stop()
            BreakRunningLoop = False
            Do
                ExecuteScriptFunction("runSingleStep()")
                ' DoEvents lets Timer1, button clicks and web messages run between steps; these
                ' are what set BreakRunningLoop and end the loop.
                Application.DoEvents()
                ' With LoopMillisec at 0 (speed 9), the loop steps without pausing.
                Threading.Thread.Sleep(LoopMillisec)
            Loop While Not BreakRunningLoop

            ' Finalizes the run once the loop has been broken.
            UpdateRunningState()


        End If
    End Sub
    ' ------------------------------------------------------------------------------------------------------------------------------
    '   STOP Running 
    ' ------------------------------------------------------------------------------------------------------------------------------
    Private Sub StopRunning()
        ' While a paced loop is running, the first call only sets the flag, and the loop's exit
        ' does the finalization. When the flag is already set, as in a turbo run or when there is
        ' no loop, the run is finalized here directly.
        If BreakRunningLoop = False Then
            BreakRunningLoop = True
        Else
            UpdateRunningState()
        End If
    End Sub

    ' ------------------------------------------------------------------------------------------------------------------------------
    '   NEW Running
    ' ------------------------------------------------------------------------------------------------------------------------------
    Private Sub UpdateRunningState()

        Try
            UpdateOutputBox()

            Running = False
            UpdateStartStopButton()
            TestRunningTime()

        Catch ex As Exception

        End Try


    End Sub

    ' ------------------------------------------------------------------------------------------------------------------------------
    '   Process WM_POINTERDOWN, WM_POINTERUP
    '   in programmatically created webbrowser disables mouse event click/move
    ' ------------------------------------------------------------------------------------------------------------------------------
    <Security.Permissions.PermissionSet(Security.Permissions.SecurityAction.Demand, Name:="FullTrust")>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Base processing comes first so every message is handled normally; the pointer messages
        ' then only add a beep.
        MyBase.WndProc(m)
        Select Case m.Msg
            Case WM_POINTERDOWN
                Beep()
            Case WM_POINTERUP
                Beep()
        End Select
    End Sub

    ' ------------------------------------------------------------------------------------------------------------------------------
    '   WEBVIEW - MessageReceived
    ' ------------------------------------------------------------------------------------------------------------------------------
    Private Sub WV2_WebMessageReceived(sender As Object, e As CoreWebView2WebMessageReceivedEventArgs) Handles WV2.WebMessageReceived


        ' Some date is returned to the CLR from the JavaScript project
        ' The javascript function sendToCLR("mydata") will send "mydata"
        ' to the CLR event . We are investigating with what is returned.
        Dim str As String = ""
        Try
            ' A message that is not a string makes this call throw, which leaves str empty.
            str = e.TryGetWebMessageAsString()
        Catch

        End Try
        ' The lower-case copy lets commands and the end marker match regardless of case, while the
        ' original text is kept for display.
        Dim lstr As String = str.ToLower

        DecodeBlocklyCommands(str, lstr)

        AddTextToOutputBox(str & vbCrLf)

        ' Only a message that is exactly the end marker, in any case, ends the run.
        If lstr = "end_of_program" Then StopRunning()

    End Sub

End Class
