' Holds the state shared by the partial Core class: references to configuration, logging,
' communication, control and loading objects, the wafer at each of the stage, macro and robot
' positions, and a thread handle with a matching running flag for robot, macro, stage and
' cassette-check work. Public Boolean flags such as Quit, MustRehome and AutoRestart let any code
' holding this Core change its behaviour, and three events carry status text and user-response
' requests out to subscribers.
Imports System.Threading
Imports System.ComponentModel


Partial Public Class Core
    Public configs As Configuration
    Public logs As Logger
    Public comm As Communicator
    Public ctl As Controller
    Public fl As Loader
    Public ss As SFSetupForm
    Public Const Version As String = " 1.2"
    ''' <summary>
    ''' One field per place a wafer can sit: the stage, the macro position and the robot.
    ''' </summary>
    Public WaferOnStage As Wafer
    Public WaferOnMacro As Wafer
    Public WaferOnRobot As Wafer
    Public TheUserResponse As String
    Public mapCassetteStatus As ActionStatus
    ''' <summary>
    ''' Twenty-five menus declared WithEvents, so methods with Handles clauses on these names
    ''' receive their events; each menu is created when the Core instance is constructed.
    ''' </summary>
    Public WithEvents ButtonContextMenu1 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu2 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu3 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu4 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu5 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu6 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu7 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu8 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu9 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu10 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu11 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu12 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu13 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu14 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu15 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu16 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu17 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu18 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu19 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu20 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu21 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu22 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu23 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu24 As New ContextMenuStrip
    Public WithEvents ButtonContextMenu25 As New ContextMenuStrip
    ''' <summary>
    ''' Declared without New, unlike the menus above, so it is Nothing until some code assigns a
    ''' menu to it.
    ''' </summary>
    Public InProcessButtonContextMenu As ContextMenuStrip
    ''' <summary>
    ''' Each thread field is paired with the Boolean running flag below it, in the same order.
    ''' </summary>
    Private RobotThread As Thread
    Private MacroThread As Thread
    Private StageThread As Thread
    Private CheckCassetteThread As Thread
    Private RobotThreadRunning As Boolean
    Private MacroThreadRunning As Boolean
    Private StageThreadRunning As Boolean
    Private CheckCassetteThreadRunning As Boolean
    Public AutoRestart As Boolean
    Private WaferCount As Integer
    Public Quit As Boolean
    Public MustRehome As Boolean
    Private CassetteCycleRunning As Boolean
    Public automap As Boolean
    Public ReleaseVacuumPending As Boolean
    ''' <summary>
    ''' Read-only view of shutdown, so callers can test it but cannot set it through this property.
    ''' </summary>
    Public ReadOnly Property NeedsToClose() As Boolean
        Get
            Return shutdown
        End Get
    End Property

#Region "Events"

    ''' <summary>
    ''' Declared with named delegate types, so each handler must match its delegate's signature.
    ''' </summary>
    Public Event NeedUserResponse As NeedUserResponseEventHandler

    Public Event StatusUpdate As StatusUpdateEventHandler

    Public Event SubStatusUpdate As SubStatusUpdateEventHandler

#End Region

End Class
