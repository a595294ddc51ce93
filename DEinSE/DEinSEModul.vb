Imports System.IO
Imports System.Runtime.InteropServices
Imports SolidEdgeConstants
Imports Microsoft.Win32

''' <summary>
''' Modul von DEinSE
''' </summary>
Friend Module DEinSEModul
    Public Const AppVersion As String = "5.7.0.0"
    Public Const Company As String = "BraleVo"
    Public Const AppName As String = "DEinSE"
    Public configPath As String

    ''' <summary>
    ''' Globale One and only GUID einer Applikation
    ''' </summary>
    Public Const PrgGuid As String = "1d30a133-f004-4e94-8d39-26f27d526245"

    ''' <summary>
    ''' Standard-Wert für DokumentTypen
    ''' </summary>
    Public Const Startwert As String = "Default"

    ''' <summary>
    ''' ReadConfig treats this placeholder value as "no configuration file chosen yet".
    ''' </summary>
    Public ConfigFileName As String = "test.xml"

    Public DEinSELogFile As TextWriterTraceListener
    Friend trans As TranslationClass
    Friend SEApp As SolidEdgeFramework.Application
    Friend SEVersion As Integer
    Friend AppPath, Design As String
    Friend btn As SolidEdgeFramework.CommandBarButton

    Friend Function GetIniOrdner() As String
        Dim key As RegistryKey
        Dim IniOrdner As String
        ' CreateSubKey opens the key or creates it when absent, so reading does not fail on a
        ' fresh profile. A missing value reads as an empty string.
        key = Registry.CurrentUser.CreateSubKey("Software\BraleVo\DEinSE")
        IniOrdner = CStr(key.GetValue("IniOrdner", ""))
        key.Close()
        Return IniOrdner
    End Function

    Friend Sub SetIniOrdner(ByVal IniOrdner As String)
        Dim key As RegistryKey
        key = Registry.CurrentUser.CreateSubKey("Software\BraleVo\DEinSE")
        key.SetValue("IniOrdner", IniOrdner)
        key.Close()
    End Sub

    Friend Function ReadConfig() As Config
        ' The placeholder name "test.xml" counts as unset, so the folder lookup runs on the first
        ' call and again whenever the remembered file no longer exists.
        If ConfigFileName = "test.xml" Or Not System.IO.File.Exists(ConfigFileName) Then
            Dim IniOrdner As String = GetIniOrdner()
            ' An empty registry value means no folder has been chosen yet. Only then is the user
            ' asked, and the answer is stored so later calls skip the dialog.
            If IniOrdner = "" Then
                Dim currentAssembly As System.Reflection.Assembly
                currentAssembly = System.Reflection.Assembly.GetExecutingAssembly()
                Dim fbDialog As New System.Windows.Forms.FolderBrowserDialog()
                fbDialog.Description = "Verzeichnis der Konfigurationsdatei"
                fbDialog.SelectedPath = System.IO.Path.GetDirectoryName(currentAssembly.Location)
                Dim res As System.Windows.Forms.DialogResult = fbDialog.ShowDialog()
                If res = System.Windows.Forms.DialogResult.OK Then
                    IniOrdner = fbDialog.SelectedPath
                Else
                    ' Cancelling the dialog falls back to the add-in's own folder. That folder is
                    ' remembered too, so the user is not asked again.
                    IniOrdner = System.IO.Path.GetDirectoryName(currentAssembly.Location)
                End If
                SetIniOrdner(IniOrdner)
            End If
            ' Only the folder can be chosen; the file name inside it is fixed.
            ConfigFileName = IniOrdner + "\DEinSE.xml"
        End If

        ' If the file is still missing, a new Config is returned instead of raising an error, so
        ' callers always receive an object.
        If System.IO.File.Exists(ConfigFileName) Then
            Dim configReader As ConfigReader = New ConfigReader()
            Return configReader.Read(ConfigFileName)
        Else
            Return New Config()
        End If
    End Function

    ''' <summary>
    ''' Collects the distinct usage names of all export variants configured for one document type.
    ''' The ordinary and synchronous variants of a type share one config section. A null config, a
    ''' missing section or an unhandled document type gives an empty list.
    ''' </summary>
    Friend Function GetSelectionNameListOfEnvironment(ByVal environment As SolidEdgeConstants.DocumentTypeConstants, ByVal config As Config) As List(Of String)
        Dim result As New List(Of String)

        If config IsNot Nothing Then
            Select Case environment
                Case DocumentTypeConstants.igPartDocument, _
                     DocumentTypeConstants.igSyncPartDocument
                    If config.Part IsNot Nothing Then
                        If config.Part.SaveAsFile3D IsNot Nothing Then
                            For Each saveAsFile As SaveAsFile3D In config.Part.SaveAsFile3D
                                GetSelectionNameListForCreationType(result, saveAsFile.Usage)
                            Next
                        End If
                        If config.Part.SaveAsPicture3D IsNot Nothing Then
                            For Each saveAsPicture As SaveAsPicture3D In config.Part.SaveAsPicture3D
                                GetSelectionNameListForCreationType(result, saveAsPicture.Usage)
                            Next
                        End If
                        If config.Part.PrintToFile3D IsNot Nothing Then
                            For Each PrintToFile As PrintToFile3D In config.Part.PrintToFile3D
                                ' Print entries without a printer name add no names to the list.
                                If PrintToFile.Printername.Length > 0 Then
                                    GetSelectionNameListForCreationType(result, PrintToFile.Usage)
                                End If
                            Next
                        End If
                    End If
                Case DocumentTypeConstants.igWeldmentDocument, _
                     DocumentTypeConstants.igWeldmentAssemblyDocument
                    If config.Weldment IsNot Nothing Then
                        If config.Weldment.SaveAsFile3D IsNot Nothing Then
                            For Each saveAsFile As SaveAsFile3D In config.Weldment.SaveAsFile3D
                                GetSelectionNameListForCreationType(result, saveAsFile.Usage)
                            Next
                        End If
                        If config.Weldment.SaveAsPicture3D IsNot Nothing Then
                            For Each saveAsPicture As SaveAsPicture3D In config.Weldment.SaveAsPicture3D
                                GetSelectionNameListForCreationType(result, saveAsPicture.Usage)
                            Next
                        End If
                        If config.Weldment.PrintToFile3D IsNot Nothing Then
                            For Each printToFile As PrintToFile3D In config.Weldment.PrintToFile3D
                                If printToFile.Printername.Length > 0 Then
                                    GetSelectionNameListForCreationType(result, printToFile.Usage)
                                End If
                            Next
                        End If
                    End If
                Case DocumentTypeConstants.igSheetMetalDocument, _
                     DocumentTypeConstants.igSyncSheetMetalDocument
                    If config.Sheetmetal IsNot Nothing Then
                        If config.Sheetmetal.SaveAsFile3D IsNot Nothing Then
                            For Each saveAsFile As SaveAsFile3D In config.Sheetmetal.SaveAsFile3D
                                GetSelectionNameListForCreationType(result, saveAsFile.Usage)
                            Next
                        End If
                        If config.Sheetmetal.SaveAsPicture3D IsNot Nothing Then
                            For Each saveAsPicture As SaveAsPicture3D In config.Sheetmetal.SaveAsPicture3D
                                GetSelectionNameListForCreationType(result, saveAsPicture.Usage)
                            Next
                        End If
                        If config.Sheetmetal.PrintToFile3D IsNot Nothing Then
                            For Each printToFile As PrintToFile3D In config.Sheetmetal.PrintToFile3D
                                If printToFile.Printername.Length > 0 Then
                                    GetSelectionNameListForCreationType(result, printToFile.Usage)
                                End If
                            Next
                        End If
                    End If
                Case DocumentTypeConstants.igAssemblyDocument, _
                     DocumentTypeConstants.igSyncAssemblyDocument
                    If config.Assembly IsNot Nothing Then
                        If config.Assembly.SaveAsFile3D IsNot Nothing Then
                            For Each saveAsFile As SaveAsFile3D In config.Assembly.SaveAsFile3D
                                GetSelectionNameListForCreationType(result, saveAsFile.Usage)
                            Next
                        End If
                        If config.Assembly.SaveAsPicture3D IsNot Nothing Then
                            For Each saveAsPicture As SaveAsPicture3D In config.Assembly.SaveAsPicture3D
                                GetSelectionNameListForCreationType(result, saveAsPicture.Usage)
                            Next
                        End If
                        If config.Assembly.PrintToFile3D IsNot Nothing Then
                            For Each printToFile As PrintToFile3D In config.Assembly.PrintToFile3D
                                If printToFile.Printername.Length > 0 Then
                                    GetSelectionNameListForCreationType(result, printToFile.Usage)
                                End If
                            Next
                        End If
                    End If
                Case DocumentTypeConstants.igDraftDocument
                    If config.Draft IsNot Nothing Then
                        If config.Draft.SaveAsFile2D IsNot Nothing Then
                            For Each saveAsFile As SaveAsFile2D In config.Draft.SaveAsFile2D
                                GetSelectionNameListForCreationType(result, saveAsFile.Usage)
                            Next
                        End If
                        If config.Draft.SaveAsPicture2D IsNot Nothing Then
                            For Each saveAsPicture As SaveAsPicture2D In config.Draft.SaveAsPicture2D
                                GetSelectionNameListForCreationType(result, saveAsPicture.Usage)
                            Next
                        End If
                        If config.Draft.PrintToFile2D IsNot Nothing Then
                            For Each printToFile As PrintToFile2D In config.Draft.PrintToFile2D
                                If printToFile.Printername.Length > 0 Then
                                    GetSelectionNameListForCreationType(result, printToFile.Usage)
                                End If
                            Next
                        End If
                    End If
            End Select
        End If

        ' Sorting makes the order independent of the order of the entries in the file.
        result.Sort()

        Return result
    End Function

    ''' <summary>
    ''' An entry without a usage list is offered under Startwert, and names already in the list are
    ''' skipped. For example, usages {"B","A"} and {"B"} plus one entry without usage give
    ''' "A","B","Default" after sorting.
    ''' </summary>
    Private Sub GetSelectionNameListForCreationType(ByVal result As List(Of String), ByVal usage() As UsageValue)
        If usage Is Nothing Then
            If Not result.Contains(Startwert) Then
                result.Add(Startwert)
            End If
        Else
            For Each usageValue As UsageValue In usage
                If Not result.Contains(usageValue.Id) Then
                    result.Add(usageValue.Id)
                End If
            Next
        End If
    End Sub

    Friend Sub GetDesignFromRegistry()
        Dim Key As RegistryKey
        Key = Registry.CurrentUser
        Try
            ' Any failure while opening the key or reading the value falls back to "100", the same
            ' as an absent value.
            Using Software As RegistryKey = Key.CreateSubKey("Software"), Firma As RegistryKey = Software.CreateSubKey(Company), Anwendung As RegistryKey = Firma.CreateSubKey(AppName)
                Design = Anwendung.GetValue("Design", "100").ToString()
            End Using
        Catch e As Exception
            Design = "100"
        End Try
        Key = Nothing
    End Sub

    Friend Function WaitForFile(ByVal OutputFileName As String, ByVal max As TimeSpan) As Boolean
        Dim start As DateTime = DateTime.Now
        ' Polls every 100 ms until the file exists or max has elapsed since start. DoEvents keeps
        ' the host's UI responsive while waiting.
        While Not File.Exists(OutputFileName) AndAlso Not DateTime.Now.Subtract(start).CompareTo(max) >= 0
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(100)
        End While
        Return File.Exists(OutputFileName)
    End Function

    Public Sub Msg(ByVal msg As String)
        ' Debug output is only produced in builds with DEBUG defined. Flushing after each line
        ' hands the entry to the listeners at once.
        Debug.WriteLine(Now() & " Msg: " & msg)
        Debug.Flush()
    End Sub

    Public Sub Err(ByVal msg As String)
        Debug.WriteLine(Now() & " Err: " & msg)
        Debug.Flush()
    End Sub

    ''' <summary>
    ''' Orientation constants of the old printer object: portrait 1, landscape 2.
    ''' </summary>
    Public Const vbPRORPortrait As Integer = 1
    Public Const vbPRORLandscape As Integer = 2

    ''' <summary>
    ''' Whether the selection Auswahl makes an output: its usage entry for that name, or its Active
    ''' flag when it has none. An inactive output (a print output without a printer) is never made.
    ''' </summary>
    Friend Function Verwendet(ByVal Usage() As UsageValue, ByVal Active As Boolean, ByVal Auswahl As String) As Boolean
        If Usage IsNot Nothing Then
            For Each u As UsageValue In Usage
                If Auswahl.Equals(u.Id) Then Return Active And u.Use
            Next
        End If
        Return Active
    End Function

    ''' <summary>
    ''' Whether an output is made now: never when inactive; after a save only with OnSave, before a
    ''' close only with OnClose, on the button always. With FFreleased or FFfixed set, only while the
    ''' document's status is released or fixed (baselined).
    ''' </summary>
    Friend Function DoIt(ByVal Active As Boolean, ByVal OnSave As Boolean, ByVal OnClose As Boolean, ByVal SEDoc As SolidEdgeFramework.SolidEdgeDocument,
                         ByVal FFreleased As Boolean, ByVal FFfixed As Boolean, ByVal CT As CallTyp) As Boolean
        If Not Active Then Return False
        If CT = CallTyp.save And Not OnSave Then Return False
        If CT = CallTyp.close And Not OnClose Then Return False
        If FFreleased Or FFfixed Then
            Dim Status As DocumentStatus = SEDoc.SummaryInfo.Status
            Return (FFreleased And Status = DocumentStatus.igStatusReleased) Or (FFfixed And Status = DocumentStatus.igStatusBaselined)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Replaces the placeholders that TargetControl offers, in German and in the user's language,
    ''' with the document's values. &lt;DeleteOldRevisions&gt; is dropped.
    ''' </summary>
    Private Function Platzhalter(ByVal Text As String, ByVal SEDoc As SolidEdgeFramework.SolidEdgeDocument, ByVal Revision As String) As String
        If Text Is Nothing Then Return ""
        Dim Dateiname As String = SEDoc.FullName.Substring(SEDoc.FullName.LastIndexOf("\") + 1)
        If Dateiname.LastIndexOf(".") > 0 Then Dateiname = Dateiname.Substring(0, Dateiname.LastIndexOf("."))
        Dim OhneRevision As String = Dateiname
        If Revision.Length > 0 AndAlso OhneRevision.EndsWith(Revision) Then OhneRevision = OhneRevision.Substring(0, OhneRevision.Length - Revision.Length).TrimEnd("-"c, "_"c, " "c, "."c)
        With SEDoc.SummaryInfo
            ' The longer name first, so <Dateiname ohne Revision> is not taken for <Dateiname>.
            For Each Wert As String() In New String()() {
                    New String() {"66", "Dateiname ohne Revision", OhneRevision},
                    New String() {"61", "Dateiname", Dateiname},
                    New String() {"60", "Artikelnummer", .PartNumber},
                    New String() {"63", "Projektname", .ProjectName},
                    New String() {"64", "Dokumentnummer", .DocumentNumber},
                    New String() {"65", "Titel", .Title},
                    New String() {"62", "Revision", Revision}}
                Text = Text.Replace("<" & Wert(1) & ">", Wert(2))
                If trans IsNot Nothing Then Text = Text.Replace("<" & trans.late(CInt(Wert(0)), Wert(1)) & ">", Wert(2))
            Next
        End With
        Return Text.Replace("<DeleteOldRevisions>", "")
    End Function

    ''' <summary>
    ''' The output's full path: the target's folder, the name from FilenameFrom, _Blattname when
    ''' given, and the extension up to its first space (".pdf (3d)" makes a .pdf). Without a target
    ''' kind the folder is asked; cancelling gives "". With &lt;DeleteOldRevisions&gt; the files of
    ''' the same name made for other revisions are deleted.
    ''' </summary>
    Friend Function Ziel(ByVal SEDoc As SolidEdgeFramework.SolidEdgeDocument, ByVal Target As Target, ByVal Blattname As String, ByVal Extension As String) As String
        Dim DokOrdner As String = SEDoc.FullName.Substring(0, Math.Max(0, SEDoc.FullName.LastIndexOf("\")))
        Dim Revision As String = SEDoc.SummaryInfo.RevisionNumber
        Dim Ordner As String
        If Target.Current IsNot Nothing Then
            Ordner = DokOrdner & "\" & Platzhalter(Target.Current.Subdir, SEDoc, Revision).Trim("\"c)
        ElseIf Target.Fixed IsNot Nothing Then
            Ordner = Platzhalter(Target.Fixed.Directory, SEDoc, Revision)
        ElseIf Target.Structured IsNot Nothing Then
            Dim Relativ As String = ""
            Dim Quelle As String = Target.Structured.Sourceroot.TrimEnd("\"c)
            If DokOrdner.StartsWith(Quelle, StringComparison.OrdinalIgnoreCase) Then Relativ = DokOrdner.Substring(Quelle.Length)
            Ordner = Platzhalter(Target.Structured.Targetroot, SEDoc, Revision).TrimEnd("\"c) & Relativ
        Else
            Ordner = InputBox.InputPath(trans, trans.late(74, "Verzeichnis für die Ausgabe:"), True, "DEinSE " & trans.late(55, "Abfragen"), DokOrdner)
            If String.IsNullOrEmpty(Ordner) Then Return ""
        End If
        Ordner = Ordner.TrimEnd("\"c)

        Dim Anhang As String = If(String.IsNullOrEmpty(Blattname), "", "_" & Blattname) & Extension.Split(" "c)(0)
        Dim Muster As String = If(String.IsNullOrEmpty(Target.FilenameFrom), "<Dateiname>", Target.FilenameFrom)
        Dim Name As String = Platzhalter(Muster, SEDoc, Revision)

        If Muster.Contains("<DeleteOldRevisions>") AndAlso Directory.Exists(Ordner) Then
            ' Every file whose name differs from this one in the revision only.
            Dim Andere As String = Platzhalter(Muster, SEDoc, ChrW(1)).Replace(ChrW(1), "*") & Anhang
            For Each Alt As String In Directory.GetFiles(Ordner, Andere)
                If Not Path.GetFileName(Alt).Equals(Name & Anhang) Then File.Delete(Alt)
            Next
        End If
        Return Ordner & "\" & Name & Anhang
    End Function

    ''' <summary>
    ''' Clears the way for a new output: false for "" or when the old file cannot be deleted; else
    ''' deletes the old file, creates the folder and returns true.
    ''' </summary>
    Friend Function ZielLoeschenUndVerzeichnisAnlegen(ByVal Ziel As String) As Boolean
        If String.IsNullOrEmpty(Ziel) Then Return False
        Try
            If File.Exists(Ziel) Then File.Delete(Ziel)
            Directory.CreateDirectory(Ziel.Substring(0, Math.Max(0, Ziel.LastIndexOf("\"))))
        Catch ex As Exception
            Err("Target not cleared " & Ziel & ": " & ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Records a made file in the document's properties, under DEinSE and the file's name.
    ''' </summary>
    Friend Sub zusDokuEintragen(ByVal Ziel As String, ByVal SEDoc As SolidEdgeFramework.SolidEdgeDocument, ByVal CT As CallTyp)
        SEDoc.CustomProperties("DEinSE " & Ziel.Substring(Ziel.LastIndexOf("\") + 1)) = Ziel
        Msg("made by " & CT.ToString & ": " & Ziel)
    End Sub

    ''' <summary>
    ''' Paper data of a sheet: orientation (vbPRORPortrait or vbPRORLandscape), size 0 to 4 for A0 to
    ''' A4, width and height in inches and the sheet's name.
    ''' </summary>
    Friend Structure Blatt
        Dim Orientation As Integer
        Dim BlattSize As Integer
        Dim inchWidth As Double
        Dim inchHeight As Double
        Dim Blattname As String
    End Structure

    ''' <summary>
    ''' Long sides of A0 to A4 in mm, each followed by its short side.
    ''' </summary>
    Private ReadOnly DINSeite() As Double = {1189, 841, 594, 420, 297, 210}

    ''' <summary>
    ''' Sets the size of an A0 to A4 format in inches by the orientation; SE keeps the sheet's own size.
    ''' </summary>
    Friend Function DINFormatNachInch(ByVal B As Blatt, ByVal Format As FormatEnum) As Blatt
        If Format = FormatEnum.SE Then Return B
        B.BlattSize = CInt(Format) - CInt(FormatEnum.A0)
        Dim Lang As Double = DINSeite(B.BlattSize) / 25.4
        Dim Kurz As Double = DINSeite(B.BlattSize + 1) / 25.4
        If B.Orientation = vbPRORPortrait Then
            B.inchWidth = Kurz
            B.inchHeight = Lang
        Else
            B.inchWidth = Lang
            B.inchHeight = Kurz
        End If
        Return B
    End Function

    ''' <summary>
    ''' The active sheet's data; its size is the smallest A format that holds it, or Format's size.
    ''' </summary>
    Friend Function DasBlatt(ByVal SEDFTDoc As SolidEdgeDraft.DraftDocument, ByVal BlattName As String, ByVal Format As FormatEnum) As Blatt
        Dim B As Blatt
        Dim Sheet As SolidEdgeDraft.Sheet = SEDFTDoc.ActiveSheet
        B.Blattname = Sheet.Name
        B.inchWidth = Sheet.SheetSetup.SheetWidth / 0.0254
        B.inchHeight = Sheet.SheetSetup.SheetHeight / 0.0254
        B.Orientation = If(B.inchWidth >= B.inchHeight, vbPRORLandscape, vbPRORPortrait)
        Dim LangMM As Double = Math.Max(B.inchWidth, B.inchHeight) * 25.4
        For Groesse As Integer = 4 To 0 Step -1
            B.BlattSize = Groesse
            If LangMM <= DINSeite(Groesse) + 1 Then Exit For
        Next
        Return DINFormatNachInch(B, Format)
    End Function

    ''' <summary>
    ''' The printer's paper-size number for A0 to A4 (BlattSize 0 to 4); 0 when it has none or is
    ''' not installed.
    ''' </summary>
    Friend Function FormatKonstante(ByVal Printername As String, ByVal BlattSize As Integer) As Integer
        If Not System.Drawing.Printing.PrinterSettings.InstalledPrinters.Cast(Of String).Contains(Printername) Then Return 0
        Dim Drucker As New System.Drawing.Printing.PrinterSettings With {.PrinterName = Printername}
        For Each Papier As System.Drawing.Printing.PaperSize In Drucker.PaperSizes
            If Papier.PaperName.StartsWith("A" & BlattSize) Then Return Papier.RawKind
        Next
        Return 0
    End Function

    ''' <summary>
    ''' True, unless OnlyIfUptodate is set and a drawing view of the sheet concerned (the named one,
    ''' else the active one) is out of date.
    ''' </summary>
    Friend Function DFTRaus(ByVal SEDFTDoc As SolidEdgeDraft.DraftDocument, ByVal OnlyIfUptodate As Boolean, ByVal BlattName As String) As Boolean
        If Not OnlyIfUptodate Then Return True
        Dim Sheet As SolidEdgeDraft.Sheet = SEDFTDoc.ActiveSheet
        For i As Integer = 1 To SEDFTDoc.Sheets.Count
            If Not String.IsNullOrEmpty(BlattName) AndAlso SEDFTDoc.Sheets.Item(i).Name.ToLower.Equals(BlattName.ToLower) Then Sheet = SEDFTDoc.Sheets.Item(i)
        Next
        For i As Integer = 1 To Sheet.DrawingViews.Count
            If Not Sheet.DrawingViews.Item(i).IsUpToDate Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' The active sheet window and what PrepareSheetWindow changes in it.
    ''' </summary>
    Friend Structure MySheetWindow
        Dim Window As SolidEdgeDraft.SheetWindow
        Dim Sheet As SolidEdgeDraft.Sheet
        Dim ZoomLevel As Double
    End Structure

    ''' <summary>
    ''' Shows the sheet in the active sheet window, fitted; ResetSheetWindow puts the window back.
    ''' </summary>
    Friend Function PrepareSheetWindow(ByVal SEDFTDoc As SolidEdgeDraft.DraftDocument, ByVal Sheet As SolidEdgeDraft.Sheet, ByVal inchWidth As Double, ByVal inchHeight As Double) As MySheetWindow
        Dim w As MySheetWindow
        w.Window = SEApp.ActiveWindow
        w.Sheet = w.Window.ActiveSheet
        w.ZoomLevel = w.Window.ZoomLevel
        w.Window.ActiveSheet = Sheet
        w.Window.Fit()
        Return w
    End Function

    Friend Sub ResetSheetWindow(ByVal w As MySheetWindow)
        w.Window.ActiveSheet = w.Sheet
        w.Window.ZoomLevel = w.ZoomLevel
    End Sub

    ''' <summary>
    ''' Enum für Applikationskommandos
    ''' </summary>
    Friend Enum Commands
        erzeugen
        waehlen
        konfigurieren
        about
    End Enum

    ''' <summary>
    ''' Enum für den Aufruf über den Button oder das Ereignis save
    ''' </summary>
    Friend Enum CallTyp
        button
        save
        close
    End Enum
End Module

''' <summary>
''' The settings of the installed printers.
''' </summary>
Friend Class Win32PrinterSettings
    ''' <summary>
    ''' The printer's driver name, as Windows keeps it in the registry; "" when it is unknown.
    ''' </summary>
    Friend Function DeviceName(ByVal Printername As String) As String
        Dim Key As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Print\Printers\" & Printername, False)
        If Key Is Nothing Then Return ""
        Dim Treiber As String = CStr(Key.GetValue("Printer Driver", ""))
        Key.Close()
        Return Treiber
    End Function
End Class
