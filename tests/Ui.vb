Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Starts Form1 as My.Application does (its default instance), pumps its messages while a test waits, and drives
' the real pointer and keyboard of the X display with xdotool where the code reads them.
Public MustInherit Class Ui
    Implements IDisposable

    Protected ReadOnly Dir As String = Application.StartupPath
    Protected ReadOnly IniFile As String = Path.Combine(Application.StartupPath, "NordaTia.ini")
    Protected f As Form1

    ' A copy of a test program, so that the test may change it.
    Protected Function Program(name As String) As String
        Dim p As String = Path.Combine(Path.GetTempPath(), "nordatia-" & name)
        File.Copy(Path.Combine(Dir, "data", name), p, True)
        Return p
    End Function

    Protected Sub Start(Optional ini As String = Nothing)
        Running = False : ReceivedText = "" : ProgramFile_PathAndName = "" : BlocklyProgram = "" : BlocklyToolbox = ""
        If ini Is Nothing Then File.Delete(IniFile) Else File.WriteAllText(IniFile, ini.Replace(";", vbLf))
        f = Global.NordaTia.My.MyProject.Forms.Form1
        f.Show()
    End Sub

    ' Starts and waits until the page is up and the form's NavigationCompleted has set the toolbox.
    Protected Sub StartPage(Optional ini As String = Nothing)
        Start(ini)
        Assert.True(WaitFor(Function() Js("toolboxXml.length > 0") = "true"), "the page did not come up")
    End Sub

    Protected Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 30) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until condition()
            If sw.Elapsed.TotalSeconds > seconds Then Return False
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function

    ' Evaluates in the page through the web view and returns the JSON result (Nothing when it did not answer).
    Protected Function Js(script As String) As String
        If f.WV2.CoreWebView2 Is Nothing Then Return Nothing
        Dim t As Task(Of String) = f.WV2.ExecuteScriptAsync(script)
        WaitFor(Function() t.IsCompleted, 5)
        Return If(t.Status = TaskStatus.RanToCompletion, t.Result, Nothing)
    End Function

    Protected Function Blocks() As Integer
        Return CInt(Val(Js("workspace.getAllBlocks(false).length")))
    End Function

    ' Raises a control's protected event method, as a click or a mouse action on it does.
    Protected Shared Sub Raise(c As Control, method As String, e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Protected Shared Sub Click(c As Control)
        Raise(c, "OnClick", EventArgs.Empty)
    End Sub

    ' xdotool on the screen point (x, y) of control c; "wait" runs it to its end.
    Protected Shared Sub Xdo(c As Control, x As Integer, y As Integer, actions As String, Optional wait As Boolean = True)
        Dim p As Point = c.PointToScreen(New Point(x, y))
        Dim run As System.Diagnostics.Process = System.Diagnostics.Process.Start(New ProcessStartInfo("xdotool", "mousemove " & p.X & " " & p.Y & " " & actions) With {.UseShellExecute = False})
        If wait Then run.WaitForExit()
    End Sub

    Protected Function Output() As String
        Return f.PrintTextBox.Text.Replace(vbCr, "")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If f IsNot Nothing AndAlso Not f.IsDisposed Then
            f.Close()
            WaitFor(Function() f.IsDisposed, 10)
        End If
        File.Delete(IniFile)
    End Sub

End Class
