''' <summary>
''' Holds a named table of five on/off flags for each slot, stored as one bit-flag value per slot,
''' and converts that table to and from a comma-separated hex string. setslot builds a slot's value
''' from five booleans, and the getSlot functions each read back a single flag. getString writes the
''' table out as text, and setFromString or the two-argument constructor read it back in. The array
''' has indexes 0 to 25, and getString writes slots 1 to 25 after a leading empty field.
''' </summary>
Public Class SlotRecipe
    Private nameString As String
    ''' <summary>
    ''' Each member is a separate bit, so any combination fits in one value from 0 to 31. For
    ''' example, BacksideMacroEnabled Or TopsideStageEnabled is 9, which getString writes as "9".
    ''' </summary>
    <Flags()> Public Enum PerWaferSetting
        None = 0
        BacksideMacroEnabled = 1
        TopsideMacroEnabled = 2
        BacksideStageEnabled = 4
        TopsideStageEnabled = 8
        InitialMacroEnabled = 16
    End Enum
    ''' <summary>
    ''' 26 entries, indexes 0 to 25. The getters and setslot index it directly, so a slot outside
    ''' that range throws IndexOutOfRangeException.
    ''' </summary>
    Private perWaferSettings(25) As PerWaferSetting


    ''' <summary>
    ''' Each getter tests one bit with HasFlag, so other flags set on the same slot do not affect
    ''' its result.
    ''' </summary>
    Public Function getSlotInitalMacro(ByVal slot As Integer) As Boolean
        Return perWaferSettings(slot).HasFlag(PerWaferSetting.InitialMacroEnabled)
    End Function

    Public Function getSlotBackMacro(ByVal slot As Integer) As Boolean
        Return perWaferSettings(slot).HasFlag(PerWaferSetting.BacksideMacroEnabled)
    End Function

    Public Function getSlotTopMacro(ByVal slot As Integer) As Boolean
        Return perWaferSettings(slot).HasFlag(PerWaferSetting.TopsideMacroEnabled)
    End Function

    Public Function getSlotTopStage(ByVal slot As Integer) As Boolean
        Return perWaferSettings(slot).HasFlag(PerWaferSetting.TopsideStageEnabled)
    End Function

    Public Function getSlotBackStage(ByVal slot As Integer) As Boolean
        Return perWaferSettings(slot).HasFlag(PerWaferSetting.BacksideStageEnabled)
    End Function

    ''' <summary>
    ''' The nested Ifs choose the combination of back macro, top macro and top stage and replace
    ''' whatever the slot held. Back stage and initial macro are then ORed in. For example,
    ''' doBackMacro, topStage and backStage set True gives 1 Or 8 = 9, then 9 Or 4 = 13, which
    ''' getString writes as "D".
    ''' </summary>
    Public Sub setslot(ByVal slot As Integer, ByVal doInitialMacro As Boolean, ByVal doBackMacro As Boolean, ByVal doTopMacro As Boolean, ByVal backStage As Boolean, ByVal topStage As Boolean)
        If doBackMacro Then
            If doTopMacro Then
                If topStage Then
                    perWaferSettings(slot) = PerWaferSetting.BacksideMacroEnabled Or PerWaferSetting.TopsideMacroEnabled Or PerWaferSetting.TopsideStageEnabled
                Else
                    perWaferSettings(slot) = PerWaferSetting.BacksideMacroEnabled Or PerWaferSetting.TopsideMacroEnabled
                End If
            Else
                If topStage Then
                    perWaferSettings(slot) = PerWaferSetting.BacksideMacroEnabled Or PerWaferSetting.TopsideStageEnabled
                Else
                    perWaferSettings(slot) = PerWaferSetting.BacksideMacroEnabled
                End If
            End If
        Else
            If doTopMacro Then
                If topStage Then
                    perWaferSettings(slot) = PerWaferSetting.TopsideMacroEnabled Or PerWaferSetting.TopsideStageEnabled
                Else
                    perWaferSettings(slot) = PerWaferSetting.TopsideMacroEnabled
                End If
            Else
                If topStage Then
                    perWaferSettings(slot) = PerWaferSetting.TopsideStageEnabled
                Else
                    perWaferSettings(slot) = PerWaferSetting.None
                End If
            End If
        End If
        If backStage Then
            perWaferSettings(slot) = PerWaferSetting.BacksideStageEnabled Or perWaferSettings(slot)
        End If
        If doInitialMacro Then
            perWaferSettings(slot) = PerWaferSetting.InitialMacroEnabled Or perWaferSettings(slot)
        End If
    End Sub

    Public Sub New(ByVal name As String)
        'WaferTop/BackStage,WaferTop/BackMAcro,MapperTopStage
        nameString = name
        ReDim perWaferSettings(25)

    End Sub


    Public Sub New(ByVal name As String, ByVal flags As String)
        'WaferTop/BackStage,WaferTop/BackMAcro,MapperTopStage
        nameString = name
        ReDim perWaferSettings(25)

        ' Fields map to indexes from 0, so a string from getString puts its leading empty field at
        ' index 0 and slot n's flags at index n. Fields past the 26th are counted but ignored. A
        ' field that Convert.ToInt32 cannot read as hex sets that entry to None instead of
        ' throwing.
        Dim wafer As Integer = 0
        For Each oneWaferString As String In flags.Split(CChar(","))
            If wafer < 26 Then
                Try
                    perWaferSettings(wafer) = CType(Convert.ToInt32(oneWaferString.Trim, 16), PerWaferSetting)
                Catch ex As Exception
                    perWaferSettings(wafer) = PerWaferSetting.None
                End Try

            End If
            wafer += 1

        Next
    End Sub


    Public Function getString() As String
        ' x(0) is never set, so String.Join writes it as an empty field and the result starts with
        ' a comma. The 25 slots' uppercase hex values follow, for example ",9,0,1F".
        ' perWaferSettings(0) is never written out.
        Dim x(25) As String
        For i As Integer = 1 To 25
            x(i) = Hex(perWaferSettings(i))
        Next

        Return String.Join(",", x)
    End Function

    Public Sub setFromString(ByVal flags As String)
        ' Every slot is cleared to None first, so slots after the last entry in the string end up
        ' None.
        ReDim perWaferSettings(25)

        ' The first entry goes to slot 1; the empty field that getString writes first is skipped. A
        ' non-hex entry throws out of this method, leaving earlier slots set and the rest None. More
        ' than 25 entries throws IndexOutOfRangeException.
        Dim wafer As Integer = 1
        For Each oneWaferString As String In flags.TrimStart(CChar(",")).Split(CChar(","))
            perWaferSettings(wafer) = CType(Convert.ToInt32(oneWaferString.Trim, 16), PerWaferSetting)
            wafer += 1

        Next
    End Sub

    Public Property name() As String
        Get
            Return nameString
        End Get
        Set(ByVal value As String)
            nameString = value
        End Set
    End Property


End Class
