' Manages the form's layout and display controls: three collapsible group boxes that stack
' vertically and set the form's minimum height, the zoom, speed and transparency sliders, and
' recreation of the WebView2 browser. InitPanels must run before any box is collapsed, because the
' heights it stores are what a collapsed box returns to. The slider handlers and the zoom-changed
' handler check EventsAreEnabled. Code that sets a slider or the zoom itself clears that flag
' briefly, so the two sides do not feed back into each other.
Imports Microsoft.Web.WebView2.WinForms

Partial Public Class Form1
    ' ========================================================================================================================
    '   Handling the PANELS: moving the height or set the heights
    ' ========================================================================================================================
    Private PanelHeight(5) As Integer



    ' ------------------------------------------------------------------------------------------------------------------------
    '   Init Panels
    ' ------------------------------------------------------------------------------------------------------------------------
    Private Sub InitPanels()
        ' Captures the heights the boxes have at this moment as their expanded sizes.
        PanelHeight(1) = GroupBox1.Height
        PanelHeight(2) = GroupBox2.Height
        PanelHeight(3) = GroupBox3.Height
 
    End Sub

    ' ------------------------------------------------------------------------------------------------------------------------
    '   Handle events
    ' ------------------------------------------------------------------------------------------------------------------------
    Private Sub GroupBox_Click(sender As Object, e As EventArgs) Handles GroupBox1.Click,
                                                                         GroupBox2.Click,
                                                                         GroupBox3.Click
        Dim gb As GroupBox = DirectCast(sender, GroupBox)
        ' Only clicks in the top 20 pixels, the caption strip, toggle the box. Clicks lower down
        ' in an expanded box are ignored.
        If gb.PointToClient(MousePosition).Y > 20 Then Exit Sub
        ' UpdateAllPanels must follow, because a changed height moves the boxes below it and
        ' changes the form's minimum height.
        ToggleGboxHeight(gb)
        UpdateAllPanels()
    End Sub
    ' ------------------------------------------------------------------------------------------------------------------------
    '   Toggle height
    ' ------------------------------------------------------------------------------------------------------------------------
    Private Sub ToggleGboxHeight(gbox As GroupBox)
        ' Takes the final character of the control name as the slot number, so GroupBox2 reads
        ' PanelHeight(2). A name not ending in a digit gives 0, and that slot is never filled.
        Dim n As Integer = CInt(Val(gbox.Name.Substring(gbox.Name.Length - 1)))
        ' 16 pixels is the collapsed height, and anything above 20 counts as expanded, so this
        ' test separates the two states with a margin.
        If gbox.Height > 20 Then
            gbox.Height = 16
        Else
            gbox.Height = PanelHeight(n)
        End If

    End Sub
    ''' <summary>
    ''' Unlike the toggle, this keeps each box in its current state and only normalises the height.
    ''' An expanded box is reset to its stored height and a collapsed one to exactly 16.
    ''' </summary>
    Private Sub SetGboxHeight(gbox As GroupBox)
        Dim n As Integer = CInt(Val(gbox.Name.Substring(gbox.Name.Length - 1)))
        If gbox.Height > 20 Then
            gbox.Height = PanelHeight(n)
        Else
            gbox.Height = 16
        End If

    End Sub
    Private Sub UpdateAllPanels()

        SetGboxHeight(GroupBox1)
        SetGboxHeight(GroupBox2)
        SetGboxHeight(GroupBox3)

        ' Stacks the boxes with a 6 pixel gap, so collapsing one pulls the later ones up.
        GroupBox2.Top = GroupBox1.Bottom + 6
        GroupBox3.Top = GroupBox2.Bottom + 6

        ' The difference between window height and client height is the title bar plus borders. It
        ' is needed because MinimumSize is measured on the whole window.
        Dim extra As Integer = (Me.Size.Height - Me.ClientSize.Height)
        ' Example: GroupBox3.Bottom of 300 and 39 pixels of frame give 300 + 39 + 5 = 344; any
        ' result under 160 is raised to 160.
        Dim h As Integer = GroupBox3.Bottom + extra + 5
        If h < 160 Then h = 160
        ' Only the minimum height changes; the minimum width is kept as it was.
        Me.MinimumSize = New Size(Me.MinimumSize.Width, h)

    End Sub

    ' --- Custom drawn background typical of Vista/Windows 7
    Private Sub GroupBoxes_Paint(sender As Object, e As PaintEventArgs) Handles GroupBox1.Paint, GroupBox2.Paint, GroupBox3.Paint
        Dim Gb As GroupBox = DirectCast(sender, GroupBox)
        Dim Rec = New Rectangle(0, 0, Gb.Width, Gb.Height)
        ' A gradient brush cannot be built over an empty rectangle, so a zero-sized box is left
        ' unpainted.
        If Gb.Width <= 0 Or Gb.Height <= 0 Then Exit Sub
        ' Alpha values of 60 and 40 make the gradient shade the control's own background rather
        ' than cover it.
        Dim White As Color = Color.FromArgb(60, Color.White)
        Dim Black As Color = Color.FromArgb(40, Color.Black)
        Using LinearBrush = New Drawing2D.LinearGradientBrush(Rec, White, Black, Drawing2D.LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(LinearBrush, Rec)
        End Using
    End Sub

    ' ========================================================================================================================
    '   Handling the ZOOM with the keyboard
    ' ========================================================================================================================
    Private Sub WV2_ZoomFactorChanged(sender As Object, e As EventArgs) Handles WV2.ZoomFactorChanged
        ' Ignored while EventsAreEnabled is False, which includes the moment Set_ZOOM writes the
        ' zoom itself.
        If EventsAreEnabled = False Then Exit Sub

        Dim n As Integer
        ' ZoomFactor can be 10%, 25%, 50%, 75%, 100%, 125%, 150%, 200%, 400%, 1000%, or any value in between.
        Dim f As Double = WV2.ZoomFactor
        ' Maps the browser zoom to the nearest slider position. Each bound lies at or close to the
        ' midpoint between neighbouring values in Set_ZOOM's table. For example, a zoom of 0.33
        ' falls under 0.37 and gives position 2 (0.35), and 1.0 gives position 7 (1.0).
        If f < 0.28 Then : n = 0
        ElseIf f < 0.32 Then : n = 1
        ElseIf f < 0.37 Then : n = 2
        ElseIf f < 0.45 Then : n = 3
        ElseIf f < 0.55 Then : n = 4
        ElseIf f < 0.7 Then : n = 5
        ElseIf f < 0.9 Then : n = 6
        ElseIf f < 1.1 Then : n = 7
        ElseIf f < 1.3 Then : n = 8
        ElseIf f < 1.6 Then : n = 9
        ElseIf f < 1.9 Then : n = 10
        ElseIf f < 2.25 Then : n = 11
        ElseIf f < 2.75 Then : n = 12
        ElseIf f < 3.5 Then : n = 13
        ElseIf f < 4.5 Then : n = 14
        Else : n = 15
        End If

        Dim OldEvents As Boolean = EventsAreEnabled
        ' Without this, setting the slider would raise tkbar_Zoom_ValueChanged, which would call
        ' Set_ZOOM and write the zoom back as the rounded table value.
        EventsAreEnabled = False
        ' Set zoom without doing events
        tkbar_Zoom.Value = n
        EventsAreEnabled = OldEvents

    End Sub

    Private Sub Set_ZOOM()
        Dim f As Single
        ' The inverse of the table in WV2_ZoomFactorChanged: it turns a slider position into a
        ' zoom factor. Every position above 14 gives 5.
        Select Case tkbar_Zoom.Value
            Case 0 : f = 0.25
            Case 1 : f = 0.3
            Case 2 : f = 0.35
            Case 3 : f = 0.4
            Case 4 : f = 0.5
            Case 5 : f = 0.6
            Case 6 : f = 0.8
            Case 7 : f = 1.0
            Case 8 : f = 1.2
            Case 9 : f = 1.4
            Case 10 : f = 1.8
            Case 11 : f = 2
            Case 12 : f = 2.5
            Case 13 : f = 3
            Case 14 : f = 4
            Case Else : f = 5
        End Select

        ' Note: ZoomFactor capped to 200% (zoom > 2)
        ' but PrintTextBox.ZoomFactor = 1 means two times zoomed
        ' while  PrintTextBox.ZoomFactor = 2 means 4 times zoomed
        ' so... capping between 1 and 2 for both
        Dim OldEvents As Boolean = EventsAreEnabled
        ' Blocks WV2_ZoomFactorChanged while the zoom is written, so that handler does not move
        ' the slider again.
        EventsAreEnabled = False
        WV2.ZoomFactor = f
        ' Example: position 12 gives 2.5 for the browser but 2 for PrintTextBox; position 3 gives
        ' 0.4 for the browser and 1 for PrintTextBox.
        If f < 1 Then f = 1
        If f > 2 Then f = 2
        PrintTextBox.ZoomFactor = f
        EventsAreEnabled = OldEvents

    End Sub

    Private Sub ShowHideTextAndTools()
        ' Each tool is shown only while its right edge plus a 10 pixel margin fits inside the main
        ' area, so narrowing the form hides the rightmost tools. The label is hidden once its left
        ' edge is no longer right of the transparency bar.
        Label_Lines.Visible = Label_Lines.Left > tkbar_Transparency.Right
        tkbar_Speed.Visible = tkbar_Speed.Right + 10 < Me.GroupBox_MainArea.Width
        tkbar_Zoom.Visible = tkbar_Zoom.Right + 10 < Me.GroupBox_MainArea.Width
        tkbar_Transparency.Visible = tkbar_Transparency.Right + 10 < Me.GroupBox_MainArea.Width
    End Sub

    ' ========================================================================================================================
    '   TrackBar as slider for SPEED
    ' ========================================================================================================================
    Private Sub tkbar_Speed_ValueChanged(sender As Object, e As EventArgs) Handles tkbar_Speed.ValueChanged
        If EventsAreEnabled = False Then Exit Sub
        ' The slider value is passed on as the speed level 1 to 9, which SetSpeed maps to a loop
        ' delay.
        SetSpeed(tkbar_Speed.Value)
        tkbar_Speed.Refresh()
    End Sub

    ' ========================================================================================================================
    '   TrackBar as slider for ZOOM
    ' ========================================================================================================================
    Private Sub tkbar_Zoom_ValueChanged(sender As Object, e As EventArgs) Handles tkbar_Zoom.ValueChanged
        If EventsAreEnabled = False Then Exit Sub
        Set_ZOOM()
    End Sub


    ' ========================================================================================================================
    '   TrackBar as slider for Transparency
    ' ========================================================================================================================
    Private Sub Tkbar_Transparency_ValueChanged(sender As Object, e As EventArgs) Handles tkbar_Transparency.ValueChanged
        If EventsAreEnabled = False Then Exit Sub
        SetFormOpacity()
        tkbar_Transparency.Refresh()

    End Sub

    Private Sub SetFormOpacity()
        ' Value 0 gives full opacity and each step removes 5 percent, so 4 gives 0.8. A value of
        ' 20 would make the form fully transparent.
        Me.Opacity = 1.0F - tkbar_Transparency.Value / 20.0F
    End Sub
    ' ========================================================================================================================
    '   FLICKERING
    ' ========================================================================================================================
    Friend Sub RestartWV2()
        ' Layout is suspended on the surrounding containers so the browser can be removed and
        ' re-added without intermediate repaints.
        Panel_EditCommands.SuspendLayout()
        GroupBox1.SuspendLayout()
        GroupBox3.SuspendLayout()
        GroupBox2.SuspendLayout()
        Me.SuspendLayout()

        ' Assigning the new instance to WV2 reconnects this class's Handles clauses (navigation,
        ' web message, zoom) to it, because they are bound to the field rather than to the old
        ' object.
        WV2.Dispose()
        WV2 = New WebView2
        GroupBox_MainArea.SuspendLayout()
        ' BeginInit and EndInit bracket the property settings, as the designer does, so the
        ' control applies them together.
        CType(WV2, System.ComponentModel.ISupportInitialize).BeginInit()
        SplitContainer1.Panel1.Controls.Add(WV2)

        With WV2
            .AllowExternalDrop = True
            .Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
            .BackColor = System.Drawing.Color.White
            .CreationProperties = Nothing
            .DefaultBackgroundColor = System.Drawing.Color.White
            .Location = New System.Drawing.Point(4, 4)
            .Name = "WV2"
            ' Inset 4 pixels on each side, matching the placement done in Form1_Load.
            .Width = SplitContainer1.Panel1.ClientSize.Width - 8
            .Height = SplitContainer1.Panel1.ClientSize.Height - 8
            .TabIndex = 76
            .ZoomFactor = 1.0R
        End With

        GroupBox_MainArea.ResumeLayout(False)
        CType(WV2, System.ComponentModel.ISupportInitialize).EndInit()

        Panel_EditCommands.ResumeLayout(False)
        GroupBox1.ResumeLayout(False)
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        ' The new page has no interpreter state, so the run flag and the button are reset before
        ' it loads.
        Running = False
        UpdateStartStopButton()
        ' Loading finishes in WV2_NavigationCompleted, which rebuilds the workspace and reapplies
        ' the zoom and speed settings.
        WebBrowser_Start()
    End Sub

    ''' <summary>
    ''' As an Async Sub, this returns to the caller at the first Await, so code after the call runs
    ''' before the browser core exists.
    ''' </summary>
    Friend Async Sub WebBrowser_Start()
        Try
            ' CoreWebView2 is only available after this completes, so the settings and the
            ' navigation must come after it.
            Await WV2.EnsureCoreWebView2Async()
            WV2.CoreWebView2.Settings.IsScriptEnabled = True
            ' BlocklyFilesPath is joined by plain concatenation, so it must end with a path
            ' separator.
            WV2.Source = New Uri(BlocklyFilesPath & "HTML\Blockly.html")
        Catch
        End Try
    End Sub

End Class
