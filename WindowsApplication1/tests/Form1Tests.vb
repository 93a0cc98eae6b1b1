' Form1 as the program joins it, with the toolkit stand-in reading a receiver stand-in on a
' pseudo-terminal. Run under a display (Xvfb).
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' The receiver script is told to create this device path. StartReceiver waits for it to
    ''' appear, and StopReceiver deletes it, so the next test's wait cannot pass on a leftover file.
    ''' </summary>
    Private Const Port As String = "/dev/ttyUSB7"
    Private Const NoData As String = "اطلاعاتی نیست"
    Private Const Stopped As String = "دریافت"

    ' Every window of these tests lives on one thread, as the program's do on its one window
    ' thread, and that thread gets the context that Application.Run gives it.
    Private Shared ReadOnly jobs As New Concurrent.BlockingCollection(Of Action)()
    ''' <summary>
    ''' The shared initializer starts this thread once for the class. Every WithForm job then runs
    ''' on it in turn, so forms from different tests never overlap.
    ''' </summary>
    Private Shared ReadOnly windowThread As Thread = StartWindowThread()

    Private receiver As Process
    Private form As Form1

    Public Sub New()
        ' xUnit builds a new instance for each test, so each test gets its own receiver with these
        ' readings, and Dispose kills it.
        StartReceiver("--lat", "-33.5", "--lon", "-70.25", "--alt", "523.46", "--speed", "18.52", "--course", "90.5")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StopReceiver()
    End Sub

    Private Shared Function StartWindowThread() As Thread
        Dim window As New Thread(Sub()
                                     ' GPSToolKit.Start captures this context, so toolkit events
                                     ' are posted back to this thread. They run only while WaitFor
                                     ' pumps messages.
                                     SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                     ' GetConsumingEnumerable blocks between jobs. The collection
                                     ' is never completed, so the loop runs until the process
                                     ' ends, which IsBackground allows.
                                     For Each job As Action In jobs.GetConsumingEnumerable()
                                         job()
                                     Next
                                 End Sub)
        window.IsBackground = True
        window.SetApartmentState(ApartmentState.STA)
        window.Start()
        Return window
    End Function

    ' Shows a new Form1 on the window thread and runs the test there.
    Private Sub WithForm(ByVal test As Action)
        ' An exception on the window thread can't reach the test directly, so it is kept here and
        ' rethrown after done is signalled.
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        jobs.Add(Sub()
                     form = New Form1()
                     Try
                         form.Show()
                         test()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         ' Closing in Finally keeps a failed test from leaving its form open for
                         ' the next job.
                         form.Close()
                         done.Set()
                     End Try
                 End Sub)
        done.Wait()
        ' ExceptionDispatchInfo rethrows on the test thread with the original stack trace.
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub StartReceiver(ByVal ParamArray args() As String)
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the binary directory until stubs/gps-receiver.py is found. TrimEnd is
        ' needed because BaseDirectory ends in "/", and GetDirectoryName would otherwise return
        ' the same folder; "/a/b/bin/" becomes "/a/b/bin" and then "/a/b".
        Do Until File.Exists(Path.Combine(root, "stubs", "gps-receiver.py"))
            root = Path.GetDirectoryName(root.TrimEnd("/"c))
        Loop
        receiver = Process.Start(New ProcessStartInfo("python3", Path.Combine(root, "stubs", "gps-receiver.py") & " --port " & Port & " " & String.Join(" ", args)) With {.UseShellExecute = False})
        ' Form1 lists the ports when it loads, so the device must exist before any form is shown.
        Assert.True(WaitFor(Function() File.Exists(Port)))
    End Sub

    Private Sub StopReceiver()
        ' Waiting for exit before deleting the path keeps a dying process from holding it while
        ' the next receiver starts.
        receiver.Kill()
        receiver.WaitForExit()
        File.Delete(Port)
    End Sub

    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > limit Then Return False
            ' Calls run on the window thread, so toolkit events posted there fire only during
            ' DoEvents. Sleeping alone would never let them through.
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    Private Sub StartOn(ByVal port As String)
        ' SelectedItem must already be in Items, which is why the COM1 test adds it first.
        form.ComboPort.SelectedItem = port
        form.cmdStart.PerformClick()
    End Sub

    <Fact>
    Public Sub LoadListsAutoThenTheSystemPorts()
        WithForm(Sub()
                     Dim expected As New List(Of Object) From {"<auto>"}
                     expected.AddRange(form.myGPSToolKit.GetSystemPorts())
                     Assert.Equal(expected, form.ComboPort.Items.Cast(Of Object)())
                     Assert.Contains(Port, expected)
                     Assert.Equal(0, form.ComboPort.SelectedIndex)
                 End Sub)
    End Sub

    <Fact>
    Public Sub StartOnAPortActivatesItAndAPortThatCantOpenStaysStoppedAndSaysWhy()
        WithForm(Sub()
                     ' No COM1 device exists on the test host, so opening it fails.
                     form.ComboPort.Items.Add("COM1")
                     StartOn("COM1")
                     Assert.Equal(Stopped, form.cmdStart.Text)
                     Assert.True(form.ComboPort.Enabled)
                     Assert.Contains("COM1", form.txtStatus.Text)

                     StartOn(Port)
                     Assert.Equal("پورت فعال شد .لطفا برای دریافت اطلاعات منتظر باشید", form.txtStatus.Text)
                     Assert.Equal("توقف", form.cmdStart.Text)
                     Assert.False(form.ComboPort.Enabled)
                 End Sub)
    End Sub

    <Fact>
    Public Sub StartOnAutoFindsTheReceiverAndConnects()
        WithForm(Sub()
                     Dim status As String = Nothing
                     ' Reads the status at the moment GPSConnected fires, because later readings
                     ' replace it.
                     AddHandler form.myGPSToolKit.GPSConnected, Sub() status = form.txtStatus.Text
                     StartOn("<auto>")
                     ' AutoDetectGPS returns only after Start has set the session, so IsPortOpen
                     ' is already true when the click returns.
                     Assert.True(form.myGPSToolKit.IsPortOpen)
                     Assert.True(WaitFor(Function() status IsNot Nothing))
                     Assert.Equal("اتصال برقرار شد لطفا تا پایان دریافت اطلاعات منتظر باشید", status)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ReadingsFillTheBoxesAndNoFixShowsNoData()
        WithForm(Sub()
                     StartOn(Port)
                     ' The course is waited on first; once it matches the --course value, the
                     ' other boxes are filled too.
                     Assert.True(WaitFor(Function() form.txtTrueCourse.Text = (90.5).ToString()))
                     Assert.Equal("خواندن اطلاعات از دستگاه جی پی اس", form.txtStatus.Text)
                     Assert.Equal((-33.5).ToString("0.000000"), form.txtLat.Text)
                     Assert.Equal((-70.25).ToString("0.000000"), form.txtLon.Text)
                     ' The receiver sends 523.46, and the "0.0" format rounds it to 523.5.
                     Assert.Equal((523.5).ToString("0.0") & " m", form.txtAlt.Text)
                     Assert.Equal((18.5).ToString("0.0") & " kph", form.txtSpeed.Text)

                     StopReceiver()
                     ' Listen retries the port every second after the old stream ends, so the
                     ' --no-fix receiver is picked up without clicking Start again.
                     StartReceiver("--no-fix")
                     Assert.True(WaitFor(Function() form.txtTrueCourse.Text = NoData))
                     For Each box As TextBox In {form.txtLat, form.txtLon, form.txtAlt, form.txtSpeed}
                         Assert.Equal(NoData, box.Text)
                     Next
                 End Sub)
    End Sub

    <Fact>
    Public Sub StopClosesThePort()
        WithForm(Sub()
                     StartOn(Port)
                     ' A second click on the same button stops reading.
                     form.cmdStart.PerformClick()
                     Assert.False(form.myGPSToolKit.IsPortOpen)
                     Assert.True(form.ComboPort.Enabled)
                     Assert.Equal(Stopped, form.cmdStart.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub AReceiverThatStopsShowsThePortClosed()
        WithForm(Sub()
                     StartOn(Port)
                     ' Waits for a first reading so the port is connected before the receiver is
                     ' killed.
                     Assert.True(WaitFor(Function() form.txtLat.Text <> ""))
                     StopReceiver()
                     Assert.True(WaitFor(Function() form.txtStatus.Text = "پورت بسته است .لطفا تا فعال شدن دوباره منتظر باشید"))
                     ' Starts a receiver again so that Dispose has a process to kill.
                     StartReceiver()
                 End Sub)
    End Sub

End Class
