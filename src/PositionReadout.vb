Imports TorleLio.Enums

Public Class PositionReadout

    Private updateInterval As Integer
    Private doCheck As Boolean
    Private checkRunning As Boolean
    Private checkLock As New Object

    Private configs As Configuration
    Private comm As Communicator
    Private logs As Logger

    ''' <summary>
    ''' Must be called before the form first loads, since Load reads positions at once.
    ''' </summary>
    Public Sub setLoader(ByVal loader As Loader, ByVal config As Configuration, ByVal c As Communicator, ByVal l As Logger)
        Me.configs = config
        Me.comm = c
        Me.logs = l
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideButton.Click
        Me.Hide()
    End Sub

    Private Sub UpdateCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateCheckBox.CheckedChanged
        ' The flag is set before checking for a running loop, so an existing loop picks up the
        ' change and stops after its current sleep when unchecked.
        Me.doCheck = Me.UpdateCheckBox.Checked
        Dim running As Boolean
        ' Marked running here, under the lock, so a quick second click cannot start a second loop.
        SyncLock checkLock
            running = Me.checkRunning
            Me.checkRunning = True
        End SyncLock
        If Not running Then
            Dim checkThread As New Threading.Thread(AddressOf getPositionsContinuous)
            ' A readout left updating must not keep the program from ending once its windows close.
            checkThread.IsBackground = True
            checkThread.Start()
        End If
    End Sub

    Private Sub UpdateFrequencyTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateFrequencyTextBox.TextChanged
        Try
            ' Text that does not parse, or a negative number, keeps the previous interval.
            Dim interval As Integer = Integer.Parse(UpdateFrequencyTextBox.Text)
            If interval >= 0 Then updateInterval = interval
        Catch ex As Exception

        End Try
    End Sub

    Private Sub getPositionsContinuous()
        ' The loop decides to end under the lock that the check box takes, so a box checked again
        ' as it ends either keeps it running or starts a new one.
        Do
            SyncLock checkLock
                checkRunning = Me.doCheck
                If Not checkRunning Then Exit Do
            End SyncLock
            ' Invoke runs the read on the UI thread, which owns the text boxes, and blocks until
            ' it finishes, so the sleep below starts only after each read.
            HideButton.Invoke(New Action(AddressOf getPositions))
            ' Setting the designer text of "200" also runs the TextChanged handler, so the
            ' interval starts at 200 ms.
            Threading.Thread.Sleep(updateInterval)
        Loop
    End Sub

    Private Sub getPositions()
        ' Fields are reset first so a drive that is not configured or fails to read shows "--"
        ' instead of a stale count.
        Me.RotationPositionTextBox.Text = "--"
        Me.EndEffectorPositionTextBox.Text = "--"
        Me.UpDownZPositionTextBox.Text = "--"
        Me.CassetteElevatorPositionTextBox.Text = "--"
        Me.ElevatorEncoderPositionTextBox.Text = "--"
        Me.MacroSpinCountsTextBox.Text = "--"
        Me.MacroFlipCountsTextBox.Text = "--"

        Dim pos As Int64
        For Each d As Enums.Drive In configs.ValidDriveNames

            Try
                If d = Drive.E Then
                    pos = comm.readLongVariable(d, "POS")
                Else
                    pos = comm.readLongVariable(d, "P")
                End If
                Select Case d
                    Case Drive.T
                        EndEffectorPositionTextBox.Text = pos.ToString
                    Case Drive.R
                        RotationPositionTextBox.Text = pos.ToString
                    Case Drive.U
                        UpDownZPositionTextBox.Text = pos.ToString
                    Case Drive.S
                        MacroSpinCountsTextBox.Text = pos.ToString
                    Case Drive.F
                        MacroFlipCountsTextBox.Text = pos.ToString
                    Case Drive.E
                        CassetteElevatorPositionTextBox.Text = pos.ToString
                End Select
            Catch ex As Exception
                logs.log("Exception while reading motor " & d.ToString & " position: " + ex.Message, "PositionReadout", LogPriority.WARNING)
            End Try

        Next

        Try
            pos = comm.readDoubleVariable(Drive.E, "CTR2")
            ElevatorEncoderPositionTextBox.Text = pos.ToString
        Catch ex As Exception
            logs.log("Exception while reading encoder position: " + ex.Message, "PositionReadout", LogPriority.WARNING)
        End Try

    End Sub

    ''' <summary>
    ''' A closed readout stops updating, so its loop does not invoke on the disposed form.
    ''' </summary>
    Private Sub PositionReadout_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.doCheck = False
    End Sub

    Private Sub PositionReadout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        getPositions()
    End Sub
End Class
