Imports SolidEdgeFramework
Imports DEinSE

''' <summary>einstellen: KonfigForm and its output dialogs.</summary>
Public Class KonfigTests
    Inherits HostTest

    ''' <summary>
    ''' Names of the Config properties that hold one section per document type, read late-bound by
    ''' CallByName. Part must stay first, because tests that work on the Part section skip only the
    ''' first name.
    ''' </summary>
    Private Shared ReadOnly Sections As String() = {"Part", "Assembly", "Weldment", "Sheetmetal", "Draft"}

    ''' <summary>
    ''' Searches the whole control tree, not only direct children. Single throws on no match or on
    ''' two matches, so a renamed or duplicated control fails the test instead of using the wrong
    ''' one.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(f As Control, name As String) As T
        Return DirectCast(f.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>
    ''' Opens and activates a document in the temporary folder, named with backslashes; the active
    ''' document's type decides which section the forms work on.
    ''' </summary>
    Private Function Doc(type As DocumentTypeConstants) As SolidEdgeDocument
        ' A draft needs its own class and a sheet name; every other type goes through the generic
        ' document with the type given.
        If type = DocumentTypeConstants.igDraftDocument Then Return Open(New SolidEdgeDraft.DraftDocument(Win(Folder, "doc.dft"), "Sheet1"))
        Return Open(New SolidEdgeDocument(Win(Folder, "doc.par"), type))
    End Function

    ''' <summary>An output for the dialog with every value, the extension, a name of the user's own and one target kind; without a printer (none is installed here) it is inactive.</summary>
    Private Shared Function Output(dialog As Type, extension As String) As Object
        ' Filled gives every property a value: strings become the property name plus 1, integers
        ' 71, enums their fourth member, arrays two filled elements. The next steps overwrite only
        ' what the dialog must show as given.
        Dim o = Filled(dialog.GetProperty("Data").PropertyType)
        CallByName(o, "Extension", CallType.Let, extension)
        CallByName(o, "Ident", CallType.Let, "my output")
        CallByName(o, "Target", CallType.Let, New Target With {.Current = New TargetCurrent With {.Subdir = "sub"}, .FilenameFrom = "<Titel>"})
        ' Only printout outputs have a printer name. With an empty name the dialog makes the
        ' output inactive, so the expected value is made inactive too, with every usage unticked,
        ' or the round trip would differ.
        If o.GetType().GetProperty("Printername") IsNot Nothing Then
            CallByName(o, "Printername", CallType.Let, "")
            CallByName(o, "Active", CallType.Let, False)
            For Each u As UsageValue In CallByName(o, "Usage", CallType.Get) : u.Use = False : Next
        End If
        Return o
    End Function

    ''' <summary>The dialog given the output and shown, as KonfigForm does, with a document of the type or (for DFT dialogs) a draft active.</summary>
    Private Function Show(dialog As Type, data As Object, Optional type As DocumentTypeConstants = DocumentTypeConstants.igPartDocument) As Form
        ' Any dialog whose type name starts with DFT gets a draft, whatever type is passed.
        Doc(If(dialog.Name.StartsWith("DFT"), DocumentTypeConstants.igDraftDocument, type))
        Dim d = DirectCast(Activator.CreateInstance(dialog), Form)
        ' Data is set before Show, so the form's load already sees the output.
        CallByName(d, "Data", CallType.Let, data)
        d.Show()
        Return d
    End Function

    <Theory>
    <InlineData(DialogResult.OK)>
    <InlineData(DialogResult.Cancel)>
    Public Sub EinstellenWritesTheEditedListOnOkOnly(result As DialogResult)
        ' Every array in the filled config has two outputs; the file text is kept to prove that
        ' Cancel leaves it untouched.
        WriteConfig(Filled(Of Config)())
        Dim before = File.ReadAllText(InFolder("DEinSE.xml"))
        Doc(DocumentTypeConstants.igPartDocument)
        Using a As New Answers(Answers.Dialog(Of KonfigForm)(Sub(k)
                                                                 ' The active document is a part, so the list shows
                                                                 ' Part outputs; deleting the first row removes one
                                                                 ' of them.
                                                                 Find(Of ListView)(k, "LvOutputs").Items(0).Selected = True
                                                                 Find(Of Button)(k, "BTNLoeschen").PerformClick()
                                                             End Sub, result))
            Press(DEinSEModul.Commands.konfigurieren)
            Assert.True(a.AllUsed)
            ' Only KonfigForm was met: any other box would also appear in Seen as unexpected or
            ' unanswered.
            Assert.Single(a.Seen)
        End Using
        If result = DialogResult.Cancel Then Assert.Equal(before, File.ReadAllText(InFolder("DEinSE.xml")))
        Dim c = ReadBack()
        ' Three Part arrays of two make 6. OK writes the list with one deleted, so 5; Cancel keeps
        ' 6.
        Assert.Equal(If(result = DialogResult.OK, 5, 6), c.Part.SaveAsFile3D.Length + c.Part.SaveAsPicture3D.Length + c.Part.PrintToFile3D.Length)
        ' Filled is deterministic, so a fresh filled config is the expected value for every
        ' untouched section.
        For Each s In Sections.Skip(1)
            AssertSameValues(CallByName(Filled(Of Config)(), s, CallType.Get), CallByName(c, s, CallType.Get), s)
        Next
    End Sub

    <Theory>
    <InlineData(DocumentTypeConstants.igPartDocument, "Part")>
    <InlineData(DocumentTypeConstants.igAssemblyDocument, "Assembly")>
    <InlineData(DocumentTypeConstants.igWeldmentDocument, "Weldment")>
    <InlineData(DocumentTypeConstants.igSheetMetalDocument, "Sheetmetal")>
    <InlineData(DocumentTypeConstants.igDraftDocument, "Draft")>
    Public Sub DataShowsTheOutputsOfTheDocumentTypeAndWritesBackOnlyThem(type As DocumentTypeConstants, section As String)
        Dim c = Filled(Of Config)()
        Dim kinds = CallByName(c, section, CallType.Get).GetType().GetProperties()
        For Each kind In kinds
            ' Each kind's two outputs get unique idents, such as kind name plus 0 and 1, so rows
            ' can be told apart.
            Dim outputs = DirectCast(kind.GetValue(CallByName(c, section, CallType.Get)), Object())
            For i = 0 To 1 : CallByName(outputs(i), "Ident", CallType.Let, kind.Name & i) : Next
        Next
        Doc(type)
        Using k As New KonfigForm With {.Data = c}
            Dim rows = Find(Of ListView)(k, "LvOutputs").Items
            ' Both sides are sorted, so only the set of rows is asserted, not their order.
            Assert.Equal(kinds.SelectMany(Function(p) {p.Name & 0, p.Name & 1}).OrderBy(Function(n) n),
                         rows.Cast(Of ListViewItem).Select(Function(r) r.Text).OrderBy(Function(n) n))
            ' The row is removed straight from the ListView, so reading Data must rebuild the
            ' section from the remaining rows.
            rows.Remove(rows.Cast(Of ListViewItem).Single(Function(r) r.Text = kinds(1).Name & 0))

            Dim d = k.Data
            For Each kind In kinds
                ' Only the kind with the removed row loses its first output; the other kinds keep
                ' both, in order.
                Assert.Equal(If(kind Is kinds(1), {kind.Name & 1}, {kind.Name & 0, kind.Name & 1}),
                             DirectCast(kind.GetValue(CallByName(d, section, CallType.Get)), Object()).Select(Function(o) CStr(CallByName(o, "Ident", CallType.Get))))
            Next
            ' Sections other than the one shown must come back exactly as filled.
            For Each s In Sections.Where(Function(n) n <> section)
                AssertSameValues(CallByName(Filled(Of Config)(), s, CallType.Get), CallByName(d, s, CallType.Get), s)
            Next
        End Using
    End Sub

    <Theory>
    <InlineData(GetType(OutSave), ".igs")>
    <InlineData(GetType(OutSaveAsPicture), ".bmp")>
    <InlineData(GetType(OutPrintout), ".pdf")>
    <InlineData(GetType(DFTOutSave), ".dxf")>
    <InlineData(GetType(DFTOutSave), "")>
    <InlineData(GetType(DFTOutSaveAsPicture), ".tif")>
    <InlineData(GetType(DFTOutPrintout), ".pdf")>
    Public Sub ADialogGivesBackTheOutputItWasGiven(dialog As Type, extension As String)
        ' Reading Data back straight after Show must yield the values given, including an empty
        ' extension for a DFT save.
        Dim o = Output(dialog, extension)
        Using d = Show(dialog, o)
            AssertSameValues(o, CallByName(d, "Data", CallType.Get))
        End Using
    End Sub

    <Theory>
    <InlineData(GetType(OutSaveAsPicture))>
    <InlineData(GetType(DFTOutSaveAsPicture))>
    Public Sub AnEmfPictureFixes1200DpiAndA4(dialog As Type)
        ' The output starts as bmp with DPI 71 and Black True, as filled, so each forced value
        ' below shows a change.
        Using d = Show(dialog, Output(dialog, ".bmp"))
            Find(Of ComboBox)(d, "Extension").SelectedItem = ".emf"
            Dim r = CallByName(d, "Data", CallType.Get)
            Assert.Equal(1200, CInt(r.DPI))
            Assert.False(CBool(r.Black))
            Assert.False(Find(Of NumericUpDown)(d, "DPI").Enabled)
            ' Only the 2D picture output has a paper format to force.
            If TypeOf r Is SaveAsPicture2D Then Assert.Equal(FormatEnum.A4, r.Format)
        End Using
    End Sub

    <Theory>
    <InlineData(GetType(OutSave), ".stp", ".igs", "SolidEdge.PartDocument")>
    <InlineData(GetType(DFTOutSave), ".pdf", ".igs", "SolidEdge.DraftDocument")>
    <InlineData(GetType(DFTOutSave), ".pdf", ".dwg", "SolidEdge.DraftDocument")>
    <InlineData(GetType(DFTOutSave), ".pdf", ".dxf", "SolidEdge.DraftDocument")>
    <InlineData(GetType(OutSave), ".stp", ".dxf Abwicklung", "SolidEdge.SheetMetalDocument", DocumentTypeConstants.igSheetMetalDocument)>
    Public Sub TheConfigurationFileIsProposedFromTheRegistry(dialog As Type, from As String, extension As String, fileType As String,
                                                             Optional type As DocumentTypeConstants = DocumentTypeConstants.igPartDocument)
        ' The key takes the first word of the extension in upper case: ".dxf Abwicklung" gives
        ' ".DXF".
        Dim key = "Software\Siemens\Solid Edge\Version 220\FileTypes\" & fileType & "\FileFormats\" & extension.Split(" "c)(0).ToUpper() & "\ConfigFile"
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key).SetValue("", "C:\Translators\export.ini")
        Try
            Dim o = Output(dialog, from)
            ' Cleared, so the path shown can only come from the registry proposal.
            CallByName(o, "ConfigurationFile", CallType.Let, "")
            Using d = Show(dialog, o, type)
                Find(Of ComboBox)(d, "CbExtension").SelectedItem = extension
                Dim f = Find(Of FileControl)(d, "FileControl1")
                Assert.True(f.Enabled)
                Assert.Equal("C:\Translators\export.ini", f.SelectedFileName)
            End Using
        Finally
            ' Removes the key created above and anything below it, so later tests find no
            ' proposal.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(key)
        End Try
    End Sub

    <Theory>
    <InlineData(GetType(OutSave), ".igs", ".stp")>
    <InlineData(GetType(DFTOutSave), ".dxf", ".pdf")>
    Public Sub OtherExtensionsTakeNoConfigurationFile(dialog As Type, from As String, extension As String)
        Using d = Show(dialog, Output(dialog, from))
            Dim f = Find(Of FileControl)(d, "FileControl1")
            ' The filled value is the property name plus 1; picking an extension without a
            ' configuration file must disable the control and give back an empty value.
            Assert.Equal("ConfigurationFile1", f.SelectedFileName)
            Find(Of ComboBox)(d, "CbExtension").SelectedItem = extension
            Assert.False(f.Enabled)
            Assert.Equal("", CallByName(d, "Data", CallType.Get).ConfigurationFile)
        End Using
    End Sub

    <Theory>
    <InlineData(GetType(OutPrintout), True)>
    <InlineData(GetType(OutPrintout), False)>
    <InlineData(GetType(DFTOutPrintout), True)>
    <InlineData(GetType(DFTOutPrintout), False)>
    Public Sub AnOutputWithoutAPrinterBecomesInactive(dialog As Type, withUsage As Boolean)
        ' An output read from an old file has no usage; one ticked in auswählen has a use per name.
        Dim o = Output(dialog, ".pdf")
        o.Printername = "not installed"
        o.Active = True
        ' Each case goes through both the Nothing usage and the one-use-per-name usage, and
        ' neither may leave the output in use.
        o.Usage = If(withUsage, {New UsageValue With {.Id = "Default", .Use = True}, New UsageValue With {.Id = "B", .Use = True}}, Nothing)
        Using d = Show(dialog, o)
            Dim r = CallByName(d, "Data", CallType.Get)
            Assert.Equal("", r.Printername)
            For Each selection In {"Default", "B"}
                ' Checks both selection ids that were ticked, with the usage and the active flag
                ' the dialog gave back.
                Assert.False(DEinSEModul.Verwendet(r.Usage, r.Active, selection), "made for the selection " & selection)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingEnglishChangesTheCaptions()
        Try
            Using k As New KonfigForm With {.Data = New Config}
                k.Show()
                Assert.Equal({"Eintrag neu", "Einstellen"}, {k.BTNNeu.Text, k.Text})
                k.SprachauswahlBox.SelectedItem = "en"
                Assert.Equal({"New entry", "Configure"}, {k.BTNNeu.Text, k.Text})
            End Using
        Finally
            ' Resets the module's language and the registry value, so later tests see German
            ' captions again.
            DEinSEModul.trans.Language = "de"
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\BraleVo\DEinSE").SetValue("Language", "de")
        End Try
    End Sub
End Class
