' Declares the enumerations the rest of the program switches on. Each is backed by Integer and
' numbered from 0 in declaration order, except CassetteSwitch, which is a bit-flag set with
' explicit values. Wafer, for example, stores its size as a CassetteSwitch and starts it at NONE.
Namespace Enums

    Public Enum LynxVariable
        ACCL
        DECL
        VM
        MHC
        MRC
        PITCH
        HCDT
        LDCLT
        MSDT
        VI
        CTR2
        EDB
        EE
        TPE1
        TTE1
    End Enum

    Public Enum DriveVariable
        A
        D
        VM
        HC
        RC
        MOTORPITCH
        HT
        LM
        MT
        VI
    End Enum

    ''' <summary>
    ''' ERROR is a reserved word in Visual Basic, so it is bracketed here; code still refers to it
    ''' as LogPriority.ERROR.
    ''' </summary>
    Public Enum LogPriority
        DEBUG
        NORMAL
        WARNING
        [ERROR]
    End Enum

    Public Enum Drive
        E
        F
        R
        S
        T
        U
    End Enum

    Public Enum DriveFlags
        BY
        EF
        ER
        MV
        P
        V
        VC
    End Enum

    Public Enum Vac
        End_effector
        Stage
    End Enum

    Public Enum IOType
        input
        output
        plus_limit
        minus_limit
        run_program
    End Enum


    ''' <summary>
    ''' UNKNOWN is declared first, so it has value 0 and is what an IOLocation variable holds before
    ''' anything is assigned to it.
    ''' </summary>
    Public Enum IOLocation
        UNKNOWN

        E21
        E22
        E23
        E24
        E25
        E26

        E31
        E32
        E33
        E34
        E35
        E36

        E51
        E52
        E53
        E54
        E55
        E56

        F1
        F2
        F3
        F4
        F5

        R1
        R2
        R3
        R4
        R5

        S1
        S2
        S3
        S4
        S5

        T1
        T2
        T3
        T4
        T5

        U1
        U2
        U3
        U4
        U5
    End Enum


    Public Enum ThreadedCommand
        MoveMotorToPosition
        MovePositionsCycle
        InitializeDrive
        InitializeSystemButton_Click
        InitializeAllIOs
        PickUpMacro
        PutDownMacro
        EnableMacroJoystickButton_Click
        testMapperButton_Click
        GetStageButton_Click
        PutStageButton_Click
        GetMacroButton_Click
        PutMacroButton_Click
        GetCassetteButton_Click
        PutWaferCassetteButton_Click
        MoveInterpolateCassetteButton_Click
        MotorEnabledCheckBox_CheckedChanged
        MoveToWaferButton_Click
        MoveCassetteTButton_Click
        slewDirectionsCycle
    End Enum


    Public Enum Position
        HOME
        CASSETTE
        STAGE
        MACRO
        UP
        DOWN
        MAPPING
    End Enum
    ''' <summary>
    ''' Values are distinct powers of two, so several can be combined with Or and tested with And;
    ''' S_3 Or S_5 is 2 + 8 = 10, and NONE (0) means no bit is set.
    ''' </summary>
    <Flags()> _
    Public Enum CassetteSwitch
        NONE = 0
        HBAR = 1
        S_3 = 2
        S_4 = 4
        S_5 = 8
        S_6 = 16
        S_8 = 32
    End Enum

End Namespace
