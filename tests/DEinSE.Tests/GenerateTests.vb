Imports SolidEdgeFramework
Imports DocumentStatus = SolidEdgeConstants.DocumentStatus
Imports DEinSE

Public Class GenerateTests
    Inherits HostTest

    ''' <summary>
    ''' The text of the licence message each erzeugen run shows in these tests, recorded after
    ''' "DEinSE Lizenzproblem: "; the outputs are still made.
    ''' </summary>
    Private Const NoLicence As String = "Sie besitzen keine gültige Lizenz für DEinSE."

    ''' <summary>An active output written to the document's folder\out under the document's name.</summary>
    Private Shared Function Output(Of T As New)(ext As String, Optional init As Action(Of T) = Nothing) As T
        ' T has only a New constraint, so the shared output properties are set by name through
        ' late binding. A T that lacks one of these properties throws at run time.
        Dim o As New T()
        CallByName(o, "Extension", CallType.Set, ext)
        ' The extension doubles as the Ident, so each output in a test has its own.
        CallByName(o, "Ident", CallType.Set, ext)
        CallByName(o, "Active", CallType.Set, True)
        CallByName(o, "AutoGenerate", CallType.Set, New AutoGenerate)
        ' Files go to the document's folder\out and are named by <Dateiname>: part1.par gives
        ' out\part1 plus the extension.
        CallByName(o, "Target", CallType.Set, New Target With {.Current = New TargetCurrent With {.Subdir = "out"}, .FilenameFrom = "<Dateiname>"})
        If init IsNot Nothing Then init(o)
        Return o
    End Function

    Private Function Part(type As DocumentTypeConstants) As SolidEdgeDocument
        Return Open(New SolidEdgeDocument(Win(Folder, "part1.par"), type))
    End Function

    ''' <summary>Presses erzeugen; the given answers (the selection) come first, then the licence message.</summary>
    Private Function Erzeugen(ParamArray first As Func(Of Form, Boolean)()) As List(Of String)
        ' Answers are used in order: first the given ones for any selection dialog, then the
        ' licence box. Seen lists what was shown.
        Using a As New Answers(first.Concat({Answers.Box("Lizenz")}).ToArray())
            Press(DEinSEModul.Commands.erzeugen)
            Return a.Seen
        End Using
    End Function

    <Fact>
    Public Sub ErzeugenForAPartMakesItsExportPictureAndPrint()
        WriteConfig(New Config With {.Part = New ConfigPart With {
            .SaveAsFile3D = {Output(Of SaveAsFile3D)(".stp"), Output(Of SaveAsFile3D)(".pdf (3d)")},
            .SaveAsPicture3D = {Output(Of SaveAsPicture3D)(".jpg", Sub(p)
                                                                     p.DPI = 100
                                                                     p.Width = 300
                                                                     p.Height = -1
                                                                 End Sub)},
            .PrintToFile3D = {Output(Of PrintToFile3D)(".ps", Sub(p) p.Printername = "TestPrinter")}}})
        Part(DocumentTypeConstants.igPartDocument)
        ' Only the licence box is recorded; no selection dialog comes up for outputs that have no
        ' selection names.
        Assert.Equal({"DEinSE Lizenzproblem: " & NoLicence}, Erzeugen())
        Assert.StartsWith("stand-in igPartDocument", File.ReadAllText(InFolder("out", "part1.stp")))
        ' The " (3d)" suffix is dropped from the file name and makes the export a copy: the stub's
        ' SaveAs writes "(3d)" only when AsCopy is true.
        Assert.Contains("(3d)", File.ReadAllText(InFolder("out", "part1.pdf")))
        ' -1 is the window's height (600 pixels at the stand-in's 100 dpi view).
        Using img As New Drawing.Bitmap(InFolder("out", "part1.jpg"))
            Assert.Equal(New Drawing.Size(300, 600), img.Size)
        End Using
        ' The stub's printout records the printer name, so the .ps shows that the output's
        ' Printername reached PrintOut.
        Assert.Contains("TestPrinter", File.ReadAllText(InFolder("out", "part1.ps")))
    End Sub

    <Fact>
    Public Sub ErzeugenForASheetMetalPartWritesTheFlatPatternDxf()
        WriteConfig(New Config With {.Sheetmetal = New ConfigSheetmetal With {.SaveAsFile3D = {Output(Of SaveAsFile3D)(".dxf Abwicklung")}}})
        Dim doc = DirectCast(Open(New SolidEdgePart.SheetMetalDocument(Win(Folder, "part1.psm"))), SolidEdgePart.SheetMetalDocument)
        ' Marks the flat pattern stale. Only Update sets IsUpToDate back, so the later assertion
        ' shows that erzeugen updated it.
        doc.FlatPatternModels.Item(1).IsUpToDate = False
        Erzeugen()
        ' The " Abwicklung" suffix selects the flat-pattern DXF instead of SaveAs and is dropped
        ' from the file name.
        Assert.Contains("stand-in flat pattern", File.ReadAllText(InFolder("out", "part1.dxf")))
        Assert.True(doc.FlatPatternModels.Item(1).IsUpToDate)
    End Sub

    <Fact>
    Public Sub ErzeugenForADraftExportsTheNamedSheetAndPicturesPerSheet()
        Dim withName = Sub(p As SaveAsPicture2D)
                           p.DPI = 50
                           ' An empty Blatt gives a picture of every sheet of the draft.
                           p.DraftOptions = New DraftOptions With {.Blatt = "", .SaveWithBlattName = True}
                       End Sub
        WriteConfig(New Config With {.Draft = New ConfigDraft With {
            .SaveAsFile2D = {Output(Of SaveAsFile2D)(".pdf", Sub(p) p.DraftOptions = New DraftOptions With {.Blatt = "Blatt2"})},
            .SaveAsPicture2D = {Output(Of SaveAsPicture2D)(".bmp", withName),
                                Output(Of SaveAsPicture2D)(".tif", Sub(p)
                                                                      p.DPI = 50
                                                                      p.DraftOptions = New DraftOptions With {.Blatt = ""}
                                                                  End Sub)}}})
        Dim draft = DirectCast(Open(New SolidEdgeDraft.DraftDocument(Win(Folder, "draft1.dft"), "Blatt1", "Blatt2")), SolidEdgeDraft.DraftDocument)
        ' Sheet 2 becomes 0.21 by 0.297, the A4 portrait size in metres, while sheet 1 keeps the
        ' stub's own size.
        draft.Sheets.Item(2).SheetSetup.SheetWidth = 0.21
        draft.Sheets.Item(2).SheetSetup.SheetHeight = 0.297
        Erzeugen()
        Assert.Contains("sheet Blatt2", File.ReadAllText(InFolder("out", "draft1.pdf")))
        ' Once the Blatt2 export is done, the draft's active sheet is Blatt1 again.
        Assert.Equal("Blatt1", draft.ActiveSheet.Name)
        ' Each sheet at its own size: A3 landscape and A4 portrait at 50 dpi.
        Using img As New Drawing.Bitmap(InFolder("out", "draft1_Blatt1.bmp"))
            ' A3 landscape is 420 by 297 mm: 420/25.4 × 50 = 826.8 rounds to 827, and 297/25.4 ×
            ' 50 = 584.6 rounds to 585.
            Assert.Equal(New Drawing.Size(827, 585), img.Size)
        End Using
        Using img As New Drawing.Bitmap(InFolder("out", "draft1_Blatt2.bmp"))
            ' A4 portrait is 210 by 297 mm: 210/25.4 × 50 = 413.4 gives 413, and the height is
            ' again 585.
            Assert.Equal(New Drawing.Size(413, 585), img.Size)
        End Using
        ' Pictures of every sheet carry each sheet's name, ticked or not.
        Assert.True(File.Exists(InFolder("out", "draft1_Blatt1.tif")))
        Assert.True(File.Exists(InFolder("out", "draft1_Blatt2.tif")))
    End Sub

    ''' <summary>Erzeugen for a draft whose A2 .pdf printout goes to a printer with the given driver.</summary>
    Private Sub PrintDraftThrough(driver As String)
        ' Registers a printer named Drucker with the given driver name, which the add-in reads to
        ' choose how to print. The key is removed in Finally so that no other test sees this
        ' printer.
        Dim printer = "SYSTEM\CurrentControlSet\Control\Print\Printers\Drucker"
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey(printer).SetValue("Printer Driver", driver)
        Try
            WriteConfig(New Config With {.Draft = New ConfigDraft With {.PrintToFile2D = {
                Output(Of PrintToFile2D)(".pdf", Sub(p)
                                                     p.Printername = "Drucker"
                                                     p.Format = FormatEnum.A2
                                                     ' A2 paper, and an empty Blatt for every sheet of
                                                     ' the one-sheet draft.
                                                     p.DraftOptions = New DraftOptions With {.Blatt = ""}
                                                 End Sub)}}})
            Open(New SolidEdgeDraft.DraftDocument(Win(Folder, "draft1.dft"), "Blatt1"))
            Erzeugen()
        Finally
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(printer)
        End Try
    End Sub

    <Fact>
    Public Sub ADraftPrintGoesThroughThePrintersDriverRoutine()
        ' Creates the writer's settings key, which the print route fills in and the assertions
        ' read back.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Adobe\Acrobat PDFWriter").Close()
        Try
            PrintDraftThrough("Acrobat PDFWriter")
            ' The driver writes the file named in its settings; A2 landscape is 1683 by 1190 points.
            Using writer = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Adobe\Acrobat PDFWriter")
                Assert.Equal(Win(Folder, "out", "draft1_Blatt1.pdf"), writer.GetValue("PDFFileName"))
                ' 594 by 420 mm is 594/25.4 × 72 ≈ 1683.8 and 420/25.4 × 72 ≈ 1190.6 points; the
                ' values are stored as strings of the whole points.
                Assert.Equal({"1683", "1190"}, {writer.GetValue("cpwidewhole"), writer.GetValue("cpheightwhole")})
            End Using
            ' No PDF exists afterwards: on this route the add-in only sets the driver's file name,
            ' and no real driver runs here.
            Assert.False(File.Exists(InFolder("out", "draft1_Blatt1.pdf")))
        Finally
            ' Removes the whole vendor tree under Software, including the key the test created.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Adobe")
        End Try
    End Sub

    ''' <summary>
    ''' The converter is registered as "program" "arguments"; the .ps is kept until a PDF exists. Here a
    ''' script converts at once or takes longer than the minute allowed; it stays running a while, as
    ''' the converter program does (Mono cannot ask an ended process for its window).
    ''' </summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub AnAdobePrintKeepsItsPostScriptUntilItIsConverted(converted As Boolean)
        ' The converter script either copies the .ps to the expected .pdf and lingers five
        ' seconds, or sleeps 70 seconds, past the minute allowed, so the second case runs for over
        ' a minute.
        File.WriteAllText(InFolder("convert.sh"), If(converted, "cp " & InFolder("out", "draft1_Blatt1.ps") & " " & InFolder("out", "draft1_Blatt1.pdf") & "; sleep 5", "sleep 70") & vbLf)
        ' Registers the script as the converter's Open command: a quoted program, then quoted
        ' arguments with %1 for the file.
        Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("AcroDist\shell\Open\command").SetValue("", """/bin/sh"" """ & InFolder("convert.sh") & " %1""")
        Try
            PrintDraftThrough("Adobe PDF Converter")
            ' After conversion the PDF exists and the .ps is removed; after the timeout the .ps is
            ' kept and no PDF exists.
            Assert.Equal(converted, File.Exists(InFolder("out", "draft1_Blatt1.pdf")))
            Assert.Equal(Not converted, File.Exists(InFolder("out", "draft1_Blatt1.ps")))
        Finally
            Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree("AcroDist")
        End Try
    End Sub

    <Fact>
    Public Sub AnExportThatFailsIsNotRecordedAndTheOthersAreMade()
        WriteConfig(New Config With {.Part = New ConfigPart With {.SaveAsFile3D = {Output(Of SaveAsFile3D)(".stp"), Output(Of SaveAsFile3D)(".igs")}}})
        ' A folder of the export's name: the host cannot write the file.
        Directory.CreateDirectory(InFolder("out", "part1.stp"))
        Dim doc = Part(DocumentTypeConstants.igPartDocument)
        Erzeugen()
        ' Only the .igs made after the failing .stp is recorded, as a custom property named
        ' "DEinSE " plus the file name; the failure did not stop the next output.
        Assert.Equal({"DEinSE part1.igs"}, doc.CustomProperties.Keys)
    End Sub

    <Fact>
    Public Sub ErzeugenWithTwoSelectionNamesMakesOnlyThePickedNamesOutputs()
        ' Builds usage entries for the names Default and Neu with the given flags.
        Dim uses = Function(d As Boolean, n As Boolean) New UsageValue() {New UsageValue With {.Id = "Default", .Use = d}, New UsageValue With {.Id = "Neu", .Use = n}}
        WriteConfig(New Config With {.Part = New ConfigPart With {
            .SaveAsFile3D = {Output(Of SaveAsFile3D)(".stp", Sub(o) o.Usage = uses(True, False)),
                             Output(Of SaveAsFile3D)(".igs", Sub(o) o.Usage = uses(False, True)),
                             Output(Of SaveAsFile3D)(".x_t", Sub(o) o.Usage = {New UsageValue With {.Id = "Default", .Use = True}}),
                             Output(Of SaveAsFile3D)(".jt", Sub(o) o.Active = False)}}})
        Part(DocumentTypeConstants.igPartDocument)
        ' Picks Neu in the SelectConfig dialog and confirms with OK.
        Erzeugen(Answers.Dialog(Of SelectConfig)(Sub(f) f.SelectListBox.SelectedItem = "Neu", DialogResult.OK))
        ' .stp is off and .igs on for Neu; .x_t has no entry for Neu and is active; .jt is inactive.
        Assert.Equal({"part1.igs", "part1.x_t"}, Directory.GetFiles(InFolder("out")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
    End Sub

    <Fact>
    Public Sub SaveMakesTheOnSaveOutputsAfterTheHostSaved()
        WriteConfig(New Config With {.Part = New ConfigPart With {
            .SaveAsFile3D = {Output(Of SaveAsFile3D)(".stp", Sub(o) o.AutoGenerate.OnSave = True), Output(Of SaveAsFile3D)(".igs")}}})
        Dim doc = Part(DocumentTypeConstants.igPartDocument)
        Using a As New Answers(Answers.Box("Lizenz"))
            ' Before-save alone makes nothing; the .stp appears only once the matching after-save
            ' follows.
            Raise(Sub() App.RaiseBeforeDocumentSave(doc))
            Assert.False(File.Exists(InFolder("out", "part1.stp")))
            Raise(Sub() App.RaiseAfterDocumentSave(doc))
        End Using
        Assert.True(File.Exists(InFolder("out", "part1.stp")))
        ' The .igs has no OnSave trigger, so a save leaves it out.
        Assert.False(File.Exists(InFolder("out", "part1.igs")))
        ' A save the add-in did not see beforehand makes nothing.
        File.Delete(InFolder("out", "part1.stp"))
        ' This after-save has no before-save of its own: the earlier one was used up by the first
        ' after-save, so nothing is made.
        Raise(Sub() App.RaiseAfterDocumentSave(doc))
        Assert.False(File.Exists(InFolder("out", "part1.stp")))
    End Sub

    <Fact>
    Public Sub CloseMakesTheOnCloseOutputsOfANamedDocumentOnly()
        WriteConfig(New Config With {.Assembly = New ConfigAssembly With {
            .SaveAsFile3D = {Output(Of SaveAsFile3D)(".stp", Sub(o) o.AutoGenerate.OnClose = True), Output(Of SaveAsFile3D)(".igs", Sub(o) o.AutoGenerate.OnSave = True)}}})
        ' "Baugruppe1" has no backslash, so it counts as a document never saved; closing it makes
        ' nothing and needs no answers.
        Dim unnamed = Open(New SolidEdgeDocument("Baugruppe1", DocumentTypeConstants.igAssemblyDocument))
        Raise(Sub() App.RaiseBeforeDocumentClose(unnamed))
        Dim doc = Open(New SolidEdgeDocument(Win(Folder, "asm1.asm"), DocumentTypeConstants.igAssemblyDocument))
        Using a As New Answers(Answers.Box("Lizenz"))
            Raise(Sub() App.RaiseBeforeDocumentClose(doc))
        End Using
        ' Only the OnClose .stp is made; the OnSave .igs is not made on close.
        Assert.Equal({InFolder("out", "asm1.stp")}, Directory.GetFiles(InFolder("out")))
    End Sub

    <Theory>
    <InlineData(False, True, True, False, False, DocumentStatus.igStatusReleased, DEinSEModul.CallTyp.button, False)>
    <InlineData(True, False, False, False, False, DocumentStatus.igStatusAvailable, DEinSEModul.CallTyp.button, True)>
    <InlineData(True, False, True, False, False, DocumentStatus.igStatusAvailable, DEinSEModul.CallTyp.save, False)>
    <InlineData(True, True, False, False, False, DocumentStatus.igStatusAvailable, DEinSEModul.CallTyp.save, True)>
    <InlineData(True, True, False, False, False, DocumentStatus.igStatusAvailable, DEinSEModul.CallTyp.close, False)>
    <InlineData(True, False, True, False, False, DocumentStatus.igStatusAvailable, DEinSEModul.CallTyp.close, True)>
    <InlineData(True, False, False, True, False, DocumentStatus.igStatusInWork, DEinSEModul.CallTyp.button, False)>
    <InlineData(True, False, False, True, False, DocumentStatus.igStatusReleased, DEinSEModul.CallTyp.button, True)>
    <InlineData(True, False, False, False, True, DocumentStatus.igStatusReleased, DEinSEModul.CallTyp.button, False)>
    <InlineData(True, False, False, False, True, DocumentStatus.igStatusBaselined, DEinSEModul.CallTyp.button, True)>
    Public Sub DoItFollowsActiveTriggersAndStatusFlags(active As Boolean, onSave As Boolean, onClose As Boolean, released As Boolean, fixed As Boolean,
                                                        status As DocumentStatus, ct As Integer, expected As Boolean)
        ' The rows show that an inactive output is not made and that the button call ignores both
        ' triggers. A save needs OnSave and a close needs OnClose. The released flag requires
        ' status Released, and the fixed flag requires Baselined.
        Dim doc As New SolidEdgeDocument(Win(Folder, "part1.par"), DocumentTypeConstants.igPartDocument)
        doc.SummaryInfo.Status = status
        Assert.Equal(expected, DEinSEModul.DoIt(active, onSave, onClose, doc, released, fixed, ct))
    End Sub

    <Fact>
    Public Sub ZielBuildsThePathOfEachTargetKindWithThePlaceholders()
        Dim doc As New SolidEdgeDocument(Win(Folder, "src", "proj", "part1-B.par"), DocumentTypeConstants.igPartDocument)
        With doc.SummaryInfo
            .RevisionNumber = "B" : .Title = "Welle" : .DocumentNumber = "D-7" : .PartNumber = "4711" : .ProjectName = "P1"
        End With
        Dim name = "<Dokumentnummer>_<Artikelnummer>_<Projektname>_<Titel>_<Revision>_<Dateiname ohne Revision>"
        Assert.Equal(Win(Folder, "src", "proj", "P1", "D-7_4711_P1_Welle_B_part1.pdf"),
                     DEinSEModul.Ziel(doc, New Target With {.Current = New TargetCurrent With {.Subdir = "<Projektname>"}, .FilenameFrom = name}, "", ".pdf (3d)"))
        Assert.Equal(Win(Folder, "fix", "4711", "part1-B_Blatt1.dxf"),
                     DEinSEModul.Ziel(doc, New Target With {.Fixed = New TargetFixed With {.Directory = Win(Folder, "fix", "<Artikelnummer>")}}, "Blatt1", ".dxf"))
        Assert.Equal(Win(Folder, "dst", "proj", "Welle.stp"),
                     DEinSEModul.Ziel(doc, New Target With {.Structured = New TargetStructured With {.Sourceroot = Win(Folder, "src") & "\", .Targetroot = Win(Folder, "dst")}, .FilenameFrom = "<Titel>"}, "", ".stp"))
        ' No target kind: the folder is asked; cancelling gives no path.
        Using a As New Answers(Answers.Input(Win(Folder, "asked"), DialogResult.OK), Answers.Input("", DialogResult.Cancel))
            ' With no FilenameFrom, the file name falls back to the document's name, part1-B.
            Assert.Equal(Win(Folder, "asked", "part1-B.stp"), DEinSEModul.Ziel(doc, New Target, "", ".stp"))
            Assert.Equal("", DEinSEModul.Ziel(doc, New Target, "", ".stp"))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteOldRevisionsRemovesTheFilesOfOtherRevisionsOnly()
        Directory.CreateDirectory(InFolder("out"))
        For Each f In {"part1_A.pdf", "part1_C.pdf", "part1_A.stp", "other_A.pdf"}
            File.WriteAllText(InFolder("out", f), "")
        Next
        Dim doc As New SolidEdgeDocument(Win(Folder, "part1.par"), DocumentTypeConstants.igPartDocument)
        doc.SummaryInfo.RevisionNumber = "B"
        Dim target As New Target With {.Current = New TargetCurrent With {.Subdir = "out"}, .FilenameFrom = "<Dateiname>_<Revision><DeleteOldRevisions>"}
        ' <DeleteOldRevisions> adds nothing to the name but clears the other revisions before the
        ' path is returned.
        Assert.Equal(Win(Folder, "out", "part1_B.pdf"), DEinSEModul.Ziel(doc, target, "", ".pdf"))
        ' part1_A.pdf and part1_C.pdf are deleted, the later revision as well as the earlier one;
        ' the .stp of revision A and the other document's file stay.
        Assert.Equal({"other_A.pdf", "part1_A.stp"}, Directory.GetFiles(InFolder("out")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
    End Sub

    <Fact>
    Public Sub ATargetThatCannotBeClearedIsSkipped()
        File.WriteAllText(InFolder("blocked"), "a file where the folder should be")
        ' An empty path is refused.
        Assert.False(DEinSEModul.ZielLoeschenUndVerzeichnisAnlegen(""))
        ' The folder cannot be created where a file of that name stands, so this target is
        ' refused.
        Assert.False(DEinSEModul.ZielLoeschenUndVerzeichnisAnlegen(Win(Folder, "blocked", "part1.stp")))
        Assert.True(DEinSEModul.ZielLoeschenUndVerzeichnisAnlegen(Win(Folder, "new", "part1.stp")))
        ' A missing folder is created and the target accepted.
        Assert.True(Directory.Exists(InFolder("new")))
    End Sub
End Class
