' One test for each job a user does, through Form1 as the program creates it and its real page in Chromium.
Public Class JobTests
    Inherits Ui

    ''' <summary>
    ''' The ini is written from this string with each semicolon turned into a line break, so the
    ''' form starts from these saved values.
    ''' </summary>
    <Fact>
    Public Sub Start_restores_the_ini_and_shows_the_toolbox_and_program()
        Dim prog As String = Program("count.xml")
        StartPage("Width=900;Height=600;Speed=3;Zoom=9;Transparency=4;Turbo=True;SplitterDistance=200;GroupBox2=16;Program=" & prog)
        ' The Transparency slider is restored to 4, but the form's opacity is still 1.0 at this
        ' point.
        Assert.Equal(1.0, f.Opacity)
        Assert.Equal(New Size(900, 600), f.Size)
        Assert.Equal({3, 9, 4}, {f.tkbar_Speed.Value, f.tkbar_Zoom.Value, f.tkbar_Transparency.Value})
        Assert.True(f.rb_Turbo.Checked)
        Assert.Equal(200, f.SplitContainer1.SplitterDistance)
        Assert.Equal(16, f.GroupBox2.Height)
        ' GroupBox2, restored to its 16-pixel caption height, pushes GroupBox3 up so that it
        ' starts 6 pixels below it.
        Assert.Equal(f.GroupBox2.Bottom + 6, f.GroupBox3.Top)
        Assert.Contains("count.xml", f.Text)
        Assert.True(WaitFor(Function() Blocks() = 8))
        ' The toolbox set in the page has 7 items.
        Assert.Equal("7", Js("workspace.getToolbox().getToolboxItems().length"))
    End Sub

    <Fact>
    Public Sub Load_with_another_button_reloads_the_current_file()
        Dim prog As String = Program("count.xml")
        StartPage("Program=" & prog)
        WaitFor(Function() Blocks() = 8)
        Assert.Equal(8, Blocks())
        ' The file on disk now holds the four-block program, so a block count of 4 proves that the
        ' reload read the file again instead of keeping the earlier program.
        File.Copy(Path.Combine(Dir, "data", "endless.xml"), prog, True)
        ' A right-button press on Load reloads the current file, with no file dialog.
        Raise(f.chk_Load, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        Assert.True(WaitFor(Function() Blocks() = 4))
        ' The name is nordatia-count.xml because Program copies each test file to the temp folder
        ' under a "nordatia-" prefix.
        Assert.True(WaitFor(Function() Output().Contains("Program: nordatia-count.xml")))
        Assert.Contains("nordatia-count.xml", f.Text)
    End Sub

    <Fact>
    Public Sub Save_with_another_button_writes_the_page_program_to_the_current_file()
        Dim prog As String = Program("count.xml")
        StartPage("Program=" & prog)
        ' BlocklyProgram fills in only after the page has sent its program back, so the save must
        ' wait for it.
        Assert.True(WaitFor(Function() Blocks() = 8 AndAlso BlocklyProgram.Contains("<block type=""variables_set"" id=")))
        ' A right-button press on Save writes to the current file without asking for a name.
        Raise(f.chk_Save, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        Assert.Equal(BlocklyProgram, File.ReadAllText(prog))
        ' Clearing the page and loading the saved file back shows that the written text is a
        ' program the page can load.
        Js("workspace.clear()")
        Load_Program(prog)
        Assert.True(WaitFor(Function() Blocks() = 8))
    End Sub

    <Fact>
    Public Sub Run_in_Normal_prints_ends_by_itself_and_saves()
        Dim prog As String = Program("count.xml")
        ' Speed 9 gives a loop delay of 0 ms, so the run ends quickly.
        StartPage("Speed=9;Program=" & prog)
        ' The pattern below is anchored with ^, so this earlier text must be gone, which shows
        ' that a run clears the output box first.
        AddTextToOutputBox("before" & vbCrLf)
        Click(f.chk_Run)
        ' During a run the Run button reads STOP, and it reads RUN again once the program ends on
        ' its own.
        Assert.Equal("STOP", f.chk_Run.Text)
        Assert.True(WaitFor(Function() f.chk_Run.Text = "RUN" AndAlso Output().Contains("Time = ")))
        Assert.Matches("^1\n2\n3\nend_of_program\nTime = \d+mS\n$", Output())
        Assert.Contains("<variable id=""v1"">count</variable>", File.ReadAllText(prog))
    End Sub

    <Fact>
    Public Sub Run_in_Turbo_runs_the_whole_program_at_once()
        ' The first run is clicked before the page is up: it runs when the page comes and ends as the next one does.
        Start("Turbo=True;Program=" & Program("count.xml"))
        ' No web view core exists yet, so this first click arrives before the page.
        Assert.Null(f.WV2.CoreWebView2)
        ' The second pass shows that a run can be repeated and that each run starts from an empty
        ' output box.
        For run As Integer = 1 To 2
            Click(f.chk_Run)
            Assert.True(WaitFor(Function() f.chk_Run.Text = "RUN" AndAlso Output().Contains("Time = ")))
            Assert.Matches("^1\n2\n3\nend_of_program\nTime = \d+mS\n$", Output())
        Next
    End Sub

    <Fact>
    Public Sub Stop_button_and_holding_the_mouse_in_the_editor_stop_a_run()
        StartPage("Program=" & Program("endless.xml"))
        ' With wait:=False, xdotool clicks Run 1.5 seconds later in the background, while the run
        ' started below is still going.
        Xdo(f.chk_Run, 20, 10, "sleep 1.5 click 1", wait:=False)
        Click(f.chk_Run)
        Assert.True(WaitFor(Function() f.chk_Run.Text = "RUN"))
        Assert.Contains("RUN PAUSED", Output())
        ' The shared Running flag is cleared as well as the button text.
        Assert.False(Running)

        ' This time the mouse is held down for half a second in the lower right part of the
        ' editor, which stops the run by a second path.
        Xdo(f.WV2, f.WV2.Width - 200, f.WV2.Height - 40, "sleep 1.5 mousedown 1 sleep 0.5 mouseup 1", wait:=False)
        Click(f.chk_Run)
        Assert.True(WaitFor(Function() f.chk_Run.Text = "RUN"))
        Assert.Contains("USER CLICK", Output())
        ' The new run cleared the earlier text, so "USER CLICK" is the only reason given for this
        ' stop.
        Assert.DoesNotContain("RUN PAUSED", Output())
    End Sub

    <Fact>
    Public Sub Step_runs_one_block_further_and_highlights_it()
        StartPage("Program=" & Program("count.xml"))
        ' Returns the types of the highlighted blocks as a JSON array; ExecuteScriptAsync encodes
        ' the result as JSON once more, which is why the expected strings below are quoted twice.
        Dim highlighted As String = "JSON.stringify(workspace.getAllBlocks(false).filter(b => b.pathObject.svgRoot.classList.contains('blocklyHighlighted')).map(b => b.type))"
        Click(f.chk_Step)
        ' The first step highlights the variables_set block, and the second step moves on to
        ' controls_repeat_ext.
        Assert.True(WaitFor(Function() Js(highlighted) = """[\""variables_set\""]"""))
        Click(f.chk_Step)
        Assert.True(WaitFor(Function() Js(highlighted) = """[\""controls_repeat_ext\""]"""))
    End Sub

    <Fact>
    Public Sub Break_resets_the_program_and_rebuilds_a_page_that_does_not_answer()
        StartPage("Turbo=True;Program=" & Program("count.xml"))
        ' A reference to the web view is kept so that the test can check whether Break replaces
        ' it.
        Dim answering As Microsoft.Web.WebView2.WinForms.WebView2 = f.WV2
        Click(f.chk_Run)
        Assert.True(WaitFor(Function() Output().Contains("Time = ")))
        Click(f.chk_Break)
        Assert.True(WaitFor(Function() Output().Contains("end_of_program")))
        ' After a finished run the page still answers, so Break keeps the same web view.
        Assert.Same(answering, f.WV2)

        Load_Program(Program("endless.xml"))
        Assert.True(WaitFor(Function() Blocks() = 4))
        Click(f.chk_Run)
        ' In Turbo the endless program prints nothing, so the output stays empty while it runs.
        Assert.True(WaitFor(Function() Output() = ""))
        Click(f.chk_Break)
        ' This time the page does not answer, so Break builds a new web view.
        Assert.NotSame(answering, f.WV2)
        ' The new web view goes back into the left panel of the split.
        Assert.Same(f.SplitContainer1.Panel1, f.WV2.Parent)
        WaitFor(Function() Js("toolboxXml.length > 0") = "true" AndAlso Blocks() = 4)
        Assert.True(WaitFor(Function() Js("toolboxXml.length > 0") = "true" AndAlso Blocks() = 4))
        ' The rebuilt page gets its toolbox and the four-block program again, and the Run button
        ' returns to RUN.
        Assert.Equal("RUN", f.chk_Run.Text)
    End Sub

    <Fact>
    Public Sub Undo_and_Redo_reach_the_workspace()
        StartPage("Program=" & Program("count.xml"))
        WaitFor(Function() Blocks() = 8)
        Assert.Equal(8, Blocks())
        ' The click gives the editor keyboard focus.
        Xdo(f.WV2, f.WV2.Width - 150, f.WV2.Height - 40, "click 1")
        ' Undo and Redo are tested only once the focus is on an element inside the page rather
        ' than on its body.
        Assert.True(WaitFor(Function() f.WV2.Focused AndAlso Js("document.activeElement.tagName") <> """BODY"""))
        Click(f.chk_Undo)
        ' One Undo takes the count from 8 to 0, so the load of the program is undone in a single
        ' step.
        WaitFor(Function() Blocks() = 0)
        Assert.Equal(0, Blocks())
        Click(f.chk_Redo)
        Assert.True(WaitFor(Function() Blocks() = 8))
    End Sub

    <Fact>
    Public Sub Sliders_set_speed_zoom_and_transparency()
        StartPage()
        ' Speed 1 gives a 1000 ms loop delay, and speed 9 gives no delay.
        f.tkbar_Speed.Value = 1
        Assert.Equal(1000, LoopMillisec)
        f.tkbar_Speed.Value = 9
        Assert.Equal(0, LoopMillisec)
        f.tkbar_Transparency.Value = 4
        ' Transparency 4 gives an opacity of 0.8, compared to two decimals.
        Assert.Equal(0.8, f.Opacity, 2)
        f.tkbar_Zoom.Value = 12
        ' Zoom 12 sets the web view to 2.5 and the print box to 2.0.
        Assert.Equal(2.5, f.WV2.ZoomFactor)
        Assert.Equal(2.0F, f.PrintTextBox.ZoomFactor)
        ' The page's innerWidth is in CSS pixels, so it equals the control width divided by 2.5,
        ' rounded up.
        Assert.True(WaitFor(Function() Js("innerWidth") = CStr(Math.Ceiling(f.WV2.Width / 2.5))))
        ' Holding Ctrl and turning the wheel down (button 5) twice in the editor must also move
        ' the Zoom slider.
        Xdo(f.WV2, f.WV2.Width - 150, f.WV2.Height - 40, "click 1 keydown ctrl sleep 0.5 click 5 sleep 0.5 click 5 sleep 0.5 keyup ctrl", wait:=False)
        Assert.True(WaitFor(Function() f.tkbar_Zoom.Value = 11))
        ' Each wheel notch divides the zoom by 1.1, so 2.5 becomes about 2.07, checked to one
        ' decimal, and the slider settles on 11.
        Assert.Equal(2.5 / 1.1 / 1.1, f.WV2.ZoomFactor, 1)
    End Sub

    <Fact>
    Public Sub A_click_on_a_panel_caption_closes_and_opens_it()
        Start()
        WaitFor(Function() EventsAreEnabled)
        Dim minimum As Integer = f.MinimumSize.Height
        ' y=132 falls inside the open box but below its caption, so the box stays at 138.
        Xdo(f.GroupBox1, 120, 132, "click 1")
        Application.DoEvents()
        Assert.Equal(138, f.GroupBox1.Height)
        ' y=6 is on the caption, so the box closes to its 16-pixel caption height.
        Xdo(f.GroupBox1, 120, 6, "click 1")
        Assert.True(WaitFor(Function() f.GroupBox1.Height = 16))
        Assert.Equal(f.GroupBox1.Bottom + 6, f.GroupBox2.Top)
        Assert.Equal(f.GroupBox2.Bottom + 6, f.GroupBox3.Top)
        ' The form's minimum height shrinks by exactly what the box lost: 138 − 16 = 122.
        Assert.Equal(minimum - 122, f.MinimumSize.Height)
        ' This reopening click waits one second after the one that closed the box.
        Xdo(f.GroupBox1, 120, 6, "sleep 1 click 1")
        Assert.True(WaitFor(Function() f.GroupBox1.Height = 138))
        Assert.Equal(minimum, f.MinimumSize.Height)
    End Sub

    <Fact>
    Public Sub Dragging_the_splitter_moves_the_split()
        Start()
        ' A move with the left button held sets the split to the pointer's Y coordinate of 150.
        Raise(f.SplitContainer1, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 20, 150, 0))
        Assert.Equal(150, f.SplitContainer1.SplitterDistance)
        ' Without a button pressed, the move leaves the split where it was.
        Raise(f.SplitContainer1, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 20, 250, 0))
        Assert.Equal(150, f.SplitContainer1.SplitterDistance)
    End Sub

    <Fact>
    Public Sub Moving_and_resizing_keep_the_form_on_screen_and_hide_sliders_that_do_not_fit()
        Start()
        WaitFor(Function() EventsAreEnabled)
        ' The form is placed partly off the screen, and the test expects it to be moved back into
        ' the working area.
        f.Location = New Point(-300, -200)
        Dim area As Rectangle = Screen.FromControl(f).WorkingArea
        Assert.True(WaitFor(Function() area.Contains(f.Location)))
        ' At 520 pixels wide the Transparency slider no longer fits and is hidden, while the Speed
        ' slider stays visible.
        f.Width = 520
        Assert.True(WaitFor(Function() Not f.tkbar_Transparency.Visible))
        Assert.True(f.tkbar_Speed.Visible)
    End Sub

    <Fact>
    Public Sub Closing_saves_the_program_and_the_ini()
        Dim prog As String = Program("count.xml")
        StartPage("Program=" & prog)
        Assert.True(WaitFor(Function() BlocklyProgram.Contains("controls_repeat_ext")))
        ' A block added in the page must reach BlocklyProgram before Close, or the saved file
        ' could not contain it.
        Js("workspace.newBlock('text_print').initSvg()")
        Assert.True(WaitFor(Function() BlocklyProgram.Contains("text_print")))
        f.tkbar_Speed.Value = 2
        f.Close()
        ' Close writes both the ini, with the new speed and the program path, and the program
        ' file.
        Dim ini As String = File.ReadAllText(IniFile)
        Assert.Contains("Speed=2", ini)
        Assert.Contains("Program=" & prog, ini)
        Assert.Contains("text_print", File.ReadAllText(prog))
    End Sub

    <Fact>
    Public Sub Test1_steps_lists_the_variables_and_reads_the_toolbox_back()
        StartPage("Program=" & Program("count.xml"))
        Dim toolbox As String = BlocklyToolbox
        ' BlocklyToolbox is cleared so that only Test1 reading the toolbox back from the page can
        ' fill it again.
        BlocklyToolbox = ""
        Click(f.chk_Test)
        ' On failure the message shows the toolbox text and the output.
        Assert.True(WaitFor(Function() BlocklyToolbox = toolbox), "[" & BlocklyToolbox & "]" & Output())
        WaitFor(Function() Output().Contains("count = 1"))
        Assert.Contains("count = 1", Output())
        ' Test1 prints the first value and lists count = 1, and it leaves the Run button on STOP.
        Assert.StartsWith("1" & vbLf, Output())
        Assert.Equal("STOP", f.chk_Run.Text)
    End Sub

    <Fact>
    Public Sub Help_hands_the_Docs_folder_beside_the_exe_to_xdg_open()
        ' A fake xdg-open script is placed in a temp folder; it writes its first argument into the
        ' "opened" file.
        Dim bin As String = Path.Combine(Path.GetTempPath(), "nordatia-bin")
        Dim opened As String = Path.Combine(bin, "opened")
        Directory.CreateDirectory(bin)
        File.Delete(opened)
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > " & opened & vbLf)
        System.Diagnostics.Process.Start("chmod", "+x " & Path.Combine(bin, "xdg-open")).WaitForExit()
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
        ' The folder is put first in PATH, with the Unix colon separator, so the fake script is
        ' found before the real one; the finally block restores PATH.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & searchPath)
        Try
            Start()
            Click(f.btn_Help)
            Assert.True(WaitFor(Function() File.Exists(opened) AndAlso File.ReadAllText(opened) <> ""))
        Finally
            Environment.SetEnvironmentVariable("PATH", searchPath)
        End Try
        Dim folder As String = File.ReadAllText(opened).Trim()
        Assert.Equal(Path.Combine(Application.StartupPath, "Docs"), folder)
        Assert.Contains("<h1>NordaTia</h1>", File.ReadAllText(Path.Combine(folder, "Help.html")))
        ' Opening the help leaves the form open.
        Assert.False(f.IsDisposed)
    End Sub

End Class
