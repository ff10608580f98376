' Stand-in for the WebView2 control of the Microsoft.Web.WebView2 package, for machines without Edge's runtime.
' It starts Debian's Chromium headless and drives its page over the DevTools protocol: the page is drawn in the
' control, mouse, wheel and keys go to the page, and chrome.webview messages and host objects reach the program.
Imports System.ComponentModel
Imports System.IO
Imports System.Net.WebSockets
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace Microsoft.Web.WebView2.Core

    Public Class CoreWebView2
        Friend ReadOnly HostObjects As New Dictionary(Of String, Object)
        Public ReadOnly Property Settings As New CoreWebView2Settings

        ''' <summary>
        ''' Any object is stored and later called by reflection on the UI thread; in the page each
        ''' method call resolves at once with undefined and the method's return value is dropped,
        ''' while WebView2 resolves the promise with the host method's result.
        ''' </summary>
        Public Sub AddHostObjectToScript(name As String, rawObject As Object)
            HostObjects(name) = rawObject
        End Sub
    End Class

    Public Class CoreWebView2Settings
        ''' <summary>
        ''' Nothing reads IsScriptEnabled: scripts keep running when it is False, whereas in
        ''' WebView2 False stops script in the pages loaded after it.
        ''' </summary>
        Public Property IsScriptEnabled As Boolean = True
    End Class

    ''' <summary>
    ''' Has no members and the CreationProperties property is never read, while WebView2 uses its
    ''' creation properties, such as the user data folder, when it initializes itself.
    ''' </summary>
    Public Class CoreWebView2CreationProperties
    End Class

    ''' <summary>
    ''' Carries none of the IsSuccess, WebErrorStatus or NavigationId of WebView2's arguments;
    ''' NavigationCompleted is raised on the page's load event.
    ''' </summary>
    Public Class CoreWebView2NavigationCompletedEventArgs
        Inherits EventArgs
    End Class

    Public Class CoreWebView2WebMessageReceivedEventArgs
        Inherits EventArgs
        Private ReadOnly Message As String

        Friend Sub New(message As String)
            Me.Message = message
        End Sub

        ''' <summary>
        ''' Returns whatever text arrived, because BridgeScript turns every posted message into a
        ''' string with String(m), so an object arrives as "[object Object]"; WebView2 instead sends
        ''' objects as JSON and throws here when the message is not a string.
        ''' </summary>
        Public Function TryGetWebMessageAsString() As String
            Return Message
        End Function
    End Class

End Namespace

