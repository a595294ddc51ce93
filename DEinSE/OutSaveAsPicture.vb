''' <summary>
''' A form that edits one save-as-picture output record (SaveAsPicture3D). The Data setter spreads a
''' record over the own controls and the two child controls, and the getter builds a fresh record
''' from them. The child controls ask for the translator through NeedTranslation, which
''' ReturnTranslation answers with this form's trans. Active and Usage have no controls: they are
''' kept from the setter so that a load and read back returns them. Choosing an extension proposes
''' an Ident, resets Black and switches Black and DPI on or off.
''' </summary>
Friend Class OutSaveAsPicture
    Public Property Data() As SaveAsPicture3D
        Get
            ' Each read makes a new record, but Usage is the same array reference that the setter
            ' received.
            Dim ret As New SaveAsPicture3D
            ret.Ident = TbIdent.Text
            ret.AutoGenerate = AutogenerateControl1.Data
            ret.Target = TargetControl1.Data
            ret.DPI = CInt(DPI.Value)
            ret.Width = CInt(PicWidth.Value)
            ret.Height = CInt(PicHeight.Value)
            ret.Extension = Extension.Text
            ret.Black = Black.Checked
            ret.Active = _active
            ret.Usage = _usage
            Return ret
        End Get
        Set(ByVal value As SaveAsPicture3D)
            If value Is Nothing Then Exit Property
            AutogenerateControl1.Data = value.AutoGenerate
            TargetControl1.Data = value.Target
            ' DPI is loaded before the extension, so for a loaded ".emf" the extension handler
            ' then replaces the stored DPI with 1200.
            DPI.Value = value.DPI
            ' -1 stands for the size of the window; the boxes allow -1 to 100000.
            PicWidth.Value = value.Width
            PicHeight.Value = value.Height
            ' Set before Black and the Ident, so the extension handler's reset and proposed name
            ' cannot overwrite the loaded values.
            Extension.Text = value.Extension
            TbIdent.Text = value.Ident
            Black.Checked = value.Black
            _active = value.Active
            _usage = value.Usage
        End Set
    End Property

    Private _active As Boolean
    Private _usage() As UsageValue

    Public Sub New()
        InitializeComponent()
        ' These are added in the constructor, before the child controls' Load raises
        ' NeedTranslation.
        AddHandler AutogenerateControl1.NeedTranslation, AddressOf ReturnTranslation
        AddHandler TargetControl1.NeedTranslation, AddressOf ReturnTranslation

        With Extension
            .Items.Clear()
            .Items.Add(".bmp")
            .Items.Add(".jpg")
            .Items.Add(".tif")
            .Items.Add(".emf")
        End With
    End Sub

    Private Sub Extension_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Extension.SelectedIndexChanged
        ' Substring(1) drops the dot: with ".tif" it looks for "tif" in the Ident, and only when
        ' that is missing does it propose ".tif" plus the caption.
        If TbIdent.Text.IndexOf(Extension.Text.Substring(1, Extension.Text.Length - 1)) = -1 Then
            TbIdent.Text = Extension.Text & " " & trans.late(10, "Datei als Bild speichern")
        End If
        ' Black is cleared on every change, so the loaded Black must be set after the extension.
        Black.Checked = False
        DPI.Enabled = True
        If Extension.Text.Equals(".jpg") Then
            Black.Enabled = False
        ElseIf Extension.Text.Equals(".emf") Then
            Black.Enabled = False
            DPI.Enabled = False
            ' .emf always uses a fixed 1200 DPI, and the user cannot change it.
            DPI.Value = 1200
        Else
            Black.Enabled = True
        End If
    End Sub

    Private Sub OutSaveAsPicture_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = trans.late(13, "Erzeugung über: ") & trans.late(10, "Datei als Bild speichern")
        GroupBox1.Text = trans.late(29, "Allgemein")
        Black.Text = trans.late(32, "Schwarz/weiss")
        Label4.Text = trans.late(30, "Bezeichnung:")
        Label3.Text = trans.late(31, "Erweiterung:")
        Label1.Text = trans.late(35, "DPI:")
        LblWidth.Text = trans.late(202, "Breite:")
        LblHeight.Text = trans.late(203, "Höhe:")
        LblWindowSize.Text = trans.late(204, "(-1 = Fenstergröße)")
        Button1.Text = trans.late(193, "OK")
        Button2.Text = trans.late(192, "Abbrechen")
    End Sub

    Private Sub ReturnTranslation(ByRef _trans As TranslationClass)
        _trans = trans
    End Sub
End Class
