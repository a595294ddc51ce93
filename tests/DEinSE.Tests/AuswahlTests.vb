Imports SolidEdgeFramework
Imports DEinSE

Public Class AuswahlTests
    Inherits HostTest

    ''' <summary>
    ''' Builds a .stp output with empty trigger and target settings. Each "Name=True" string in uses
    ''' becomes one usage entry; with no strings, Usage stays Nothing rather than an empty array.
    ''' </summary>
    Private Shared Function Out(ident As String, active As Boolean, ParamArray uses As String()) As SaveAsFile3D
        ' uses: "Name=True" pairs
        Return New SaveAsFile3D With {.Ident = ident, .Extension = ".stp", .Active = active, .AutoGenerate = New AutoGenerate, .Target = New Target,
            .Usage = If(uses.Length = 0, Nothing, uses.Select(Function(u) New UsageValue With {.Id = u.Split("="c)(0), .Use = CBool(u.Split("="c)(1))}).ToArray())}
    End Function

    ''' <summary>
    ''' Lists each entry of the form's first CheckedListBox with its tick, in list order, for
    ''' example "a=True b=False".
    ''' </summary>
    Private Shared Function Ticks(f As Form) As String
        Dim box = f.Controls.OfType(Of CheckedListBox).First()
        Return String.Join(" ", Enumerable.Range(0, box.Items.Count).Select(Function(i) box.Items(i).ToString() & "=" & box.GetItemChecked(i).ToString()))
    End Function

    ''' <summary>
    ''' Searches the whole control tree for the named button, so nesting inside panels does not
    ''' matter, and then clicks it.
    ''' </summary>
    Private Shared Sub Click(f As Form, button As String)
        DirectCast(f.Controls.Find(button, True).First(), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Sorts the entries by name, so the expected strings do not depend on the order in which the
    ''' dialog wrote them.
    ''' </summary>
    Private Shared Function Usage(o As SaveAsFile3D) As String
        Return String.Join(" ", o.Usage.OrderBy(Function(u) u.Id).Select(Function(u) u.Id & "=" & u.Use.ToString()))
    End Function

    <Fact>
    Public Sub AuswaehlenTicksOutputsPerNameAndOkWritesThem()
        WriteConfig(New Config With {.Part = New ConfigPart With {.SaveAsFile3D = {Out("a", True, "Default=True"), Out("b", False, "Default=False", "Zwei=True"), Out("c", True)}}})
        Open(New SolidEdgeDocument(Win(Folder, "part1.par"), DocumentTypeConstants.igPartDocument))
        Dim shown As New List(Of String)
        Using a As New Answers(Answers.Dialog(Of AuswahlForm)(
            Sub(f)
                ' The first snapshot holds the names on offer and the ticks for the name shown on
                ' opening, Default.
                shown.Add(String.Join(",", f.SelectionNameBox.Items.Cast(Of String)) & ": " & Ticks(f))
                f.SelectionNameBox.SelectedItem = "Zwei"
                shown.Add(Ticks(f))
                ' Unticks a under Zwei before OK, so a ends with Zwei=False while its Default
                ' entry stays True.
                f.Controls.OfType(Of CheckedListBox).First().SetItemChecked(0, False)
                Click(f, "BtnOK")
            End Sub, DialogResult.OK))
            Press(DEinSEModul.Commands.waehlen)
        End Using
        ' c has no usage and counts as Default; without an entry for a name an output shows its Active flag.
        Assert.Equal({"Default,Zwei: a=True b=False c=True", "a=True b=True c=True"}, shown)
        Dim outputs = ReadBack().Part.SaveAsFile3D
        ' c had no entries at all and comes back with both names, written from the ticks it was
        ' shown.
        Assert.Equal({"Default=True Zwei=False", "Default=False Zwei=True", "Default=True Zwei=True"}, outputs.Select(AddressOf Usage))
    End Sub

    <Fact>
    Public Sub DefaultIsShownAndTickedEvenWhenAnotherNameSortsFirst()
        ' Alt sorts ahead of Default, yet the dialog opens on Default, where a is shown unticked
        ' because of its Default=False entry.
        WriteConfig(New Config With {.Part = New ConfigPart With {.SaveAsFile3D = {Out("a", True, "Alt=True", "Default=False")}}})
        Open(New SolidEdgeDocument(Win(Folder, "part1.par"), DocumentTypeConstants.igPartDocument))
        Dim shown As String = Nothing
        Using a As New Answers(Answers.Dialog(Of AuswahlForm)(
            Sub(f)
                shown = f.SelectionNameBox.Text & ": " & Ticks(f)
                f.Controls.OfType(Of CheckedListBox).First().SetItemChecked(0, True)
                Click(f, "BtnOK")
            End Sub, DialogResult.OK))
            Press(DEinSEModul.Commands.waehlen)
        End Using
        Assert.Equal("Default: a=False", shown)
        ' Ticking a under Default changes only that entry; Alt keeps its value.
        Assert.Equal("Alt=True Default=True", Usage(ReadBack().Part.SaveAsFile3D(0)))
    End Sub

    <Fact>
    Public Sub NamesAreAddedAndRemovedButDefaultStaysAndCancelWritesNothing()
        ' A draft output that names Zwei: removing Zwei in the part dialog must leave the draft
        ' section untouched.
        Dim draft = New SaveAsFile2D With {.Ident = "d", .Extension = ".dxf", .Active = True, .Usage = {New UsageValue With {.Id = "Zwei", .Use = True}}}
        WriteConfig(New Config With {.Part = New ConfigPart With {.SaveAsFile3D = {Out("a", True, "Default=True", "Zwei=False"), Out("b", False, "Zwei=True")}},
                                     .Draft = New ConfigDraft With {.SaveAsFile2D = {draft}}})
        ' Keeps the file as written, to compare against after the aborted run.
        Dim before = File.ReadAllText(InFolder("DEinSE.xml"))
        Open(New SolidEdgeDocument(Win(Folder, "part1.par"), DocumentTypeConstants.igPartDocument))
        Dim shown As New List(Of String)
        ' Both runs make the same edits: remove Zwei, try to remove Default (it stays), then type
        ' Neu and add it.
        Dim act = Sub(f As AuswahlForm)
                      f.SelectionNameBox.SelectedItem = "Zwei"
                      Click(f, "BtnMinus")
                      f.SelectionNameBox.SelectedItem = "Default"
                      Click(f, "BtnMinus")
                      f.SelectionNameBox.SelectedIndex = -1
                      f.SelectionNameBox.Text = "Neu"
                      Click(f, "BtnPlus")
                      shown.Add(String.Join(",", f.SelectionNameBox.Items.Cast(Of String)) & ": " & f.SelectionNameBox.Text & " " & Ticks(f))
                  End Sub
        ' The first dialog closes with Abort and the second with OK; the assertion between the two
        ' presses checks that Abort writes nothing.
        Using a As New Answers(Answers.Dialog(Of AuswahlForm)(Sub(f) act(f), DialogResult.Abort),
                               Answers.Dialog(Of AuswahlForm)(Sub(f) act(f), DialogResult.OK))
            Press(DEinSEModul.Commands.waehlen)
            Assert.Equal(before, File.ReadAllText(InFolder("DEinSE.xml")))
            Press(DEinSEModul.Commands.waehlen)
        End Using
        ' A new name shows each output's Active flag.
        Assert.Equal("Default,Neu: Neu a=True b=False", shown(1))
        Dim c = ReadBack()
        ' a is active and gets Neu=True. b is inactive and gets Neu=False, and also Default=False
        ' although it had no Default entry. Zwei is gone from both.
        Assert.Equal({"Default=True Neu=True", "Default=False Neu=False"}, c.Part.SaveAsFile3D.Select(AddressOf Usage))
        Assert.Equal("Zwei", c.Draft.SaveAsFile2D(0).Usage.Single().Id)
    End Sub
End Class
