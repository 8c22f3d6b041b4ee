''' <summary>
''' Collects log messages in memory and writes them out in batches from a thread started by the
''' constructor. Every log overload ends in the full one, which appends under locker. flush swaps
''' the pending list for an empty one under that lock, then appends the batch to one combined file
''' and to one file per sender. The thread flushes every logFlushInterval until configs.ShuttingDown
''' turns true, then sets shutdown and flushes once more. flushlock keeps flushes one at a time,
''' since toFlush is shared.
''' </summary>
Public Class Logger
    Public configs As Configuration
    ''' <summary>
    ''' Pending messages; flush replaces this list rather than clearing it, so every access goes
    ''' through locker.
    ''' </summary>
    Dim logs As ArrayList
    Dim toFlush As ArrayList
    Dim locker As Object
    Dim flushlock As Object
    ''' <summary>
    ''' Set only by the flush thread after its loop ends; from then on each log call flushes itself,
    ''' since no timed flush will follow.
    ''' </summary>
    Dim shutdown As Boolean
    Public Sub New(ByVal config As Configuration)
        configs = config
        logs = New ArrayList
        locker = New Object
        flushlock = New Object
        shutdown = False
        Dim tFlush As New Threading.Thread(AddressOf autoflush)
        tFlush.Start()
    End Sub

    Private Class LogMessage
        Public message As String
        Public timestamp As DateTime
        Public sender As String
        Public priority As Enums.LogPriority
        Public Sub New(ByVal m As String, ByVal s As String, ByVal p As Enums.LogPriority, ByVal t As DateTime)
            message = m
            sender = s
            priority = p
            timestamp = t
        End Sub
    End Class

    ''' <summary>
    ''' The shorter overloads fill in sender "Log", priority NORMAL and the current time for
    ''' whatever is not given.
    ''' </summary>
    Public Sub log(ByVal message As String)
        log(message, "Log", Enums.LogPriority.NORMAL, Now())
    End Sub
    Public Sub log(ByVal message As String, ByVal sender As String)
        log(message, sender, Enums.LogPriority.NORMAL, Now())
    End Sub
    Public Sub log(ByVal message As String, ByVal priority As Enums.LogPriority)
        log(message, "Log", priority, Now())
    End Sub
    Public Sub log(ByVal message As String, ByVal sender As String, ByVal priority As Enums.LogPriority)
        log(message, sender, priority, Now())
    End Sub
    Public Sub log(ByVal message As String, ByVal sender As String, ByVal priority As Enums.LogPriority, ByVal timestamp As DateTime)
        Dim m As New LogMessage(message, sender, priority, timestamp)
        SyncLock locker
            logs.Add(m)
        End SyncLock
        If shutdown Then flush()
    End Sub

    Public Sub autoflush()
        While Not configs.ShuttingDown
            flush()
            Threading.Thread.Sleep(configs.logFlushInterval)
        End While
        shutdown = True
        flush()
    End Sub

    Public Sub flush()
        Dim failedAttempts As Integer = 0
        SyncLock flushlock
            SyncLock locker
                ' Swapping the list keeps locker held only for the swap, so callers of log never
                ' wait on file writes.
                toFlush = logs
                logs = New ArrayList
            End SyncLock

            While toFlush IsNot Nothing
                Try

                    Dim senders As New ArrayList
                    ' With LogFilePerDay the prefix is the flush time's year, two-digit month and
                    ' two-digit day, for example month 3 and day 7 give "_03_07_" after the year;
                    ' without it the prefix is empty.
                    Dim filename As String = Now.Year().ToString()
                    If configs.LogFilePerDay Then
                        If Now.Month() < 10 Then
                            filename &= "_0" & Now.Month().ToString()
                        Else
                            filename &= "_" & Now.Month().ToString()
                        End If
                        If Now.Day < 10 Then
                            filename &= "_0" & Now.Day().ToString() & "_"
                        Else
                            filename &= "_" & Now.Day().ToString() & "_"
                        End If
                    Else
                        filename = ""
                    End If
                    ' Using closes each file even when a write throws, so a retry can open it again.
                    Using str As New IO.StreamWriter(New IO.FileStream(filename & configs.logfile, IO.FileMode.Append))
                        For Each m As LogMessage In toFlush
                            str.WriteLine(m.sender & ": " & m.priority.ToString() & " at " & m.timestamp.ToString() & " -- " & m.message)
                            If Not senders.Contains(m.sender) Then senders.Add(m.sender)
                        Next
                    End Using
                    For Each s As String In senders
                        ' Per-sender files add the sender and an underscore before
                        ' configs.logfile; senders holds each sender once, in first-seen order.
                        Using sstr As New IO.StreamWriter(New IO.FileStream(filename & s & "_" & configs.logfile, IO.FileMode.Append))
                            For Each m As LogMessage In toFlush
                                If m.sender = s Then
                                    sstr.WriteLine(m.sender & ": " & m.priority.ToString() & " at " & m.timestamp.ToString() & " -- " & m.message)
                                End If
                            Next
                        End Using
                    Next
                    ' Clearing toFlush ends the loop; an exception before this leaves it set, so
                    ' the whole batch is written again from the start.
                    toFlush = Nothing

                Catch ex As Exception
                    failedAttempts += 1
                    ' After 101 failures in one call the batch is dropped, a message box is shown
                    ' and flush returns; retries run back to back.
                    If failedAttempts > 100 Then
                        MessageBox.Show("Error writing log file: " & ex.Message & vbNewLine & " --Some logs may have been discarded or written multiple times--")
                        Return
                    End If
                End Try
            End While
        End SyncLock
    End Sub

End Class
