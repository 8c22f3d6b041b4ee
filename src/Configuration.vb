''' <summary>
''' The program's settings. load() reads SettingsFile, a plain text file beside the program with one
''' value a line (Name=value, Name(i)=value, Name(i,j)=value, Name(i)(j)=value; a line starting
''' with ' is a comment), and save() writes every public field back the same way, except the
''' runtime state marked NonSerialized. Recipes have a file of their own, RecipesFile.
''' Cassette arrays are indexed by the CassetteSwitch value the switches read (0 to 63), and the
''' per-setting arrays below them by the alternate setting, 0 to NumberSettings(cassette).
''' </summary>
<Serializable()> _
Public Class Configuration

    Public Shared SettingsFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TorleLio.settings")
    Public Shared RecipesFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TorleLio.recipes")

    Private Const HighestCassette As Integer = 63
    Private Shared ReadOnly lastDrive As Integer = [Enum].GetValues(GetType(Enums.Drive)).Length - 1
    Private Shared ReadOnly lastPosition As Integer = [Enum].GetValues(GetType(Enums.Position)).Length - 1
    Private Shared ReadOnly lastIO As Integer = [Enum].GetValues(GetType(Enums.IOLocation)).Length - 1
    ''' <summary>
    ''' E's LynxVariable list is the longer one, so DriveVariables has room for it.
    ''' </summary>
    Private Shared ReadOnly lastVariable As Integer = [Enum].GetValues(GetType(Enums.LynxVariable)).Length - 1

#Region "General"
    Public comport As String = "COM1"
    Public logfile As String = "TorleLio.log"
    Public LogFilePerDay As Boolean = False
    ''' <summary>
    ''' Milliseconds, as are the other intervals and delays.
    ''' </summary>
    Public logFlushInterval As Integer = 1000
    Public LogMessageDisplayInterval As Integer = 500
    Public AutoCheckCassetteInterval As Integer = 1000
    Public SystemVacCheckDelay As Integer = 500
    ''' <summary>
    ''' Zero turns the rehome prompt off.
    ''' </summary>
    Public AutoRehomeHours As Integer = 0
    Public BaseFontSize As Single = 8.25
    Public ReverseLoadOrder, PauseOnVacantSlot, waitBeforeMacro, ThrowErrorOnMissingWafer, RunContinuousMode, DoRandomButtonClicks As Boolean
    Public ShowToolTips As Boolean = True
    Public showIOConfig As Boolean = True
    Public systemHasMapper As Boolean = True
    ''' <summary>
    ''' A blank user password lets the program log an operator in by itself.
    ''' </summary>
    Public UserPassword As String = ""
    Public AdminPassword As String = ""
    Public SelectedSlot As Color = Color.DodgerBlue
    Public MacroOnlySlot As Color = Color.Khaki
    Public StageOnlySlot As Color = Color.LightSalmon
    Public OnMacroSlot As Color = Color.Gold
    Public OnStageSlot As Color = Color.Orchid
    Public VacantSlot As Color = Color.LightGray
    Public SkippedSlot As Color = Color.DarkGray
    Public InprocessSlot As Color = Color.Cyan
    Public CompletedSlot As Color = Color.LimeGreen
    Public ErrorSlot As Color = Color.Red
    Public ElevatorTestSlewSpeed As String = "10000"
    Public tSlewSpeed As Double = -10000
    Public fFastSlewSpeed As Double = 100000
    Public fSlowSlewSpeed As Double = 20000
    Public FJoystickCenter As Integer = 512
    Public FJoystickDeadband As Integer = 20
    Public FJoystickRange As Integer = 100000
    Public FJoystickSpeed As Integer = 200
    Public SJoystickCenter As Integer = 512
    Public SJoystickDeadband As Integer = 20
    Public SJoystickRange As Integer = 100000
    Public SJoystickSpeed As Integer = 200
#End Region

