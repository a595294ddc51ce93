Imports Microsoft.Win32
Imports SolidEdgeFramework

''' <summary>
''' Dialog form that edits one SaveAsFile2D export setting for draft documents. Data fills the
''' controls from a setting and reads them back. The extension chosen in CbExtension decides which
''' group of options is active: configuration file for .igs, .dwg and .dxf; format, black/white and
''' DPI for the rest.
''' </summary>
Friend Class DFTOutSave
    ''' <summary>
    ''' _active and _usage have no control on the form. The Data setter stores them and the getter
    ''' returns them unchanged, so editing keeps their values.
    ''' </summary>
    Dim _active As Boolean
    Dim _usage() As UsageValue
    ''' <summary>
    ''' Each Get builds a fresh SaveAsFile2D from the current control values. Set with Nothing
    ''' leaves every control as it was.
    ''' </summary>
    Public Property Data() As SaveAsFile2D
        Get
            Dim ret As New Global.DEinSE.SaveAsFile2D
            ret.Ident = TbIdent.Text
            ret.AutoGenerate = AutogenerateControl1.Data
            ret.DraftOptions = DraftOptionsControl1.Data
            ret.Target = TargetControl1.Data
            ret.ConfigurationFile = FileControl1.SelectedFileName
            ret.Extension = CbExtension.Text
            ret.Active = _active
            ret.Usage = _usage
            ret.Black = Black.Checked
            ' CInt rounds any fractional value to the nearest whole number.
            ret.DPI = CInt(DPI.Value)
            ret.Format = Format.Format
            Return ret
        End Get
        Set(ByVal Value As Global.DEinSE.SaveAsFile2D)
            If Value Is Nothing Then Exit Property
            AutogenerateControl1.Data = Value.AutoGenerate
            DraftOptionsControl1.Data = Value.DraftOptions
            TargetControl1.Data = Value.Target
            FileControl1.SelectedFileName = Value.ConfigurationFile
            CbExtension.Text = Value.Extension
            ' After the extension, whose change handler proposes a name of its own.
            TbIdent.Text = Value.Ident
            _active = Value.Active
            _usage = Value.Usage
            Black.Checked = Value.Black
            DPI.Value = Value.DPI
            Format.Format = Value.Format
        End Set
    End Property

    ''' <summary>
    ''' Read once in the constructor from the active Solid Edge document.
    ''' </summary>
    Dim SourceType As SolidEdgeFramework.DocumentTypeConstants

    Public Sub New()
        InitializeComponent()
        ' All four child controls route their NeedTranslation request to ReturnTranslation, which
        ' gives them this form's trans object.
        AddHandler AutogenerateControl1.NeedTranslation, AddressOf ReturnTranslation
        AddHandler DraftOptionsControl1.NeedTranslation, AddressOf ReturnTranslation
        AddHandler TargetControl1.NeedTranslation, AddressOf ReturnTranslation
        AddHandler FileControl1.NeedTranslation, AddressOf ReturnTranslation


        SourceType = SEApp.ActiveDocumentType


        ' Only draft documents rebuild the extension list. For any other type the list keeps
        ' whatever the designer put in it.
        Select Case SourceType

            Case DocumentTypeConstants.igDraftDocument
                With CbExtension
                    .Items.Clear()
                    ' Änderung 4.1j
                    ' sortieren
                    .Items.Add(".dxf")
                    .Items.Add(".dwg")
                    ' For example, SEVersion 105 offers .dxf, .dwg, .pdf and .igs. From 106 on,
                    ' .sev is added as well.
                    If SEVersion >= 100 Then
                        .Items.Add(".pdf")          ' Neu 4.4.0a
                        .Items.Add(".igs")
                    End If

                    If SEVersion >= 106 Then .Items.Add(".sev")

                End With

            Case Else ' Als Fallback falls mal Teile in SEGNM stehen

        End Select

        ' Starting state before any extension is picked. The SelectedIndexChanged handler replaces
        ' these settings once one is chosen.
        DraftOptionsControl1.BlattEnabled = False
        DraftOptionsControl1.EnableSaveWithBlattname = False
        FileControl1.Enabled = True
        FileControl1.SelectedFileName = ""
    End Sub


    Private Sub CbExtension_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CbExtension.SelectedIndexChanged
        ' The first character is dropped before searching, so for ".dwg" it looks for "dwg". An
        ' identifier that already names the format is kept. Otherwise it becomes the extension
        ' plus the translated save-as text.
        If TbIdent.Text.IndexOf(CbExtension.Text.Substring(1, CbExtension.Text.Length - 1)) = -1 Then
            TbIdent.Text = CbExtension.Text & " " & trans.late(11, "Datei speichern unter")
        End If

        ' .igs, .dwg and anything starting with .dxf are written through a configuration file.
        ' Their raster options are switched off.
        If (CbExtension.SelectedItem.Equals(".igs") Or CbExtension.SelectedItem.Equals(".dwg")) Or CbExtension.SelectedItem.ToString.StartsWith(".dxf") Then
            DraftOptionsControl1.BlattEnabled = True
            DraftOptionsControl1.EnableSaveWithBlattname = False
            DraftOptionsControl1.LblBlattname.Text = trans.late(69, "Nur ausgeben, wenn das folgende Blatt existiert:")

            Format.Enabled = False
            Black.Enabled = False
            LblDPI.Enabled = False
            DPI.Enabled = False

            LblKonfigFile.Enabled = True
            FileControl1.Enabled = True
            ' The registry lookup runs only when the field is empty, so a file the user picked is
            ' not overwritten.
            If FileControl1.SelectedFileName.Length = 0 Then
                FileControl1.SelectedFileName = GetConfigFileNameFromRegistry()
            End If

        Else
            DraftOptionsControl1.BlattEnabled = True
            DraftOptionsControl1.EnableSaveWithBlattname = True
            DraftOptionsControl1.LblBlattname.Text = trans.late(46, "Blattname:")

            Format.Enabled = True
            Black.Enabled = True
            LblDPI.Enabled = True
            DPI.Enabled = True

            LblKonfigFile.Enabled = False
            FileControl1.Enabled = False
            ' Clearing it makes Data return an empty ConfigurationFile for these formats.
            FileControl1.SelectedFileName = ""
        End If

    End Sub


    ''' <summary>
    ''' Reads the default value of a key under HKEY_CURRENT_USER and returns "" when the key is
    ''' missing. For example, SEVersion 220 with ".dxf" opens Software\Siemens\Solid Edge\Version
    ''' 220\FileTypes\SolidEdge.DraftDocument\FileFormats\.DXF\ConfigFile. Below 219 the vendor part
    ''' is "Unigraphics Solutions".
    ''' </summary>
    Private Function GetConfigFileNameFromRegistry() As String
        Dim Vendor As String = "Siemens"
        If SEVersion < 219 Then
            Vendor = "Unigraphics Solutions"
            ' Mit dem Release von Solid Edge 20 (abl Version 219 ???) wird Siemens
            ' als Vendorname benutzt.
        End If
        Dim KeyPath As String = "Software\" & Vendor & "\Solid Edge\Version " & SEVersion & "\FileTypes\SolidEdge.DraftDocument\FileFormats\" & CbExtension.Text.ToUpper & "\ConfigFile"
        Using appKey As RegistryKey = Registry.CurrentUser.OpenSubKey(KeyPath, False)
            If appKey Is Nothing Then
                Return ""
            Else
                Return CStr(appKey.GetValue(""))
            End If
        End Using
    End Function


    ''' <summary>
    ''' Sets all captions through trans.late, which takes a number and a German default text.
    ''' </summary>
    Private Sub DFTOutSave_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = trans.late(13, "Erzeugung über: ") & trans.late(11, "Datei speichern unter")

        GroupBox1.Text = trans.late(29, "Allgemein")
        Label4.Text = trans.late(30, "Bezeichnung:")
        Label3.Text = trans.late(31, "Erweiterung:")
        Button1.Text = trans.late(193, "OK")
        Button2.Text = trans.late(192, "Abbrechen")

        ' vbCrLf replaces each {0}, breaking the prompt into separate lines.
        FileControl1.Prompt = String.Format(trans.late(56, "Wählen Sie eine von Solid Edge erstellte Konfigurationsdatei aus.{0}Die Konfigurationsdatei hat normalerweise die Erweiterung .ini.{0}Sie befindet sich normalerweise im Solid Edge Unterverzeichnis ...\Preferences\Translators.{0}Die Konfigurationsdatei kann im Solid Edge erstellt werden, {0}wenn Sie nach der Auswahl des Dateityps beim Speichern auf die Schaltfläche Optionen klicken."), vbCrLf)
        FileControl1.Title = trans.late(57, "Konfigurationsdatei auswählen")

        Black.Text = trans.late(32, "Schwarz/weiss")
        Format.Title = trans.late(33, "Format:")


        ' Text, not SelectedItem: with no extension chosen the dialog still loads.
        If (CbExtension.Text.Equals(".igs") Or CbExtension.Text.Equals(".dwg")) Or CbExtension.Text.StartsWith(".dxf") Then
            DraftOptionsControl1.BlattEnabled = True
            DraftOptionsControl1.LblBlattname.Text = trans.late(69, "Nur ausgeben, wenn das folgende Blatt existiert:")
        Else
            DraftOptionsControl1.BlattEnabled = True
            DraftOptionsControl1.LblBlattname.Text = trans.late(46, "Blattname:")
        End If


    End Sub


    ''' <summary>
    ''' ByRef lets the raising child control receive the form's shared translator in its own
    ''' variable.
    ''' </summary>
    Private Sub ReturnTranslation(ByRef _trans As TranslationClass)
        _trans = trans
    End Sub
End Class
