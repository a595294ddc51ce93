Imports Microsoft.Win32
Imports SolidEdgeFramework

Public Class StartTests
    Inherits HostTest

    <Fact>
    Public Sub StartRegistersFourButtonsPerEnvironmentEnablesThemAndDisconnects()
        Using a As New Answers()
            AddInObject.OnConnectToEnvironment("{26618396-09D6-11D1-BA07-080036230602}", Nothing, True)
            AddInObject.OnConnectToEnvironment("{08244193-B78D-11D2-9216-00C04F79BE98}", Nothing, True)
            Assert.Empty(a.Seen)
        End Using
        ' Connecting two environments yields command IDs 0 to 3 twice, so Buttons holds four
        ' entries per environment in connection order.
        Assert.Equal({0, 1, 2, 3, 0, 1, 2, 3}, AddIn.Buttons.Select(Function(b) b.Value.CommandId))
        ' The third button's name is four vbLf-separated parts in one string.
        Assert.Equal("DEinSEkonfigurieren" & vbLf & "&einstellen" & vbLf & "Einstellen" & vbLf & "Dateien", AddIn.ButtonNames(2))
        Dim flags As Integer = 4
        ' The flags start at 4 and come back as 5, so the update sets the 1 bit and keeps the bits
        ' already set.
        AddIn.Sink.OnCommandUpdateUI(3, flags, "", 0)
        Assert.Equal(5, flags)
        AddInObject.OnDisconnection(SeDisconnectMode.seDisconnectByUser)
        ' After disconnection the sink is released.
        Assert.Null(AddIn.Sink)
    End Sub

    <Fact>
    Public Sub UeberSwitchesTheDebugLogOnAndOffAndStoresTheFolder()
        Dim log = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "BraleVo", "DEinSE", "DEinSELog.txt")
        ' The two scripted folder answers are used in order, one per press of the about command.
        Using a As New Answers(Answers.Input(Win(Folder, "cfg"), DialogResult.OK), Answers.Input(Win(Folder, "cfg2"), DialogResult.OK))
            Press(DEinSE.DEinSEModul.Commands.about)
            Assert.Equal(Win(Folder, "cfg"), DEinSE.DEinSEModul.GetIniOrdner())
            ' The second press switches debug off and stores the second folder.
            Press(DEinSE.DEinSEModul.Commands.about)
        End Using
        Assert.Equal(Win(Folder, "cfg2"), DEinSE.DEinSEModul.GetIniOrdner())
        ' The first press writes the "On" line and the second writes the "Off" line, so both land
        ' in the same log file.
        Dim lines = File.ReadAllLines(log)
        Assert.Equal("Debug is On.", lines.First())
        Assert.Equal("Debug is Off.", lines.Last())
        ' Switching debug off also clears the log file reference.
        Assert.Null(DEinSE.DEinSEModul.DEinSELogFile)
    End Sub

    <Fact>
    Public Sub HelpOpensTheCommandsPageWhichNeedsABrowser()
        ' The address is built (language and command name) and handed to the system, which has no browser here.
        Assert.Throws(Of ComponentModel.Win32Exception)(Sub() AddIn.Sink.OnCommandHelp(0, 0, 1))
    End Sub

    <Fact>
    Public Sub RegisterWritesTheAddInsKeysAndUnregisterRemovesThem()
        Dim type = AddInObject.GetType()
        Dim key = "CLSID\{1d30a133-f004-4e94-8d39-26f27d526245}"
        DEinSE.DEinSEAddin.RegisterFunction(type)
        Using k = Registry.ClassesRoot.OpenSubKey(key)
            Assert.Equal(1, k.GetValue("AutoConnect"))
            ' Registration writes eight environment category subkeys under the add-in's CLSID key.
            Assert.Equal(8, k.OpenSubKey("Environment Categories").SubKeyCount)
            Assert.NotNull(k.OpenSubKey("Implemented Categories\{26B1D2D1-2B03-11d2-B589-080036E8B802}"))
        End Using
        DEinSE.DEinSEAddin.UnregisterFunction(type)
        ' Unregistering deletes the whole CLSID key, not just its values.
        Assert.Null(Registry.ClassesRoot.OpenSubKey(key))
    End Sub
End Class