#Region "IO map"
    ''' <summary>
    ''' Indexed by the CassetteSwitch value of each switch, 1 to 32.
    ''' </summary>
    Public CassetteSwitchIO(32) As Enums.IOLocation
    Public VacInputs(1), VacOutputs(1) As Enums.IOLocation
    Public VacCheckDelays() As Integer = {500, 500}
    Public SystemVacSensor, MacroFinishedIO, fUpVerify, mapper_sensor_io, mapper_enable_io As Enums.IOLocation
#End Region

#Region "Drives and positions"
    Public DrivePlusLimit(lastDrive), DriveMinusLimit(lastDrive) As Enums.IOLocation
    Public DriveLimitActiveHigh(lastDrive) As Boolean
    ''' <summary>
    ''' Drive counts and counts per second; a max or min position of 0 sets no limit.
    ''' </summary>
    Public DriveHomeBackoutDistance(lastDrive), DriveHomeFastSpeed(lastDrive), DriveHomeSlowSpeed(lastDrive), DriveHomeTimeout(lastDrive), DriveMaxPosition(lastDrive), DriveMinPosition(lastDrive) As Integer
    ''' <summary>
    ''' Nothing leaves a variable unsent. Column 5 is also the counts per displayed unit.
    ''' </summary>
    Public DriveVariables(lastDrive, lastVariable) As String
    Public DriveMovePositions(lastDrive, lastPosition) As String
    ''' <summary>
    ''' Positions set along with this one in the setup window.
    ''' </summary>
    Public DrivePositionAlias(lastDrive, lastPosition)() As Enums.Position
    Public DriveMoveVerifyIO(lastDrive, lastPosition) As Enums.IOLocation
    Public DriveMoveVerifyValue(lastDrive, lastPosition) As Integer
    ''' <summary>
    ''' "1" or "0", the value an IO must read for a position, or Nothing when not checked.
    ''' </summary>
    Public PositionInterlockIOs(lastPosition, lastIO) As String
    Public PositionInterlockDescriptions(lastPosition, lastIO), PositionInterlockErrorStrings(lastPosition, lastIO) As String
    Public PositionInterlockHardStops(lastPosition, lastIO) As Boolean
#End Region

#Region "Cassettes"
    Public AllowCassette(HighestCassette), AllowMacro(HighestCassette) As Boolean
    ''' <summary>
    ''' The highest alternate setting index, not a count.
    ''' </summary>
    Public NumberSettings(HighestCassette), CurrentAltSettings(HighestCassette) As Integer
    Public ElevatorSizeLabel(HighestCassette)() As String
    Public ElevatorWaferSpacing(HighestCassette)(), ElevatorStroke(HighestCassette)(), ElevatorInvertedStroke(HighestCassette)(), ElevatorFirstWafer(HighestCassette)(), ElevatorInvertedFirstWafer(HighestCassette)() As Integer
    Public MapperSpeed(HighestCassette)(), MapperStartHeight(HighestCassette)(), MapperEndHeight(HighestCassette)(), MapperFirstWafer(HighestCassette)(), MapperErrorMargin(HighestCassette)() As Integer
    Public InterpolateSlotStart(HighestCassette)(), InterpolateSlotEnd(HighestCassette)(), InterpolateRStart(HighestCassette)(), InterpolateREnd(HighestCassette)(), InterpolateTStart(HighestCassette)(), InterpolateTEnd(HighestCassette)() As Integer
    Public InterpolateEnable(HighestCassette)() As Boolean
    ''' <summary>
    ''' Indexed by cassette and slot (1 to 25), then by alternate setting.
    ''' </summary>
    Public ValidSlotNumbers(HighestCassette, 25)() As Boolean
#End Region

#Region "Runtime state (not saved)"
    ''' <summary>
    ''' -1 means no cassette.
    ''' </summary>
    <NonSerialized()> Public CurrentCassette As Enums.CassetteSwitch = -1
    <NonSerialized()> Public ExpectedCassette As Enums.CassetteSwitch = -1
    <NonSerialized()> Public Connected, Powered, AutoCheckPowered, DoEncoderChecks, ShuttingDown As Boolean
    <NonSerialized()> Public ValidDriveNames As Enums.Drive() = New Enums.Drive() {}
    <NonSerialized()> Public VacLock As New Object
    <NonSerialized()> Public lastAutoRehome As DateTime = Now
    ''' <summary>
    ''' Kept in RecipesFile by saveRecipies.
    ''' </summary>
    <NonSerialized()> Public recipes As New List(Of SlotRecipe)
#End Region

    ''' <summary>
    ''' Every cassette starts with one setting, index 0, so a new Configuration can be indexed
    ''' without load().
    ''' </summary>
    Public Sub New()
        For c As Integer = 0 To HighestCassette
            ElevatorSizeLabel(c) = New String() {CType(c, Enums.CassetteSwitch).ToString()}
            InterpolateEnable(c) = New Boolean() {False}
            For Each values As Integer()() In perSettingValues()
                values(c) = New Integer() {0}
            Next
            InterpolateSlotStart(c)(0) = 1
            InterpolateSlotEnd(c)(0) = 25
            For slot As Integer = 0 To 25
                ValidSlotNumbers(c, slot) = New Boolean() {slot > 0}
            Next
        Next
        For d As Integer = 0 To lastDrive
            DriveVariables(d, Enums.DriveVariable.MOTORPITCH) = "1"
            DriveLimitActiveHigh(d) = True
            DriveHomeTimeout(d) = 30000
        Next
    End Sub

    Private Function perSettingValues() As Integer()()()
        Return New Integer()()() {ElevatorWaferSpacing, ElevatorStroke, ElevatorInvertedStroke, ElevatorFirstWafer, ElevatorInvertedFirstWafer, _
                                  MapperSpeed, MapperStartHeight, MapperEndHeight, MapperFirstWafer, MapperErrorMargin, _
                                  InterpolateSlotStart, InterpolateSlotEnd, InterpolateRStart, InterpolateREnd, InterpolateTStart, InterpolateTEnd}
    End Function

    ''' <summary>
    ''' The current cassette's current alternate setting; 0 with no cassette.
    ''' </summary>
    Public ReadOnly Property altSettingsIndex() As Integer
        Get
            If CurrentCassette < 0 Then Return 0
            Return CurrentAltSettings(CurrentCassette)
        End Get
    End Property

    Public ReadOnly Property CurrentCassetteName() As String
        Get
            If CurrentCassette < 0 Then Return "No Cassette"
            Return ElevatorSizeLabel(CurrentCassette)(altSettingsIndex)
        End Get
    End Property

    ''' <summary>
    ''' The elevator height to reach under the wafer in a slot. Slot 1 is at the first wafer height
    ''' and each later slot one spacing lower, as the mapper sees them.
    ''' </summary>
    Public Function getWaferGetHeight(ByVal slot As Integer, ByVal cassette As Integer, ByVal alt As Integer, ByVal inverted As Boolean) As Integer
        Dim first As Integer = ElevatorFirstWafer(cassette)(alt)
        If inverted Then first = ElevatorInvertedFirstWafer(cassette)(alt)
        Return first - (slot - 1) * ElevatorWaferSpacing(cassette)(alt)
    End Function

    ''' <summary>
    ''' One stroke below the get height: moving from get to put lifts the wafer off its slot onto
    ''' the end effector, and back from put to get leaves it in the slot.
    ''' </summary>
    Public Function getWaferPutHeight(ByVal slot As Integer, ByVal cassette As Integer, ByVal alt As Integer, ByVal inverted As Boolean) As Integer
        Dim stroke As Integer = ElevatorStroke(cassette)(alt)
        If inverted Then stroke = ElevatorInvertedStroke(cassette)(alt)
        Return getWaferGetHeight(slot, cassette, alt, inverted) - stroke
    End Function

    ''' <summary>
    ''' The R or T position for a slot, on the line through the start and end slots' positions.
    ''' </summary>
    Public Function getInterpolatedPosition(ByVal slot As Integer, ByVal d As Enums.Drive, ByVal cassette As Integer, ByVal alt As Integer) As Integer
        Dim firstSlot As Integer = InterpolateSlotStart(cassette)(alt)
        Dim lastSlot As Integer = InterpolateSlotEnd(cassette)(alt)
        Dim startPos As Integer = InterpolateRStart(cassette)(alt)
        Dim endPos As Integer = InterpolateREnd(cassette)(alt)
        If d = Enums.Drive.T Then
            startPos = InterpolateTStart(cassette)(alt)
            endPos = InterpolateTEnd(cassette)(alt)
        End If
        If lastSlot = firstSlot Then Return startPos
        Return CInt(startPos + (endPos - startPos) * (slot - firstSlot) / (lastSlot - firstSlot))
    End Function

    ''' <summary>
    ''' Sizes every per-setting array of the cassette so that highest is its last index. Entries
    ''' that are new take the values of setting copyFrom.
    ''' </summary>
    Public Sub setupNumberSettingValues(ByVal highest As Integer, ByVal cassette As Integer, ByVal copyFrom As Integer)
        For Each values As Integer()() In perSettingValues()
            values(cassette) = resized(values(cassette), highest, copyFrom)
        Next
        ElevatorSizeLabel(cassette) = resized(ElevatorSizeLabel(cassette), highest, copyFrom)
        InterpolateEnable(cassette) = resized(InterpolateEnable(cassette), highest, copyFrom)
        For slot As Integer = 0 To 25
            ValidSlotNumbers(cassette, slot) = resized(ValidSlotNumbers(cassette, slot), highest, copyFrom)
        Next
    End Sub

    Private Shared Function resized(Of T)(ByVal values() As T, ByVal highest As Integer, ByVal copyFrom As Integer) As T()
        Dim oldLength As Integer = values.Length
        ReDim Preserve values(highest)
        For i As Integer = oldLength To highest
            values(i) = values(copyFrom)
        Next
        Return values
    End Function

    ''' <summary>
    ''' The drive an IO is on, from the letter of its name: E21 is on E. UNKNOWN is on no drive and
    ''' gives -1, which no list of drives holds.
    ''' </summary>
    Public Shared Function IODrive(ByVal loc As Enums.IOLocation) As Enums.Drive
        If loc = Enums.IOLocation.UNKNOWN Then Return CType(-1, Enums.Drive)
        Return CType([Enum].Parse(GetType(Enums.Drive), loc.ToString().Substring(0, 1)), Enums.Drive)
    End Function

    ''' <summary>
    ''' The IO number on its drive: E21 is 21, T3 is 3, UNKNOWN is 0.
    ''' </summary>
    Public Shared Function IONumber(ByVal loc As Enums.IOLocation) As Integer
        If loc = Enums.IOLocation.UNKNOWN Then Return 0
        Return Integer.Parse(loc.ToString().Substring(1))
    End Function

    ''' <summary>
    ''' Reads SettingsFile over the current values, then the recipes. A missing settings file
    ''' leaves the values as they are; with no recipes, default ones are made. Nothing is logged,
    ''' as this runs before the Logger exists.
    ''' </summary>
    Public Sub load()
        If IO.File.Exists(SettingsFile) Then
            For Each line As String In IO.File.ReadAllLines(SettingsFile)
                Dim eq As Integer = line.IndexOf("=")
                If eq < 1 Or line.StartsWith("'") Then Continue For
                Dim key As String = line.Substring(0, eq).Trim()
                Dim bracket As Integer = key.IndexOf("(")
                Dim f As Reflection.FieldInfo = GetType(Configuration).GetField(If(bracket < 0, key, key.Substring(0, bracket)), Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
                If f Is Nothing OrElse f.IsNotSerialized Then Continue For
                If bracket < 0 Then
                    f.SetValue(Me, fromText(line.Substring(eq + 1), f.FieldType))
                Else
                    Dim indices() As String = key.Substring(bracket + 1, key.Length - bracket - 2).Split(New String() {")("}, StringSplitOptions.None)
                    f.SetValue(Me, setElement(CType(f.GetValue(Me), Array), f.FieldType, indices, 0, line.Substring(eq + 1)))
                End If
            Next
            For c As Integer = 0 To HighestCassette
                setupNumberSettingValues(NumberSettings(c), c, 0)
            Next
        End If

        recipes.Clear()
        If IO.File.Exists(RecipesFile) Then
            For Each line As String In IO.File.ReadAllLines(RecipesFile)
                Dim eq As Integer = line.LastIndexOf("=")
                If eq > 0 Then recipes.Add(New SlotRecipe(line.Substring(0, eq), line.Substring(eq + 1)))
            Next
        End If
        If recipes.Count = 0 Then
            recipes.Add(defaultRecipe("Topside Macro", True, False))
            recipes.Add(defaultRecipe("Topside Stage", False, True))
            recipes.Add(defaultRecipe("Topside Macro and Stage", True, True))
        End If
    End Sub

    Private Shared Function defaultRecipe(ByVal name As String, ByVal topMacro As Boolean, ByVal topStage As Boolean) As SlotRecipe
        Dim recipe As New SlotRecipe(name)
        For slot As Integer = 1 To 25
            recipe.setslot(slot, False, False, topMacro, False, topStage)
        Next
        Return recipe
    End Function

    ''' <summary>
    ''' Stores text in the element that indices names from level on. A one-dimensional array that
    ''' is missing or too short is made longer first, which is how per-setting arrays and alias
    ''' lists grow.
    ''' </summary>
    Private Shared Function setElement(ByVal values As Array, ByVal arrayType As Type, ByVal indices() As String, ByVal level As Integer, ByVal text As String) As Array
        Dim index() As Integer = indices(level).Split(","c).Select(Function(s) Integer.Parse(s)).ToArray()
        Dim elementType As Type = arrayType.GetElementType()
        If values Is Nothing OrElse (index.Length = 1 AndAlso index(0) >= values.Length) Then
            Dim longer As Array = Array.CreateInstance(elementType, index(0) + 1)
            If values IsNot Nothing Then Array.Copy(values, longer, values.Length)
            values = longer
        End If
        If level < indices.Length - 1 Then
            values.SetValue(setElement(CType(values.GetValue(index), Array), elementType, indices, level + 1, text), index)
        Else
            values.SetValue(fromText(text, elementType), index)
        End If
        Return values
    End Function

    Private Shared Function fromText(ByVal text As String, ByVal t As Type) As Object
        If t Is GetType(Color) Then Return ColorTranslator.FromHtml(text)
        If t.IsEnum Then Return [Enum].Parse(t, text)
        Return Convert.ChangeType(text, t, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Writes every saved field to SettingsFile, one line per value and array element. Nothing
    ''' values are left out.
    ''' </summary>
    Public Sub save()
        Dim lines As New List(Of String)
        lines.Add("' TorleLio settings: one value a line, Name=value or Name(index)=value. Written by Save in the setup window.")
        For Each f As Reflection.FieldInfo In GetType(Configuration).GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
            If Not f.IsNotSerialized Then addLines(lines, f.Name, f.GetValue(Me))
        Next
        IO.File.WriteAllLines(SettingsFile, lines)
    End Sub

    Private Shared Sub addLines(ByVal lines As List(Of String), ByVal key As String, ByVal value As Object)
        If value Is Nothing Then Return
        Dim values As Array = TryCast(value, Array)
        If values Is Nothing Then
            If TypeOf value Is Color Then
                lines.Add(key & "=" & ColorTranslator.ToHtml(CType(value, Color)))
            Else
                lines.Add(key & "=" & Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
            End If
        ElseIf values.Rank = 1 Then
            For i As Integer = 0 To values.Length - 1
                addLines(lines, key & "(" & i & ")", values.GetValue(i))
            Next
        Else
            For i As Integer = 0 To values.GetLength(0) - 1
                For j As Integer = 0 To values.GetLength(1) - 1
                    addLines(lines, key & "(" & i & "," & j & ")", values.GetValue(i, j))
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes the recipes to RecipesFile, one "name=flags" line each in SlotRecipe's own text form.
    ''' </summary>
    Public Sub saveRecipies()
        IO.File.WriteAllLines(RecipesFile, recipes.Select(Function(r) r.name & "=" & r.getString()))
    End Sub

End Class
