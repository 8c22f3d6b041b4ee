''' <summary>
''' The settings object: its file, its recipes and its calculations. Each test points the settings
''' and recipes files at empty files of its own and puts the paths back afterwards.
''' </summary>
Public Class ConfigurationTests
    Implements IDisposable

    ''' <summary>
    ''' The settings file copied beside the test assembly; two tests read it and one copies it.
    ''' </summary>
    Private ReadOnly shippedSettings As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TorleLio.settings")
    ''' <summary>
    ''' Field initialisers run before the constructor body, so these capture the paths before New
    ''' replaces them.
    ''' </summary>
    Private ReadOnly oldSettingsFile As String = Configuration.SettingsFile
    Private ReadOnly oldRecipesFile As String = Configuration.RecipesFile

    ''' <summary>
    ''' xUnit makes a new instance for every test, so each test gets its own pair of empty temp
    ''' files.
    ''' </summary>
    Public Sub New()
        Configuration.SettingsFile = IO.Path.GetTempFileName()
        Configuration.RecipesFile = IO.Path.GetTempFileName()
    End Sub

    ''' <summary>
    ''' Deletes whatever files the paths name now and restores the saved paths for the other tests.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        IO.File.Delete(Configuration.SettingsFile)
        IO.File.Delete(Configuration.RecipesFile)
        Configuration.SettingsFile = oldSettingsFile
        Configuration.RecipesFile = oldRecipesFile
    End Sub

    <Fact>
    Public Sub ASpacingSetInTheSetupWindowIsThereAtTheNextStart()
        IO.File.Copy(shippedSettings, Configuration.SettingsFile, True)
        Dim first As New Core
        Dim second As Core = Nothing
        Try
            first.configs.CurrentCassette = CassetteSwitch.S_8
            Dim helper As New ConfigHelper(first.configs, first.logs, first.comm, first.ctl, first.fl)
            ' 6.35 with three decimals comes back as 65024 below, i.e. 6.35 × 10240.
            helper.WaferSpacingNumbers_ValueChanged(New NumericUpDown With {.DecimalPlaces = 3, .Value = 6.35D})
            first.configs.save()

            second = New Core
            ' The second Core reads the file saved by the first, which shows the spacing survives
            ' a restart.
            Assert.Equal(65024, second.configs.ElevatorWaferSpacing(32)(0))
            ' Slot 2 lies one spacing below slot 1, so the shipped first-wafer height for this
            ' size is -307200.
            Assert.Equal(-307200 - 65024, second.configs.getWaferGetHeight(2, 32, 0, False))
        Finally
            ' Both cores are marked as shutting down even if an assertion failed.
            first.configs.ShuttingDown = True
            If second IsNot Nothing Then second.configs.ShuttingDown = True
        End Try
    End Sub

    <Fact>
    Public Sub ChangedValuesOfEveryShapeLoadBackIntoANewConfiguration()
        Dim c As New Configuration
        c.comport = "/tmp/elsewhere"
        c.BaseFontSize = 12.5
        c.ErrorSlot = Color.FromArgb(10, 20, 30)
        c.DriveVariables(Drive.T, DriveVariable.MOTORPITCH) = "1280"
        c.DriveMinusLimit(Drive.T) = IOLocation.T2
        c.PositionInterlockIOs(Position.STAGE, IOLocation.E36) = "0"
        c.DrivePositionAlias(Drive.U, Position.UP) = {Position.HOME, Position.MACRO}
        ' Alternate setting 1 is created from setting 0 before its label, mapper and slot values
        ' are set.
        c.NumberSettings(32) = 1
        c.setupNumberSettingValues(1, 32, 0)
        c.ElevatorSizeLabel(32)(1) = "200mm thick"
        c.MapperFirstWafer(32)(1) = -204800
        c.ValidSlotNumbers(32, 7)(1) = False
        c.CurrentCassette = CassetteSwitch.S_8
        c.save()

        Dim d As New Configuration
        d.load()
        Assert.Equal("/tmp/elsewhere", d.comport)
        Assert.Equal(12.5F, d.BaseFontSize)
        Assert.Equal(Color.FromArgb(10, 20, 30).ToArgb(), d.ErrorSlot.ToArgb())
        Assert.Equal("1280", d.DriveVariables(Drive.T, DriveVariable.MOTORPITCH))
        Assert.Equal(IOLocation.T2, d.DriveMinusLimit(Drive.T))
        Assert.Equal("0", d.PositionInterlockIOs(Position.STAGE, IOLocation.E36))
        Assert.Equal({Position.HOME, Position.MACRO}, d.DrivePositionAlias(Drive.U, Position.UP))
        Assert.Equal(1, d.NumberSettings(32))
        ' Index 0 keeps its own label "S_8"; only index 1 was changed.
        Assert.Equal({"S_8", "200mm thick"}, d.ElevatorSizeLabel(32))
        Assert.Equal({0, -204800}, d.MapperFirstWafer(32))
        Assert.False(d.ValidSlotNumbers(32, 7)(1))
        ' Marking slot 7 invalid for setting 1 leaves setting 0 valid.
        Assert.True(d.ValidSlotNumbers(32, 7)(0))
        ' The current cassette is read from the switches, never from the file.
        Assert.Equal(-1, CInt(d.CurrentCassette))
    End Sub

    <Fact>
    Public Sub EveryShippedSettingIsRead()
        Dim c As New Configuration
        Configuration.SettingsFile = shippedSettings
        c.load()
        ' The path is switched before save so the shipped file is never overwritten.
        Configuration.SettingsFile = IO.Path.GetTempFileName()
        c.save()
        Dim saved() As String = IO.File.ReadAllLines(Configuration.SettingsFile)
        ' Lines starting with an apostrophe are skipped; every other line of the shipped file must
        ' come back unchanged from load and save.
        For Each line As String In IO.File.ReadAllLines(shippedSettings).Where(Function(l) Not l.StartsWith("'"))
            Assert.Contains(line, saved)
        Next
        Assert.Equal("/tmp/torlelio/handler", c.comport)
    End Sub

    <Fact>
    Public Sub SavedRecipesComeBackWithTheirSlotFlags()
        Dim c As New Configuration
        Dim recipe As New SlotRecipe("Backside")
        recipe.setslot(3, True, True, False, True, False)
        c.recipes.Add(recipe)
        ' The recipes are saved from c and read back by d.load into a fresh Configuration.
        c.saveRecipies()

        Dim d As New Configuration
        d.load()
        ' Single also checks that exactly one recipe was saved.
        Dim loaded As SlotRecipe = d.recipes.Single()
        Assert.Equal("Backside", loaded.name)
        Assert.True(loaded.getSlotInitalMacro(3) And loaded.getSlotBackMacro(3) And loaded.getSlotBackStage(3))
        ' Slot 4 was never set, so its flags stay off.
        Assert.False(loaded.getSlotTopMacro(3) Or loaded.getSlotTopStage(3) Or loaded.getSlotBackMacro(4))
        ' A recipe set from another's text takes the same slot flags.
        Dim copy As New SlotRecipe("Copy")
        copy.setFromString(loaded.getString())
        ' Text from getString fed to setFromString rebuilds the same text.
        Assert.Equal(loaded.getString(), copy.getString())
    End Sub

    <Fact>
    Public Sub DeletingEveryRecipeGivesDefaultRecipesAtTheNextLoad()
        Dim c As New Configuration
        ' Saving an empty recipe list and loading it must not leave the list empty.
        c.saveRecipies()
        c.load()
        Assert.NotEmpty(c.recipes)
        Assert.True(c.recipes(0).getSlotTopMacro(25))
    End Sub

    <Fact>
    Public Sub SlotsStepDownBySpacingAndPutIsOneStrokeBelowGet()
        Dim c As New Configuration
        c.ElevatorFirstWafer(16)(0) = -400000
        c.ElevatorWaferSpacing(16)(0) = 50000
        c.ElevatorStroke(16)(0) = 20000
        c.ElevatorInvertedFirstWafer(16)(0) = -410000
        c.ElevatorInvertedStroke(16)(0) = 30000
        Assert.Equal(-400000, c.getWaferGetHeight(1, 16, 0, False))
        ' Get height is first minus (slot − 1) × spacing: -400000 − 2 × 50000 = -500000.
        Assert.Equal(-500000, c.getWaferGetHeight(3, 16, 0, False))
        ' Put is get minus stroke: -500000 − 20000 = -520000.
        Assert.Equal(-520000, c.getWaferPutHeight(3, 16, 0, False))
        ' The inverted values use the same spacing: -410000 − 100000 = -510000, and put = -510000
        ' − 30000 = -540000.
        Assert.Equal(-510000, c.getWaferGetHeight(3, 16, 0, True))
        Assert.Equal(-540000, c.getWaferPutHeight(3, 16, 0, True))
    End Sub

    <Fact>
    Public Sub InterpolatedPositionsLieOnTheLineThroughTheStartAndEndSlots()
        Dim c As New Configuration
        c.InterpolateSlotStart(32)(0) = 5
        c.InterpolateSlotEnd(32)(0) = 25
        c.InterpolateRStart(32)(0) = 1000
        c.InterpolateREnd(32)(0) = 3000
        c.InterpolateTStart(32)(0) = -300000
        c.InterpolateTEnd(32)(0) = -320000
        Assert.Equal(1000, c.getInterpolatedPosition(5, Drive.R, 32, 0))
        ' Slot 15 is halfway from 5 to 25, so R is halfway from 1000 to 3000.
        Assert.Equal(2000, c.getInterpolatedPosition(15, Drive.R, 32, 0))
        Assert.Equal(3000, c.getInterpolatedPosition(25, Drive.R, 32, 0))
        ' T is interpolated the same way: halfway between -300000 and -320000.
        Assert.Equal(-310000, c.getInterpolatedPosition(15, Drive.T, 32, 0))
    End Sub

    <Fact>
    Public Sub IOLocationsGiveTheirDriveAndNumber()
        Assert.Equal(Drive.E, Configuration.IODrive(IOLocation.E21))
        Assert.Equal(21, Configuration.IONumber(IOLocation.E21))
        Assert.Equal(Drive.T, Configuration.IODrive(IOLocation.T3))
        Assert.Equal(3, Configuration.IONumber(IOLocation.T3))
        Assert.Equal(0, Configuration.IONumber(IOLocation.UNKNOWN))
        ' UNKNOWN gives number 0 and a drive outside the Drive enumeration.
        Assert.DoesNotContain(Configuration.IODrive(IOLocation.UNKNOWN), [Enum].GetValues(GetType(Drive)).Cast(Of Drive)())
    End Sub

    <Fact>
    Public Sub NewAlternateSettingsCopyTheGivenSetting()
        Dim c As New Configuration
        c.setupNumberSettingValues(1, 32, 0)
        c.ElevatorStroke(32)(1) = 777
        c.ElevatorSizeLabel(32)(1) = "thin"
        c.ValidSlotNumbers(32, 4)(1) = False
        ' Setting 2 is copied from setting 1, so it takes 1's changed stroke, label and slot flag,
        ' while setting 0 stays as it was.
        c.setupNumberSettingValues(2, 32, 1)
        Assert.Equal({0, 777, 777}, c.ElevatorStroke(32))
        Assert.Equal("thin", c.ElevatorSizeLabel(32)(2))
        Assert.Equal({True, False, False}, c.ValidSlotNumbers(32, 4))
    End Sub

    <Fact>
    Public Sub TheCassetteNameFollowsItsCurrentSetting()
        Dim c As New Configuration
        ' With no cassette the name is "No Cassette" and the alternate index is 0.
        Assert.Equal("No Cassette", c.CurrentCassetteName)
        Assert.Equal(0, c.altSettingsIndex)
        c.setupNumberSettingValues(1, 16, 0)
        c.NumberSettings(16) = 1
        c.ElevatorSizeLabel(16)(1) = "150mm thin"
        c.CurrentAltSettings(16) = 1
        ' With S_6 current, the index and name follow CurrentAltSettings(16) and the size-16
        ' labels.
        c.CurrentCassette = CassetteSwitch.S_6
        Assert.Equal(1, c.altSettingsIndex)
        Assert.Equal("150mm thin", c.CurrentCassetteName)
    End Sub
End Class
