''' <summary>
''' A serial link to the handler stand-in for one test: a socat pseudo-terminal pair in a folder of
''' its own, the stand-in (stubs/HandlerStandIn) on one end with the arguments given, and the
''' program's settings pointed at the other end. tests/run.sh builds the stand-in and loads
''' stubs/serialfix.so into the test process, as stubs/start.sh does for the program.
''' </summary>
Public Class HandlerLink
    Implements IDisposable

    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "torlelio-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Output As New List(Of String)
    Private ReadOnly socat As Process
    Private ReadOnly standIn As Process

    Public Sub New(ByVal ParamArray standInArgs() As String)
        IO.Directory.CreateDirectory(Folder)
        socat = Process.Start(New ProcessStartInfo("socat", String.Format("pty,raw,echo=0,link={0}/handler pty,raw,echo=0,link={0}/standin", Folder)) With {.UseShellExecute = False})
        PumpUntil(Function() IO.File.Exists(Folder & "/standin"), 5000)
        Dim settings As Configuration = UseSettings(Folder & "/handler")
        Dim exe As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/HandlerStandIn/bin/Debug/net48/HandlerStandIn.exe"))
        Dim info As New ProcessStartInfo("mono", String.Format("""{0}"" {1}/standin --settings ""{2}"" {3}", exe, Folder, Configuration.SettingsFile, String.Join(" ", standInArgs)))
        info.UseShellExecute = False
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = True
        info.EnvironmentVariables.Remove("LD_PRELOAD")
        standIn = Process.Start(info)
        AddHandler standIn.OutputDataReceived, Sub(sender, e)
                                                   SyncLock Output
                                                       If e.Data IsNot Nothing Then Output.Add(e.Data)
                                                   End SyncLock
                                               End Sub
        standIn.BeginOutputReadLine()
        Assert.True(PumpUntil(Function() Said("listening"), 15000), "The handler stand-in did not start.")
    End Sub

    Public Function Said(ByVal text As String) As Boolean
        SyncLock Output
            Return Output.Any(Function(l) l.Contains(text))
        End SyncLock
    End Function

    ''' <summary>
    ''' Types a line on the stand-in's standard input, as an operator at the handler would act, and
    ''' returns the stand-in's answer.
    ''' </summary>
    Public Function Send(ByVal line As String) As String
        Dim before As Integer
        SyncLock Output
            before = Output.Count
        End SyncLock
        standIn.StandardInput.WriteLine(line)
        standIn.StandardInput.Flush()
        Dim answer As String = Nothing
        PumpUntil(Function()
                      SyncLock Output
                          If Output.Count > before Then answer = Output(before)
                      End SyncLock
                      Return answer IsNot Nothing
                  End Function, 5000)
        Return answer
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In {standIn, socat}
            Try
                p.Kill()
                p.WaitForExit(2000)
            Catch ex As Exception
            End Try
        Next
        IO.Directory.Delete(Folder, True)
    End Sub
End Class
