Imports SolidEdgeFramework
Imports DEinSE

Public Class GenerateTests
    Inherits HostTest

    Private Shared Function Output(Of T As New)(ext As String, init As Action(Of T)) As T
        Dim o As New T()
        CallByName(o, "Extension", CallType.Set, ext)
        CallByName(o, "Ident", CallType.Set, ext)
        CallByName(o, "Active", CallType.Set, True)
        CallByName(o, "AutoGenerate", CallType.Set, New AutoGenerate)
        CallByName(o, "Target", CallType.Set, New Target With {.Current = New TargetCurrent With {.Subdir = "out"}, .FilenameFrom = "<Dateiname>"})
        If init IsNot Nothing Then init(o)
        Return o
    End Function

    <Fact>
    Public Sub ErzeugenForAPartMakesItsExportPictureAndPrint()
        WriteConfig(New Config With {.Part = New ConfigPart With {
            .SaveAsFile3D = {Output(Of SaveAsFile3D)(".stp", Nothing)},
            .SaveAsPicture3D = {Output(Of SaveAsPicture3D)(".jpg", Sub(p)
                                                                   p.DPI = 100
                                                                   p.Width = 300
                                                                   p.Height = -1
                                                               End Sub)},
            .PrintToFile3D = {Output(Of PrintToFile3D)(".pdf", Sub(p) p.Printername = "TestPrinter")}}})
        Open(New SolidEdgeDocument(Win(Folder, "part1.par"), DocumentTypeConstants.igPartDocument))
        Using a As New Answers(Answers.Box("Lizenz"))
            Press(DEinSEModul.Commands.erzeugen)
            Assert.Equal({"DEinSE Lizenzproblem: Sie besitzen keine gültige Lizenz für DEinSE."}, a.Seen)
        End Using
        Assert.True(File.Exists(InFolder("out", "part1.stp")))
        Using img As New Drawing.Bitmap(InFolder("out", "part1.jpg"))
            Assert.Equal(300, img.Width)
            Assert.Equal(600, img.Height)
        End Using
        Assert.Contains("TestPrinter", File.ReadAllText(InFolder("out", "part1.pdf")))
    End Sub
End Class
