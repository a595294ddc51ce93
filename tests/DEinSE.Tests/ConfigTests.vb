Imports DEinSE
Imports <xmlns="http://tempuri.org/GlobalConfig.xsd">

''' <summary>The configuration file DEinSE.xml: its folder, writing, reading and the old format.</summary>
Public Class ConfigTests
    Inherits HostTest

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub AConfigWithEverySectionAndOutputKindReadsBackAsWritten(values As Boolean)
        ' Without values every attribute holds its default, which the writer leaves out.
        Dim c = Filled(Of Config)(values)
        ' The theory runs once with every attribute set and once with all defaults, so both the
        ' written and the omitted attributes must read back equal.
        WriteConfig(c)
        AssertSameValues(c, ReadBack())
    End Sub

    ''' <summary>An old output: a target kind, an old file-name choice, draft options for a draft.</summary>
    Private Shared Function Old(kind As String, draft As Boolean, target As XElement, filename As String, attributes As XElement) As XElement
        ' The element name is an expanded XName string of the form "{namespace}local", so the old
        ' kind names land in the configuration namespace, while the children take that namespace
        ' from the Imports. The attributes element passed in carries an xmlns declaration from
        ' that import, which is why its attributes are copied without namespace declarations.
        Dim e = <<%= "{http://tempuri.org/GlobalConfig.xsd}" & kind %>>
                    <Target FilenameFrom=<%= filename %>><%= target %></Target>
                    <AutoGenerate OnClose="true" OnSave="false" FFreleased="true"/>
                    <Ident><%= kind %></Ident>
                    <Active>true</Active>
                </>
        e.Add(attributes.Attributes().Where(Function(x) Not x.IsNamespaceDeclaration))
        ' Only draft sections get DraftOptions, here with Blatt2 and OnlyIfUptodate.
        If draft Then e.Add(<DraftOptions OnlyIfUptodate="true" Blatt="Blatt2"/>)
        Return e
    End Function

    Private Shared Function OldSection(name As String) As XElement
        Dim draft = name = "Draft"
        ' One old section holds one output of each kind, each with a different target and
        ' file-name choice: Current with a subdir, Fixed with a folder, and Structured with source
        ' and target roots.
        Return <<%= "{http://tempuri.org/GlobalConfig.xsd}" & name %>>
                   <%= Old("Export", draft, <Current subdir="sub"/>, "Dokumentnr-Revision-Titel", <a extension=".stp"/>) %>
                   <%= Old("SaveAsPicture", draft, <Fixed directory="C:\out"/>, "Dateiname_Artikelnr._Projekt_Titel",
                           <a extension=".jpg" width="640" height="-1" dpi="150" black="true" format="A3"/>) %>
                   <%= Old("Printer", draft, <Structured sourceroot="C:\cad" targetroot="D:\pdf"/>, "Zeichnungsnummer",
                           <a extension=".pdf" printername="PDF" format="A4" black="true"/>) %>
               </>
    End Function

    <Fact>
    Public Sub AnOldFileIsConvertedWithItsTargetsAndFileNamePatterns()
        Dim old = <DEinSEGlobalConfig><Global/></DEinSEGlobalConfig>
        ' There is no Weldment section, so the converted configuration must leave Weldment null.
        For Each s In {"Draft", "Part", "Assembly", "Sheetmetal"} : old.Add(OldSection(s)) : Next
        old.Save(InFolder("DEinSE.xml"))

        ' OnSave="false" in the old file converts to an unset OnSave. The old file-name choices
        ' become placeholder patterns, and "Zeichnungsnummer" becomes an empty pattern.
        Dim auto = New AutoGenerate With {.OnClose = True, .FFreleased = True}
        Dim current = New Target With {.Current = New TargetCurrent With {.Subdir = "sub"}, .FilenameFrom = "<Dokumentnummer>-<Revision>-<Titel>"}
        Dim fixed = New Target With {.Fixed = New TargetFixed With {.Directory = "C:\out"}, .FilenameFrom = "<Dateiname>_<Artikelnummer>_<Projektname>_<Titel>"}
        Dim structured = New Target With {.Structured = New TargetStructured With {.Sourceroot = "C:\cad", .Targetroot = "D:\pdf"}, .FilenameFrom = ""}
        Dim options = New DraftOptions With {.OnlyIfUptodate = True, .Blatt = "Blatt2"}
        ' Picture width and height survive only in the 3D sections and the paper format only in
        ' the draft section; exports get an empty ConfigurationFile.
        Dim part = New ConfigPart With {
            .SaveAsFile3D = {New SaveAsFile3D With {.Ident = "Export", .Active = True, .Extension = ".stp", .ConfigurationFile = "", .AutoGenerate = auto, .Target = current}},
            .SaveAsPicture3D = {New SaveAsPicture3D With {.Ident = "SaveAsPicture", .Active = True, .Extension = ".jpg", .Width = 640, .Height = -1, .DPI = 150, .Black = True, .AutoGenerate = auto, .Target = fixed}},
            .PrintToFile3D = {New PrintToFile3D With {.Ident = "Printer", .Active = True, .Extension = ".pdf", .Printername = "PDF", .Format = FormatEnum.A4, .Black = True, .AutoGenerate = auto, .Target = structured}}}
        Dim draft = New ConfigDraft With {
            .SaveAsFile2D = {New SaveAsFile2D With {.Ident = "Export", .Active = True, .Extension = ".stp", .ConfigurationFile = "", .AutoGenerate = auto, .Target = current, .DraftOptions = options}},
            .SaveAsPicture2D = {New SaveAsPicture2D With {.Ident = "SaveAsPicture", .Active = True, .Extension = ".jpg", .DPI = 150, .Black = True, .Format = FormatEnum.A3, .AutoGenerate = auto, .Target = fixed, .DraftOptions = options}},
            .PrintToFile2D = {New PrintToFile2D With {.Ident = "Printer", .Active = True, .Extension = ".pdf", .Printername = "PDF", .Format = FormatEnum.A4, .Black = True, .AutoGenerate = auto, .Target = structured, .DraftOptions = options}}}

        Dim c = ReadBack()
        ' Part, Assembly and Sheetmetal all convert to the same values, so each is compared
        ' against the one ConfigPart.
        AssertSameValues(part, c.Part, "Part")
        AssertSameValues(part, c.Assembly, "Assembly")
        AssertSameValues(part, c.Sheetmetal, "Sheetmetal")
        AssertSameValues(draft, c.Draft, "Draft")
        Assert.Null(c.Weldment)
    End Sub

    <Theory>
    <InlineData("not a configuration")>
    <InlineData("<Config xmlns=""http://tempuri.org/Other.xsd""/>")>
    <InlineData("<DEinSEGlobalConfig xmlns=""http://tempuri.org/GlobalConfig.xsd""><Part><Export extension="".stp""/></Part></DEinSEGlobalConfig>")>
    Public Sub AnUnreadableFileGivesTheDefaultConfig(content As String)
        ' The last is an old file whose output lacks its target and options: its conversion fails.
        File.WriteAllText(InFolder("DEinSE.xml"), content)
        ' Each unreadable content reads back as a fresh Config instead of failing.
        AssertSameValues(New Config, ReadBack())
    End Sub

    ''' <summary>Answers the folder dialog with the folder, as a user choosing it (Mono shows it as a form whose owner is the dialog).</summary>
    Private Shared Function ChooseFolder(folder As String) As Func(Of Form, Boolean)
        Return Function(f As Form)
                   ' The folder dialog is recognised through the private field "owner" of the
                   ' shown form. Any other form, or a form without that field, is answered False
                   ' and left alone.
                   Dim owner = f.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                   If owner Is Nothing OrElse Not TypeOf owner.GetValue(f) Is FolderBrowserDialog Then Return False
                   DirectCast(owner.GetValue(f), FolderBrowserDialog).SelectedPath = folder
                   ' Clicks the accept button, so the dialog closes as if the user confirmed the
                   ' path just set.
                   f.AcceptButton.PerformClick()
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub TheFolderIsAskedOnceAndRemembered()
        ' Clears the remembered folder, so that ReadConfig has to ask for it.
        DEinSEModul.SetIniOrdner("")
        DEinSEModul.ConfigFileName = "test.xml"
        WriteConfig(New Config With {.Part = New ConfigPart With {.SaveAsFile3D = {New SaveAsFile3D With {.Ident = "step"}}}})
        Using a As New Answers(ChooseFolder(Folder))
            Assert.Equal("step", DEinSEModul.ReadConfig().Part.SaveAsFile3D(0).Ident)
            ' AllUsed shows that the folder dialog really came up and was answered.
            Assert.True(a.AllUsed)
        End Using
        Assert.Equal(Folder, DEinSEModul.GetIniOrdner())

        ' The next start of the add-in reads from the remembered folder without asking.
        DEinSEModul.ConfigFileName = "test.xml"
        Using a As New Answers()
            Assert.Equal("step", DEinSEModul.ReadConfig().Part.SaveAsFile3D(0).Ident)
            ' Seen stays empty: no dialog or message box appeared on the second read.
            Assert.Empty(a.Seen)
        End Using
    End Sub
End Class