Namespace Microsoft.Web.WebView2.WinForms

    Public Class WebView2
        Inherits Control
        Implements ISupportInitialize

        Public Event NavigationCompleted As EventHandler(Of Core.CoreWebView2NavigationCompletedEventArgs)
        Public Event WebMessageReceived As EventHandler(Of Core.CoreWebView2WebMessageReceivedEventArgs)
        Public Event ZoomFactorChanged As EventHandler

        ''' <summary>
        ''' AllowExternalDrop and DefaultBackgroundColor are stored but never read; OnPaint clears
        ''' with BackColor, while WebView2 shows DefaultBackgroundColor behind the page.
        ''' </summary>
        Public Property AllowExternalDrop As Boolean
        Public Property CreationProperties As Core.CoreWebView2CreationProperties
        Public Property DefaultBackgroundColor As Color
        Public ReadOnly Property CoreWebView2 As Core.CoreWebView2

        ' Runs in every page before its own scripts; the two bindings carry messages and host-object calls out.
        Private Const BridgeScript As String =
            "window.chrome = window.chrome || {}; window.chrome.webview = {" &
            " postMessage: function (m) { __wv2Message(String(m)); }," &
            " hostObjects: new Proxy({}, { get: function (t, o) { return new Proxy({}, { get: function (t2, m) {" &
            "  return function () { __wv2Host(JSON.stringify({ o: o, m: m, a: Array.prototype.slice.call(arguments) }));" &
            "   return Promise.resolve(); }; } }); } }) };"

        Private Browser As Process
        Private ProfileDir As String
        Private Socket As ClientWebSocket
        Private ReadOnly Outbox As New Concurrent.BlockingCollection(Of Byte())
        Private ReadOnly Pending As New Concurrent.ConcurrentDictionary(Of Integer, TaskCompletionSource(Of JObject))
        Private LastId As Integer
        Private Frame As Image
        Private _ZoomFactor As Double = 1
        Private _Source As Uri

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.Selectable, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' Takes no environment argument, unlike WebView2's EnsureCoreWebView2Async, and
        ''' CoreWebView2 stays Nothing until the browser has started and answered.
        ''' </summary>
        Public Async Function EnsureCoreWebView2Async() As Task
            If CoreWebView2 IsNot Nothing Then Return
            ProfileDir = Path.Combine(Path.GetTempPath(), "wv2-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(ProfileDir)
            Dim psi As New ProcessStartInfo("chromium", "--headless --remote-debugging-port=0 --remote-debugging-address=127.0.0.1" &
                " --user-data-dir=""" & ProfileDir & """ --no-sandbox --disable-gpu --disable-background-networking" &
                " --disable-component-update --disable-sync --no-first-run --allow-file-access-from-files about:blank") With {
                .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True}
            Browser = Process.Start(psi)
            AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf EndBrowser
            Browser.BeginErrorReadLine()
            Browser.BeginOutputReadLine()

            ' Chromium writes the port it chose into the profile.
            Dim portFile As String = Path.Combine(ProfileDir, "DevToolsActivePort")
            Dim lines As String() = {}
            For n As Integer = 1 To 600
                If File.Exists(portFile) Then lines = File.ReadAllLines(portFile)
                If lines.Length >= 2 OrElse Browser.HasExited Then Exit For
                Await Task.Delay(50)
            Next
            If lines.Length < 2 Then Throw New InvalidOperationException("Chromium did not start")

            Dim pageUrl As String = Nothing
            Using http As New Net.WebClient
                For Each target As JToken In JArray.Parse(Await http.DownloadStringTaskAsync("http://127.0.0.1:" & lines(0) & "/json/list"))
                    If CStr(target("type")) = "page" Then pageUrl = CStr(target("webSocketDebuggerUrl"))
                Next
            End Using
            Socket = New ClientWebSocket
            Await Socket.ConnectAsync(New Uri(pageUrl), CancellationToken.None)
            Call New Thread(AddressOf SendLoop) With {.IsBackground = True}.Start()
            Call New Thread(AddressOf ReceiveLoop) With {.IsBackground = True}.Start()

            Send("Runtime.addBinding", New JObject From {{"name", "__wv2Message"}})
            Send("Runtime.addBinding", New JObject From {{"name", "__wv2Host"}})
            Send("Page.addScriptToEvaluateOnNewDocument", New JObject From {{"source", BridgeScript}})
            Send("Page.enable")
            Send("Runtime.enable")
            Send("Emulation.setFocusEmulationEnabled", New JObject From {{"enabled", True}})
            ApplyMetrics()
            Send("Page.startScreencast", New JObject From {{"format", "png"}})
            ' The first page must answer before the next navigation: navigating sooner can crash its renderer.
            Await Send("Runtime.evaluate", New JObject From {{"expression", "document.readyState"}})
            _CoreWebView2 = New Core.CoreWebView2
            If _Source IsNot Nothing Then Source = _Source
        End Function

        Public Property Source As Uri
            Get
                Return _Source
            End Get
            Set(value As Uri)
                ' Before initialization the address is only stored, and EnsureCoreWebView2Async
                ' navigates to it at its end; WebView2 instead starts its own initialization when
                ' Source is set. The getter returns this stored value, not the address of pages
                ' the page navigates to later, as WebView2's does.
                _Source = value
                ' The program's paths keep Windows backslashes.
                Dim url As String = If(value.IsFile, New Uri(value.LocalPath.Replace("\", "/")).AbsoluteUri, value.AbsoluteUri)
                If Socket IsNot Nothing Then Send("Page.navigate", New JObject From {{"url", url}})
            End Set
        End Property

        ' Evaluates the script and completes with its result as JSON; a script that never ends leaves the task pending.
        Public Async Function ExecuteScriptAsync(script As String) As Task(Of String)
            If CoreWebView2 Is Nothing Then Throw New InvalidOperationException("CoreWebView2 is not initialized")
            Dim answer As JObject = Await Send("Runtime.evaluate", New JObject From {{"expression", script}, {"returnByValue", True}}).ConfigureAwait(False)
            Dim value As JToken = answer.SelectToken("result.result.value")
            Return If(value Is Nothing, "null", value.ToString(Formatting.None))
        End Function

        ' ZoomFactor zooms the page: its CSS viewport is the control's size divided by the factor, and its frames are
        ' drawn enlarged by the factor.
        Public Property ZoomFactor As Double
            Get
                Return _ZoomFactor
            End Get
            Set(value As Double)
                If value = _ZoomFactor Then Return
                _ZoomFactor = value
                ApplyMetrics()
                Invalidate()
                RaiseEvent ZoomFactorChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub ApplyMetrics()
            If Socket Is Nothing Then Return
            Send("Emulation.setDeviceMetricsOverride", New JObject From {
                 {"width", CInt(Math.Ceiling(Math.Max(1, Width) / _ZoomFactor))},
                 {"height", CInt(Math.Ceiling(Math.Max(1, Height) / _ZoomFactor))},
                 {"deviceScaleFactor", 1}, {"mobile", False}})
            ' The screencast may drop the last frame after a resize: a screenshot follows once the page has settled.
            Task.Delay(300).ContinueWith(Sub(t) Send("Page.captureScreenshot").ContinueWith(AddressOf ShowScreenshot))
        End Sub

        Private Function Send(method As String, Optional params As JObject = Nothing) As Task(Of JObject)
            Dim id As Integer = Interlocked.Increment(LastId)
            Dim answer As New TaskCompletionSource(Of JObject)(TaskCreationOptions.RunContinuationsAsynchronously)
            Pending(id) = answer
            Dim message As New JObject From {{"id", id}, {"method", method}, {"params", If(params, New JObject)}}
            Try
                Outbox.Add(Encoding.UTF8.GetBytes(message.ToString(Formatting.None)))
            Catch ex As InvalidOperationException
                answer.TrySetException(ex)
            End Try
            Return answer.Task
        End Function

        Private Sub SendLoop()
            Try
                For Each bytes As Byte() In Outbox.GetConsumingEnumerable()
                    Socket.SendAsync(New ArraySegment(Of Byte)(bytes), WebSocketMessageType.Text, True, CancellationToken.None).Wait()
                Next
            Catch
            End Try
        End Sub

        Private Sub ReceiveLoop()
            Dim buffer(65535) As Byte
            Dim received As New MemoryStream
            Dim settings As New JsonSerializerSettings With {.DateParseHandling = DateParseHandling.None}
            Try
                Do
                    Dim r As WebSocketReceiveResult = Socket.ReceiveAsync(New ArraySegment(Of Byte)(buffer), CancellationToken.None).Result
                    If r.MessageType = WebSocketMessageType.Close Then Exit Do
                    received.Write(buffer, 0, r.Count)
                    If r.EndOfMessage Then
                        Dispatch(JsonConvert.DeserializeObject(Of JObject)(Encoding.UTF8.GetString(received.ToArray()), settings))
                        received.SetLength(0)
                    End If
                Loop
            Catch
            End Try
        End Sub

        Private Sub Dispatch(message As JObject)
            Dim answer As TaskCompletionSource(Of JObject) = Nothing
            If message("id") IsNot Nothing Then
                If Pending.TryRemove(CInt(message("id")), answer) Then answer.TrySetResult(message)
                Return
            End If
            Dim p As JObject = CType(message("params"), JObject)
            Select Case CStr(message("method"))
                Case "Page.loadEventFired"
                    OnUiThread(Sub() RaiseEvent NavigationCompleted(Me, New Core.CoreWebView2NavigationCompletedEventArgs))
                Case "Runtime.bindingCalled"
                    Dim payload As String = CStr(p("payload"))
                    If CStr(p("name")) = "__wv2Message" Then
                        OnUiThread(Sub() RaiseEvent WebMessageReceived(Me, New Core.CoreWebView2WebMessageReceivedEventArgs(payload)))
                    Else
                        OnUiThread(Sub() CallHostObject(JObject.Parse(payload)))
                    End If
                Case "Page.screencastFrame"
                    Send("Page.screencastFrameAck", New JObject From {{"sessionId", p("sessionId")}})
                    ShowFrame(CStr(p("data")))
            End Select
        End Sub

        Private Sub ShowScreenshot(shot As Task(Of JObject))
            If shot.Status = TaskStatus.RanToCompletion AndAlso shot.Result.SelectToken("result.data") IsNot Nothing Then
                ShowFrame(CStr(shot.Result.SelectToken("result.data")))
            End If
        End Sub

        Private Sub ShowFrame(data As String)
            ' A copy: the decoded stream alone does not draw under Mono.
            Dim img As Image = New Bitmap(Image.FromStream(New MemoryStream(Convert.FromBase64String(data))))
            OnUiThread(Sub()
                           Dim old As Image = Frame
                           Frame = img
                           If old IsNot Nothing Then old.Dispose()
                           Invalidate()
                       End Sub)
        End Sub

        Private Sub CallHostObject(request As JObject)
            Dim target As Object = Nothing
            If CoreWebView2 Is Nothing OrElse Not CoreWebView2.HostObjects.TryGetValue(CStr(request("o")), target) Then Return
            Dim args As New List(Of Object)
            For Each a As JToken In request("a")
                args.Add(a.ToObject(Of Object)())
            Next
            target.GetType().InvokeMember(CStr(request("m")), Global.System.Reflection.BindingFlags.InvokeMethod, Nothing, target, args.ToArray())
        End Sub

        Private Sub OnUiThread(action As Action)
            Try
                ' A disposed control raises nothing, also for what was queued before.
                If IsHandleCreated AndAlso Not IsDisposed Then BeginInvoke(Sub() If Not IsDisposed Then action())
            Catch
            End Try
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(BackColor)
            If Frame IsNot Nothing Then e.Graphics.DrawImage(Frame, 0, 0, CSng(Frame.Width * _ZoomFactor), CSng(Frame.Height * _ZoomFactor))
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            ApplyMetrics()
        End Sub

        ' ---------------------------------------------------------------------------------------- Mouse and keys
        Private Shared Function Modifiers() As Integer
            Return If((ModifierKeys And Keys.Alt) <> 0, 1, 0) Or If((ModifierKeys And Keys.Control) <> 0, 2, 0) Or
                   If((ModifierKeys And Keys.Shift) <> 0, 8, 0)
        End Function

        Private Sub Mouse(type As String, e As MouseEventArgs, Optional deltaY As Integer = 0)
            If Socket Is Nothing Then Return
            Dim button As String = "none"
            If (e.Button And MouseButtons.Middle) <> 0 Then button = "middle"
            If (e.Button And MouseButtons.Right) <> 0 Then button = "right"
            If (e.Button And MouseButtons.Left) <> 0 Then button = "left"
            Dim buttons As Integer = If((e.Button And MouseButtons.Left) <> 0, 1, 0) Or If((e.Button And MouseButtons.Right) <> 0, 2, 0) Or
                                     If((e.Button And MouseButtons.Middle) <> 0, 4, 0)
            Send("Input.dispatchMouseEvent", New JObject From {
                 {"type", type}, {"x", e.X / _ZoomFactor}, {"y", e.Y / _ZoomFactor}, {"button", button},
                 {"buttons", If(type = "mouseReleased", 0, buttons)}, {"clickCount", If(type = "mouseMoved", 0, 1)},
                 {"modifiers", Modifiers()}, {"deltaX", 0}, {"deltaY", deltaY}})
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Mouse("mousePressed", e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Mouse("mouseReleased", e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Mouse("mouseMoved", e)
        End Sub

        ' Ctrl+wheel zooms as in a browser; the plain wheel scrolls the page.
        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If (ModifierKeys And Keys.Control) <> 0 Then
                ZoomFactor = Math.Max(0.25, Math.Min(5, Math.Round(_ZoomFactor * If(e.Delta > 0, 1.1, 1 / 1.1), 2)))
            Else
                Mouse("mouseWheel", e, -e.Delta)
            End If
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Return True
        End Function

        Private Sub Key(type As String, k As Keys)
            If Socket Is Nothing Then Return
            Dim name As String = k.ToString()
            Dim code As String = name
            Select Case k
                Case Keys.A To Keys.Z : name = name.ToLower() : code = "Key" & k.ToString()
                Case Keys.D0 To Keys.D9 : name = name.Substring(1) : code = "Digit" & name
                Case Keys.Back : name = "Backspace" : code = name
                Case Keys.Return : name = "Enter" : code = name
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down : name = "Arrow" & name : code = name
                Case Keys.ControlKey : name = "Control" : code = "ControlLeft"
                Case Keys.ShiftKey : name = "Shift" : code = "ShiftLeft"
            End Select
            Send("Input.dispatchKeyEvent", New JObject From {
                 {"type", type}, {"modifiers", Modifiers()}, {"windowsVirtualKeyCode", CInt(k)}, {"key", name}, {"code", code}})
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Key("rawKeyDown", e.KeyCode)
        End Sub

        Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
            MyBase.OnKeyUp(e)
            Key("keyUp", e.KeyCode)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If Socket IsNot Nothing AndAlso Not Char.IsControl(e.KeyChar) Then
                Send("Input.dispatchKeyEvent", New JObject From {{"type", "char"}, {"text", e.KeyChar.ToString()}})
            End If
        End Sub

        ' Ends its Chromium: RestartWV2 relies on that to drop a page stuck in an endless loop. The end of the program
        ' ends it too, as WebView2 does.
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                Outbox.CompleteAdding()
                EndBrowser(Nothing, EventArgs.Empty)
                RemoveHandler AppDomain.CurrentDomain.ProcessExit, AddressOf EndBrowser
                If Socket IsNot Nothing Then Socket.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private Sub EndBrowser(sender As Object, e As EventArgs)
            Try
                If Browser IsNot Nothing AndAlso Not Browser.HasExited Then Browser.Kill()
                If Browser IsNot Nothing Then Browser.WaitForExit(5000)
                If ProfileDir IsNot Nothing Then Directory.Delete(ProfileDir, True)
            Catch
            End Try
        End Sub

    End Class

End Namespace
