''' <summary>
''' Lets a test drive the program's windows from its own thread: the thread that shows a form pumps
''' its messages here, so the Core's BeginInvoke calls reach the controls.
''' </summary>
Module UiTest
    Function PumpUntil(ByVal done As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 20000) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not done()
            If watch.ElapsedMilliseconds > timeoutMs Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return True
    End Function

    ''' <summary>
    ''' Writes the shipped settings with the serial port changed to a file of the test's own and
    ''' points the program at it.
    ''' </summary>
    Function UseSettings(ByVal comport As String) As Configuration
        Configuration.SettingsFile = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TorleLio.settings")
        Dim configs As New Configuration
        configs.load()
        configs.comport = comport
        Configuration.SettingsFile = IO.Path.GetTempFileName()
        configs.save()
        Return configs
    End Function

    ''' <summary>
    ''' Shuts the Core down, gives its start-up thread time to leave a pending prompt while the
    ''' window still exists, then closes the window and waits until every thread has stopped.
    ''' </summary>
    Sub CloseMainWindow(ByVal form As SFHandler)
        form.theCore.close()
        PumpUntil(Function() False, 1000)
        form.Close()
        PumpUntil(Function() form.IsDisposed Or Not form.Visible, 30000)
    End Sub
End Module
