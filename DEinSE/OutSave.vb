' A form that edits one "save as" export step for the active Solid Edge document and maps it to
' and from its controls through the Data property. The constructor builds the list of file
' extensions from the Solid Edge version and the document type. Choosing an extension proposes an
' ident and, for the entries the handler checks, enables the configuration-file picker and
' prefills it from the current user's registry entry for that document type and format. The active
' flag and usage values have no control on the form; private fields carry them from a write to a
' later read. Child controls get their translation object through the NeedTranslation handler.
Partial Class OutSave
    Public Property Data() As SaveAsFile3D
        Get
            ' A new object is built on each read, so changes to the returned object reach the form
            ' only when it is assigned back.
            Dim retVal As New SaveAsFile3D
            retVal.Ident = TbIdent.Text
            retVal.AutoGenerate = AutogenerateControl1.Data
            retVal.Target = TargetControl1.Data
            retVal.ConfigurationFile = FileControl1.SelectedFileName
            retVal.Extension = CbExtension.Text
            retVal.Active = _active
            retVal.Usage = _usage
            Return retVal
        End Get
        Set(ByVal value As SaveAsFile3D)
            ' Nothing leaves every control and both private fields as they are.
            If IsNothing(value) Then
                'Optionaler Parameter
            Else
                AutogenerateControl1.Data = value.AutoGenerate
                TargetControl1.Data = value.Target
                FileControl1.SelectedFileName = value.ConfigurationFile
                CbExtension.Text = value.Extension
                ' After the extension, whose change handler proposes a name of its own.
                TbIdent.Text = value.Ident
                _active = value.Active
                _usage = value.Usage
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set only through Data and returned by it unchanged; nothing on the form shows or edits these
    ''' two fields.
    ''' </summary>
    Private _active As Boolean
    Private _usage() As DEinSE.UsageValue

    ''' <summary>
    ''' Captured once in the constructor, so a later change of the active document is not seen by
    ''' the extension list or the registry lookup.
    ''' </summary>
    Private SourceType As SolidEdgeConstants.DocumentTypeConstants
    Public Sub New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()


        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        AddHandler AutogenerateControl1.NeedTranslation, AddressOf ReturnTranslation
        AddHandler TargetControl1.NeedTranslation, AddressOf ReturnTranslation
        AddHandler FileControl1.NeedTranslation, AddressOf Me.ReturnTranslation
        ' Read before the Select below, which adds entries for the type.
        SourceType = SEApp.ActiveDocumentType
        With CbExtension
            .Items.Clear()
            .Items.Add(".x_t")
            .Items.Add(".jt")
            .Items.Add(".xgl")
            .Items.Add(".sat")
            .Items.Add(".model")
            .Items.Add(".catpart")
            ' Each gated entry has its own version threshold. With SEVersion 105, for example, the
            ' list gets ".pdf" (needs more than 18), ".pdf (3d)" (more than 102) and ".sev" (105
            ' or more), but not ".u3d" (more than 105) or ".IFC" (108 or more).
            If SEVersion >= 108 Then
                .Items.Add(".IFC")
            End If
            .Items.Add(".igs")
            .Items.Add(".stp")
            .Items.Add(".stl")
            .Items.Add(".plmxml")
            If SEVersion > 18 Then .Items.Add(".pdf")
            If SEVersion > 102 Then .Items.Add(".pdf (3d)")
            If SEVersion > 105 Then .Items.Add(".u3d")
            If SEVersion >= 105 Then .Items.Add(".sev")
        End With
        ' Part and weldment types add nothing. Sheet metal adds a translated flat-pattern DXF
        ' entry and assemblies add ".bkm". Any other type gets only the common list.
        Select Case SourceType
            Case SolidEdgeConstants.DocumentTypeConstants.igPartDocument, SolidEdgeConstants.DocumentTypeConstants.igSyncPartDocument 'Teil
            Case SolidEdgeConstants.DocumentTypeConstants.igWeldmentDocument, SolidEdgeConstants.DocumentTypeConstants.igWeldmentAssemblyDocument 'Schweisskonstruktion
            Case SolidEdgeConstants.DocumentTypeConstants.igSheetMetalDocument, SolidEdgeConstants.DocumentTypeConstants.igSyncSheetMetalDocument  'Blechteil
                CbExtension.Items.Add(".dxf " & trans.late(195, "Abwicklung"))
            Case SolidEdgeConstants.DocumentTypeConstants.igAssemblyDocument, SolidEdgeConstants.DocumentTypeConstants.igSyncAssemblyDocument 'Assembly
                CbExtension.Items.Add(".bkm")
        End Select
    End Sub

    Private Sub CbExtension_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbExtension.SelectedIndexChanged
        ' The substring drops the leading dot, so ".stp" searches for "stp". The ident is replaced
        ' only when it lacks that text, case-sensitively, so a name that already contains it is
        ' kept.
        If TbIdent.Text.IndexOf(CbExtension.Text.Substring(1, CbExtension.Text.Length - 1)) = -1 Then
            TbIdent.Text = CbExtension.Text & " " & trans.late(11, "Datei speichern unter")
        End If
        'Konfigurationsdatei bestimmung
        ' The flat pattern's entry carries a suffix after ".dxf".
        If CbExtension.SelectedItem.Equals(".igs") Or CbExtension.SelectedItem.Equals(".dwg") Or (CbExtension.SelectedItem.ToString.StartsWith(".dxf")) Then
            FileControl1.Enabled = True
            ' Only an empty picker is filled from the registry, so a file chosen earlier or
            ' restored through Data is kept.
            If FileControl1.SelectedFileName.Length = 0 Then FileControl1.SelectedFileName = GetConfigFileNameFromRegistry()
        Else
            FileControl1.Enabled = False
            ' Because the name is cleared here, switching away and back reads the registry value
            ' again.
            FileControl1.SelectedFileName = ""
        End If
    End Sub
    ''' <summary>
    ''' Returns an empty string when the document type has no mapping or the key is absent;
    ''' otherwise it returns the key's default value.
    ''' </summary>
    Private Function GetConfigFileNameFromRegistry() As String
        Dim RegEntry As String = ""

        Select Case SourceType
            Case SolidEdgeConstants.DocumentTypeConstants.igPartDocument  'Teil
                RegEntry = "SolidEdge.PartDocument"
            Case SolidEdgeConstants.DocumentTypeConstants.igSyncPartDocument 'S3D Teil
                RegEntry = "SolidEdge.DMPartDocument"
            Case SolidEdgeConstants.DocumentTypeConstants.igWeldmentDocument 'Schweisskonstruktion
                RegEntry = "SolidEdge.WeldmentDocument"
            Case SolidEdgeConstants.DocumentTypeConstants.igSheetMetalDocument  'Blechteil
                RegEntry = "SolidEdge.SheetMetalDocument"
            Case SolidEdgeConstants.DocumentTypeConstants.igSyncSheetMetalDocument 'S3D Blechteil
                RegEntry = "SolidEdge.DMSheetMetalDocument"
            ' A weldment assembly shares the assembly entry.
            Case SolidEdgeConstants.DocumentTypeConstants.igAssemblyDocument, SolidEdgeConstants.DocumentTypeConstants.igWeldmentAssemblyDocument 'Assembly
                RegEntry = "SolidEdge.AssemblyDocument"
            Case SolidEdgeConstants.DocumentTypeConstants.igSyncAssemblyDocument 'S3D Assembly
                RegEntry = "SolidEdge.DMAssemblyDocument"
        End Select
        If RegEntry.Length = 0 Then Return ""
        Dim reg As String
        ' Versions below 219 use the older vendor name in the key path.
        If SEVersion < 219 Then
            reg = "Unigraphics Solutions"
        Else
            reg = "Siemens"
        End If
        ' Example with SEVersion 220, a part document and ".igs": "Software\<vendor>\Solid
        ' Edge\Version 220\FileTypes\SolidEdge.PartDocument\FileFormats\.IGS\ConfigFile". The
        ' extension is upper-cased and keeps its dot; a suffix after a space is dropped.
        reg = "Software\" & reg & "\Solid Edge\Version " & SEVersion & "\FileTypes\" & RegEntry & "\FileFormats\" & CbExtension.Text.Split(" "c)(0).ToUpper() & "\ConfigFile"
        ' The key is opened read-only under HKEY_CURRENT_USER, and Using disposes it on both
        ' return paths.
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(reg, False)
            If key Is Nothing Then Return ""
            ' An empty name passed to GetValue reads the key's default value.
            Return CStr(key.GetValue(""))
        End Using
    End Function

    Private Sub OutSave_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each caption comes from the translation table, with the German text given as the
        ' fallback for its number.
        Me.Text = trans.late(13, "Erzeugung über: ") & trans.late(11, "Datei speichern unter")
        Me.GroupBox1.Text = trans.late(29, "Allgemein")
        Me.Label4.Text = trans.late(30, "Bezeichnung:")
        Me.Label3.Text = trans.late(31, "Erweiterung:")
        Me.Button1.Text = trans.late(193, "OK")
        Me.Button2.Text = trans.late(192, "Abbrechen")
        ' The {0} placeholders in the translated prompt are replaced by line breaks, so the hint
        ' shows as several lines.
        FileControl1.Prompt = String.Format(trans.late(56, "Wählen Sie eine von Solid Edge erstellte Konfigurationsdatei aus.{0}" & _
                             "Die Konfigurationsdatei hat normalerweise die Erweiterung .ini.{0}" & _
                             "Sie befindet sich normalerweise im Solid Edge Unterverzeichnis ...\Preferences\Translators.{0}" & _
                             "Die Konfigurationsdatei kann im Solid Edge erstellt werden, {0}wenn Sie nach der Auswahl des Dateityps beim Speichern auf die Schaltfläche Optionen klicken."), vbCrLf)
        FileControl1.Title = trans.late(57, "Konfigurationsdatei auswählen")
    End Sub

    ''' <summary>
    ''' Returns the shared translation object through the ByRef argument to the child control that
    ''' raised NeedTranslation.
    ''' </summary>
    Private Sub ReturnTranslation(ByRef _trans As DEinSE.TranslationClass)
        _trans = DEinSE.trans
    End Sub
End Class
