' Tracks an action's running, cancelled, paused and error state, plus an error message, optionally
' chained to a parent status. Cancel and pause read true if this status or any ancestor has them
' set. Error state and message come from this status first, then from the parent. Workers call
' checkForPauseOrCancellation to wait out pauses and learn whether to stop.
Imports System.Threading.Thread

<Microsoft.VisualBasic.ComClass("f1d87880-de1c-41bb-8fdf-10a9b46f38e2", "22c093ea-4cd0-4ec8-97ce-2aacd0df459f", "2b2e47b9-8d28-42df-824d-9d368964ed20")> _
Public Class ActionStatus

    Public Const ClassId As String = "f1d87880-de1c-41bb-8fdf-10a9b46f38e2"
    Public Const InterfaceId As String = "22c093ea-4cd0-4ec8-97ce-2aacd0df459f"
    Public Const EventsId As String = "2b2e47b9-8d28-42df-824d-9d368964ed20"

    Private isRunning As Boolean
    Private isCancelled As Boolean
    Private isPaused As Boolean
    Private isHadError As Boolean
    Private theErrorString As String

    ''' <summary>
    ''' Nothing for a root status; otherwise lookups fall through to it, and through it to its own
    ''' ancestors.
    ''' </summary>
    Private parent As ActionStatus

    Public Property Running As Boolean
        Get
            Return Me.isRunning
        End Get

        Set(ByVal value As Boolean)
            isRunning = value
        End Set
    End Property

    Property Cancelled As Boolean
        Get
            ' A root returns only its own flag; a child returns True if its parent chain is
            ' cancelled, else its own flag.
            If parent Is Nothing Then Return isCancelled
            If parent.Cancelled() Then Return parent.Cancelled()
            Return isCancelled
        End Get
        Set(ByVal value As Boolean)
            isCancelled = value
        End Set
    End Property

    Property Paused As Boolean
        Get
            If parent Is Nothing Then Return isPaused
            If parent.Paused() Then Return parent.Paused()
            Return isPaused
        End Get
        Set(ByVal value As Boolean)
            isPaused = value
        End Set
    End Property

    Public Property HadError As Boolean
        Get
            If parent Is Nothing Then Return isHadError
            ' A child's own error wins; otherwise the parent chain is asked.
            If isHadError Then Return isHadError
            Return parent.HadError()
        End Get
        Set(ByVal value As Boolean)
            isHadError = value
        End Set
    End Property

    Property ErrorString As String
        Get
            ' This checks the isHadError field, not HadError, so a child with no error of its own
            ' returns the parent's message.
            If parent Is Nothing Then Return theErrorString
            If isHadError Then Return theErrorString
            Return parent.ErrorString()
        End Get
        Set(ByVal value As String)
            theErrorString = value
        End Set
    End Property


    Sub New()
        reset()
        parent = Nothing
    End Sub

    Sub New(ByVal theParent As ActionStatus)
        reset()
        parent = theParent
    End Sub

    ''' <summary>
    ''' Clears every flag and the message but leaves the parent link as it was.
    ''' </summary>
    Sub reset()
        isRunning = False
        isCancelled = False
        isHadError = False
        isPaused = False
        theErrorString = Nothing
    End Sub


    Function checkForPauseOrCancellation() As Boolean
        Dim tempPaused As Boolean = True

        ' Polls every 50 ms until the pause lifts or the action is cancelled.
        While Paused And Not Cancelled

            SyncLock Me
                tempPaused = Paused()
            End SyncLock

            If tempPaused Then Sleep(50)
        End While

        ' True tells the caller to stop, whether from cancellation or an error.
        Return (Cancelled() Or HadError())
    End Function

End Class
