''' <summary>
''' The program's own Core, Communicator, Controller and Loader against the handler stand-in over
''' the serial link, opened and homed the way Core's start-up does it.
''' </summary>
Public Class HandlerTests
    ''' <summary>
    ''' Opens the port, and looks for drives only when the configs say the handler is connected and
    ''' powered.
    ''' </summary>
    Private Shared Function Connect(ByVal link As HandlerLink) As Core
        Dim core As New Core
        core.comm.open()
        If core.configs.Connected And core.configs.Powered Then core.comm.discoverDrives()
        Return core
    End Function

    ''' <summary>
    ''' Closes the Core before setting ShuttingDown, so the port and threads are released while
    ''' logging still runs.
    ''' </summary>
    Private Shared Sub Finish(ByVal core As Core)
        core.close()
        core.configs.ShuttingDown = True
    End Sub

    <Fact>
    Public Sub ConnectingFindsTheDrivesTheHandlerHas()
        ' "--absent S" has the HandlerLink process lack one drive, so the drives found are E, F,
        ' R, T and U, with no S.
        Using link As New HandlerLink("--absent S")
            Dim core As Core = Connect(link)
            Try
                Assert.True(core.configs.Connected)
                Assert.Equal({Drive.E, Drive.F, Drive.R, Drive.T, Drive.U}, core.configs.ValidDriveNames)
                ' Opened again, the port goes on watching for a loss of power.
                core.comm.open()
                Assert.True(core.configs.AutoCheckPowered)
            Finally
                Finish(core)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub HomingSetsEveryInitFlagAndMovesEndAtTheirPosition()
        Using link As New HandlerLink()
            Dim core As Core = Connect(link)
            Try
                Assert.False(core.fl.loaderIsHomed())
                Assert.True(core.HomeLoader())
                Assert.True(core.fl.loaderIsHomed())

                core.ctl.MoveDrive(Drive.R, Position.STAGE)
                Assert.True(core.ctl.finishMove(Drive.R, Position.STAGE))
                ' The configs keep positions as strings, so the value is parsed before it is
                ' compared with the drive's P variable.
                Assert.Equal(Long.Parse(core.configs.DriveMovePositions(Drive.R, Position.STAGE)), core.comm.readLongVariable(Drive.R, "P"))

                ' An elevator that never reaches its home switch is not homed.
                link.Send("set " & core.configs.DrivePlusLimit(Drive.E).ToString() & " 0")
                ' A 1-second home timeout makes the homing attempt below end quickly with a
                ' TimeoutException.
                core.configs.DriveHomeTimeout(Drive.E) = 1000
                ' Clears the flag first, so the assert below cannot pass on a flag left set by the
                ' earlier homing.
                core.comm.Set_Init_Flag(Drive.E, False)
                Assert.Throws(Of TimeoutException)(Sub() core.ctl.homeDrive(Drive.E))
                Assert.False(core.comm.Get_Init_Flag(Drive.E))
            Finally
                Finish(core)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub TheCassetteSwitchReadsTheSizeTheHandlerHolds()
        Using link As New HandlerLink("--size 16")
            Dim core As Core = Connect(link)
            Try
                ' The link was started with "--size 16", which reads as S_6. After "size 32" is
                ' typed on the link, the same call returns S_8, so the switch is read again on
                ' each call.
                Assert.Equal(CassetteSwitch.S_6, core.comm.getCassetteSizeSwitch())
                link.Send("size 32")
                Assert.Equal(CassetteSwitch.S_8, core.comm.getCassetteSizeSwitch())
            Finally
                Finish(core)
            End Try
        End Using
    End Sub
End Class
