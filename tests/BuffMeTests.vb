Imports System.IO
Imports Decal.Adapter
Imports Xunit

''' <summary>
''' All tests share Settings.xml and BuffMeProfiles.xml beside BuffMe.dll, so they stay in this one
''' class, whose tests xunit runs one at a time, and each starts with neither file.
''' </summary>
Public Class BuffMeTests
    ''' <summary>
    ''' Directory of the assembly that defines MyCharacter, where both XML files are read and
    ''' written.
    ''' </summary>
    Private ReadOnly Folder As String = Path.GetDirectoryName(GetType(MyCharacter).Assembly.Location)

    ''' <summary>
    ''' xunit builds a new instance for each test, so this runs before every test; File.Delete does
    ''' nothing when the file is absent.
    ''' </summary>
    Public Sub New()
        File.Delete(Path.Combine(Folder, "Settings.xml"))
        File.Delete(Path.Combine(Folder, "BuffMeProfiles.xml"))
    End Sub

    <Fact>
    Public Sub PropertiesAreSavedAndReadBackForEachID()
        ' No save call is made before the objects are rebuilt, so each property set here is
        ' expected to reach Settings.xml at once.
        Dim Alice As New MyCharacter(1342177281, "Alice")
        Alice.HealLevel = 7
        Alice.StaminaLevel = 6
        Alice.ManaLevel = 5
        Alice.HealThreashold = 50
        Alice.StaminaThreashold = 45
        Alice.ManaThreashold = 30
        Alice.EquipWand = 1
        Dim Bob As New MyCharacter(1342177282, "Bob")
        Bob.ManaLevel = 3

        ' Rebuilding from the same IDs reads the stored values back, and Bob has his own entry, so
        ' Alice's changes don't show up in it.
        Alice = New MyCharacter(1342177281, "Alice")
        Bob = New MyCharacter(1342177282, "Bob")
        Assert.Equal({7, 6, 5, 50, 45, 30, 1}, {Alice.HealLevel, Alice.StaminaLevel, Alice.ManaLevel, Alice.HealThreashold, Alice.StaminaThreashold, Alice.ManaThreashold, Alice.EquipWand})
        ' Bob's fields other than ManaLevel show the defaults: levels 0, thresholds 60, 75 and 40,
        ' and wand 0.
        Assert.Equal({0, 0, 3, 60, 75, 40, 0}, {Bob.HealLevel, Bob.StaminaLevel, Bob.ManaLevel, Bob.HealThreashold, Bob.StaminaThreashold, Bob.ManaThreashold, Bob.EquipWand})
    End Sub

    <Fact>
    Public Sub OldProfileIsImportedAtFirstLoginOnly()
        ' Alice appears twice; the expected values match her later entry (4, 3, 2, 55, 65, 35, 1),
        ' not the first.
        File.WriteAllText(Path.Combine(Folder, "BuffMeProfiles.xml"),
            "<Profiles>" &
            "<Character Name=""Alice"" Heal=""1"" Stamina=""1"" Mana=""1"" HealThreashold=""10"" StaminaThreashold=""10"" ManaThreashold=""10"" Wand=""0""/>" &
            "<Character Name=""Bob"" Heal=""9"" Stamina=""9"" Mana=""9"" HealThreashold=""90"" StaminaThreashold=""90"" ManaThreashold=""90"" Wand=""9""/>" &
            "<Character Name=""Alice"" Heal=""4"" Stamina=""3"" Mana=""2"" HealThreashold=""55"" StaminaThreashold=""65"" ManaThreashold=""35"" Wand=""1""/>" &
            "</Profiles>")

        Dim Alice As New MyCharacter(1342177281, "Alice")
        Assert.Equal({4, 3, 2, 55, 65, 35, 1}, {Alice.HealLevel, Alice.StaminaLevel, Alice.ManaLevel, Alice.HealThreashold, Alice.StaminaThreashold, Alice.ManaThreashold, Alice.EquipWand})
        ' The import has now made a stored entry, so loading again returns 8 rather than importing
        ' 4 from the profile a second time.
        Alice.HealLevel = 8

        Assert.Equal(8, New MyCharacter(1342177281, "Alice").HealLevel)
    End Sub

    <Fact>
    Public Sub LoginThroughPluginCoreCreatesTheEntryWithDefaults()
        Dim Core As New CoreManager
        Dim Plugin As New PluginCore
        Plugin.Start(Core)
        Core.CharacterFilter.Login(1342177281, "Alice")
        ' Unload removes the LoginComplete handler, so Bob's login below creates no entry.
        Plugin.Unload()
        Core.CharacterFilter.Login(1342177282, "Bob")

        Dim Settings As New Xml.XmlDocument
        Settings.Load(Path.Combine(Folder, "Settings.xml"))
        ' Entries sit under Root as elements named ID plus the character ID, with the name and one
        ' attribute per setting.
        Assert.Equal("<ID1342177281 Name=""Alice"" HealLevel=""0"" StaminaLevel=""0"" ManaLevel=""0"" HealThreashold=""60"" StaminaThreashold=""75"" ManaThreashold=""40"" EquipWand=""0"" />", Settings.SelectSingleNode("Root/ID1342177281").OuterXml)
        Assert.Null(Settings.SelectSingleNode("Root/ID1342177282"))
    End Sub

    <Fact>
    Public Sub CastStackItemHoldsItsValuesAsGiven()
        Dim Item As New CastStackItem(1234, "Heal Self", 1342177281)
        Assert.Equal({"1234", "Heal Self", "1342177281"}, {CStr(Item.SpellID), Item.Name, CStr(Item.ObjectID)})
    End Sub

    <Fact>
    Public Sub PluginOptionsHaveTheirDefaults()
        Dim Options = BuffMe.My.MySettings.Default
        ' Each value is turned into a string so that values of different types fit in one array.
        Assert.Equal({"10", "60", "True", "170", "70", "False", "//"}, {CStr(Options.HUDPosX), CStr(Options.HUDPosY), CStr(Options.HUDVisible), CStr(Options.HUDWidth), CStr(Options.HUDHeight), CStr(Options.FilterMagic), Options.Previx})
    End Sub
End Class
