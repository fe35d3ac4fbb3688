Imports MeldeRel

''' <summary>
''' The program's model files: configurations (.cfg, encrypted and plain), projects (.kpr) with
''' their drivers, and the byte list format of the driver database.
''' </summary>
Public Class ModelTests

    ''' <summary>
    ''' A configuration with a labelled button holding a driver command, as frmMain.SaveConfiguration
    ''' builds it.
    ''' </summary>
    Private Shared Function SampleConfiguration() As Configuration
        Dim config As New Configuration()
        Dim cmd As New Command("Power On", New Byte() {&H50, &H57, 13})
        cmd.SetVendor("Acme") : cmd.SetDevice("TV") : cmd.SetRevision("1.0")
        config.buttons(0).name = "Projector"
        config.buttons(0).visualIndex = 1
        config.buttons(0).logicalIndex = 1
        config.buttons(0).macros = New List(Of List(Of Command)) From {New List(Of Command) From {cmd}}
        config.specialMacros = New List(Of RCMacro) From {New RCMacro(Globals.MacroTypes.STARTUP)}
        Return config
    End Function

    ''' <summary>
    ''' Compares only what the round trip must keep: the button name, the first command's
    ''' description and bytes, and the first special macro's type. Indices, vendor, device and
    ''' revision are not checked.
    ''' </summary>
    Private Shared Sub AssertSample(ByVal config As Configuration)
        Assert.Equal("Projector", config.buttons(0).name)
        Dim cmd As Command = config.buttons(0).macros(0)(0)
        Assert.Equal("Power On", cmd.Description)
        Assert.Equal(New Byte() {&H50, &H57, 13}, cmd.Bytes)
        Assert.Equal(Globals.MacroTypes.STARTUP, config.specialMacros(0).Type)
    End Sub

    <Fact>
    Public Sub ConfigurationSavedAndLoadedBack_EncryptedAndPlain()
        Encryption.Init()
        Dim dir As String = NewDir()
        Dim encrypted As String = Path.Combine(dir, "enc.cfg")
        Dim plain As String = Path.Combine(dir, "plain.cfg")

        Configuration.Save(SampleConfiguration(), encrypted, True)
        Configuration.Save(SampleConfiguration(), plain, False)

        ' The label is readable text only in the plain file, so the third argument of Save decides
        ' whether the file is encrypted.
        Assert.DoesNotContain("Projector", File.ReadAllText(encrypted))
        Assert.Contains("Projector", File.ReadAllText(plain))
        For Each fileName As String In {encrypted, plain}
            Dim loaded As New Configuration()
            ' Load is not told which form the file has, yet it must return True and the same
            ' content for both.
            Assert.True(Configuration.Load(loaded, fileName))
            AssertSample(loaded)
        Next
        ' Another key does not open the encrypted file; the caller then falls back to plain.
        Assert.False(Encryption.LoadFile(encrypted, "ANOTHER KEY", New MemoryStream(), False))
    End Sub

    <Fact>
    Public Sub ProjectSavedAsKprAndOpenedAgain_GivesConfigurationAndDrivers()
        Dim dir As String = NewDir()
        ' Save Project: the .cfg (plain) and the drivers in use go in a folder zipped as .kpr.
        Dim projectDir As String = Path.Combine(dir, "Room")
        Directory.CreateDirectory(projectDir)
        Configuration.Save(SampleConfiguration(), Path.Combine(projectDir, "Room.cfg"), False)

        Dim rev As New Globals.Revision()
        rev.Name = "1.0"
        rev.CreationDate = New Date(2020, 5, 1)
        rev.Commands.Add(New Command("Power On", New Byte() {&H50, &H57, 13}))
        ' The default power-on command is the same object as Commands(0). Assert.Same at the end
        ' shows that reading the driver back restores this link rather than making a separate
        ' copy.
        rev.DefaultPowerOnCommand = rev.Commands(0)
        Dim drv As New Driver()
        drv.DriverDate = rev.CreationDate
        drv.Serial_BaudRate = 19200
        Assert.True(Drivers.GetInstance().WriteDriverFile(Path.Combine(projectDir, "Acme_TV_1.0.drv"), "Acme", "TV", rev, drv))

        Dim kpr As String = Path.Combine(dir, "Room.kpr")
        SimpleUnzip.ZipDirectory(projectDir, kpr)
        ' The source folder is deleted so that everything loaded below can only come from the .kpr
        ' archive.
        Directory.Delete(projectDir, True)

        ' Open Project: unzip, load the .cfg, add the drivers not yet known.
        Dim extracted As String = Path.Combine(dir, "TelvilorTempFolder")
        SimpleUnzip.UnzipDirectory(kpr, extracted)
        Dim loaded As New Configuration()
        Assert.True(Configuration.Load(loaded, Path.Combine(extracted, "Room.cfg")))
        AssertSample(loaded)
        ' Drivers is a shared instance, so the driver added here stays known to later tests in the
        ' same run.
        Assert.True(Drivers.GetInstance().AddDriverFromFile(Path.Combine(extracted, "Acme_TV_1.0.drv")))

        Dim revision As Globals.Revision = New Globals.DriverTreeNode("Acme\TV\1.0").GetRevision()
        Assert.NotNull(revision)
        Assert.Equal(19200, revision.SerialSettings.BaudRate)
        Assert.Equal(New Date(2020, 5, 1), revision.CreationDate)
        Assert.Equal(New Byte() {&H50, &H57, 13}, revision.GetCommands()(0).Bytes)
        Assert.Same(revision.GetCommands()(0), revision.DefaultPowerOnCommand)
    End Sub

    <Fact>
    Public Sub MixList2Bytes_ReadsTextHexAndDecimalItems()
        Dim drivers As Drivers = Drivers.GetInstance()
        ' The quoted item gives one byte per character, its comma included (&H2C). 0x0D gives 13,
        ' and 10 and 255 are decimal. Spaces after the commas are accepted.
        Assert.Equal(New Byte() {&H50, &H2C, &H57, 13, 10, 255}, drivers.MixList2Bytes("""P,W"", 0x0D, 10,255", False))
        ' What BytesVectorToMix writes reads back.
        Dim bytes As Byte() = {34, 65, 66, 0, 200}
        ' The bytes include a double quote (34), a zero and a value above 127, so the round trip
        ' covers more than printable letters.
        Assert.Equal(bytes, drivers.MixList2Bytes(Globals.BytesVectorToMix(bytes), False))
    End Sub

    ''' <summary>
    ''' Each item breaks one rule: 256 does not fit in a byte, G is not a hex digit, an empty item
    ''' sits between two commas, a quote is never closed, and ABC is neither quoted nor a number.
    ''' </summary>
    <Theory>
    <InlineData("256")>
    <InlineData("0x1G")>
    <InlineData("10,,11")>
    <InlineData("""open")>
    <InlineData("ABC")>
    Public Sub MixList2Bytes_BadItemGivesNothing(ByVal mixList As String)
        Assert.Null(Drivers.GetInstance().MixList2Bytes(mixList, False))
    End Sub

End Class
