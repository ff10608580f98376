' The rules, branches and error paths that the jobs rest on.
Public Class RuleTests
    Inherits Ui

    <Fact>
    Public Sub Start_without_an_ini_keeps_the_designer_values()
        ' With no ini string, Start deletes the ini, so the form keeps the values set in the
        ' designer.
        Start()
        WaitFor(Function() EventsAreEnabled)
        Assert.Equal({5, 7, 0}, {f.tkbar_Speed.Value, f.tkbar_Zoom.Value, f.tkbar_Transparency.Value})
        Assert.True(f.rb_Normal.Checked)
        Assert.Equal({138, 130, 81}, {f.GroupBox1.Height, f.GroupBox2.Height, f.GroupBox3.Height})
        Assert.Equal("", ProgramFile_PathAndName)
        Assert.Equal(AppTitleAndVersion(False), f.Text)
    End Sub

    <Fact>
    Public Sub A_program_error_ends_the_run_a_loaded_program_steps_anew_and_an_ended_one_no_further()
        StartPage("Turbo=True;Program=" & Program("error.xml"))
        Click(f.chk_Run)
        Assert.True(WaitFor(Function() f.chk_Run.Text = "RUN" AndAlso Output().Contains("Time = ")))
        ' A program error is printed, and the run then ends with end_of_program and its time.
        Assert.Matches("^ERROR: .+\nend_of_program\nTime = ", Output())

        Load_Program(Program("count.xml"))
        ' Clearing ReceivedText and raising ReceivedTextChanged empties the output box before the
        ' steps begin.
        ReceivedText = ""
        ReceivedTextChanged = True
        WaitFor(Function() Output() = "")
        Click(f.chk_Step)
        ' The first step after a load highlights the top block, so the program starts from its
        ' beginning again.
        Assert.True(WaitFor(Function() Js("workspace.getTopBlocks()[0].pathObject.svgRoot.classList.contains('blocklyHighlighted')") = "true"))
        For n As Integer = 2 To 12
            Click(f.chk_Step)
        Next
        Assert.True(WaitFor(Function() Output().Contains("end_of_program")))
        ' A condition that is never true just pumps messages for about a second, giving any
        ' further output time to show.
        WaitFor(Function() False, 1)
        ' The pattern is anchored at both ends, so the steps taken after end_of_program printed
        ' nothing more.
        Assert.Matches("^1\n2\n3\nend_of_program\nTime = \d+mS\n$", Output())
    End Sub

    <Fact>
    Public Sub Program_files_load_and_save_as_they_are()
        Start()
        Dim missing As String = Path.Combine(Path.GetTempPath(), "nordatia-missing.xml")
        File.Delete(missing)
        BlocklyProgram = "<xml/>"
        ' Loading a file that does not exist empties the program but still records the path and
        ' shows the name in the title.
        Load_Program(missing)
        Assert.Equal("", BlocklyProgram)
        Assert.Equal(missing, ProgramFile_PathAndName)
        Assert.Contains("nordatia-missing.xml", f.Text)

        Dim prog As String = Program("count.xml")
        Load_Program(prog)
        ' An empty name changes neither the current path nor the program, which still equals the
        ' file text byte for byte.
        Load_Program("")
        Assert.Equal(prog, ProgramFile_PathAndName)
        Assert.Equal(File.ReadAllText(prog), BlocklyProgram)
        BlocklyProgram = "<xml>changed</xml>"
        ' Saving with an empty name is tried first; the file then holds exactly the changed text,
        ' unformatted.
        Save_Program("")
        Save_Program(prog)
        Assert.Equal("<xml>changed</xml>", File.ReadAllText(prog))
    End Sub

    <Fact>
    Public Sub Only_a_toolbox_message_replaces_the_toolbox()
        BlocklyToolbox = "old"
        ' The message is passed twice, as received and in lower case; end_of_program leaves the
        ' toolbox alone.
        DecodeBlocklyCommands("end_of_program", "end_of_program")
        Assert.Equal("old", BlocklyToolbox)
        DecodeBlocklyCommands("TOOLBOX:<xml>New</xml>", "toolbox:<xml>new</xml>")
        ' The toolbox is taken from the first argument, so "New" keeps its capital letter.
        Assert.Equal("<xml>New</xml>", BlocklyToolbox)
    End Sub

    <Fact>
    Public Sub The_slider_keeps_its_value_in_range_and_reports_every_change()
        Dim bar As New MyTrackBar With {.Minimum = 1, .Maximum = 9, .DefaultValue = 9, .Value = 5, .Width = 118, .Height = 27}
        Dim changes As Integer = 0
        AddHandler bar.ValueChanged, Sub() changes += 1
        ' A value of 20 is clamped to the maximum of 9, which counts as one change; setting 9
        ' again raises no event.
        bar.Value = 20
        Assert.Equal(9, bar.Value)
        bar.Value = 9
        Assert.Equal(1, changes)
        Raise(bar, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 10, 0))
        ' A left press at x=0, the slider's left end, sets it to the minimum of 1.
        Assert.Equal(1, bar.Value)
        Raise(bar, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 50, 10, 120))
        Raise(bar, "OnKeyDown", New KeyEventArgs(Keys.Right))
        ' A wheel notch of 120 adds one (2), and the Right key adds one more (3).
        Assert.Equal(3, bar.Value)
        Raise(bar, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 50, 10, 0))
        Assert.Equal(9, bar.Value)
        ' A right-button press resets the slider to its default of 9, bringing the count to five
        ' changes: clamp, press, wheel, key and reset.
        Assert.Equal(5, changes)
    End Sub

End Class
