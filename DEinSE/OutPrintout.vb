Option Explicit On

Imports System.Drawing.Printing

Friend Class OutPrintout
    Inherits System.Windows.Forms.Form

    Private _active As Boolean
    Private _usage() As UsageValue

    Property Data() As PrintToFile3D
        Get
            ' With no printer chosen, the result is forced inactive and its first use is cleared.
            Data = New PrintToFile3D
            Data.Ident = Ident.Text
            Data.AutoGenerate = AutogenerateControl1.Data
            Data.Target = TargetControl1.Data
            Data.Printername = CbPrinter.Text
            Data.Format = Format.Format
            Data.Extension = CbExtension.Text
            Data.Black = CBBlack.Checked

            Data.Active = _active
            Data.Usage = _usage

            'now repair usage
            If Data.Printername = "" Then

                Data.Active = False
                ' An output converted from the old format has no usage entries.
                If Data.Usage IsNot Nothing AndAlso Data.Usage.Length > 0 Then Data.Usage(0).Use = False

            End If

        End Get
        Set(ByVal value As PrintToFile3D)
            ' Nothing leaves every control as it was.
            If value Is Nothing Then Exit Property

            '**************************
            AutogenerateControl1.Data = value.AutoGenerate
            TargetControl1.Data = value.Target
            ' Clearing first means an unmatched printer name leaves no selection rather than the
            ' previous one.
            CbPrinter.SelectedIndex = -1
            For Each Printer As String In CbPrinter.Items

                ' The comparison is exact and case-sensitive.
                If Printer.Equals(value.Printername) Then

                    CbPrinter.SelectedItem = Printer

                    'verlassen
                    Exit For

                End If
            Next
            Format.Format = value.Format
            ' Setting Text to a listed extension can select it and run
            ' CbExtension_SelectedIndexChanged, which proposes a name; the Ident is set after it.
            CbExtension.Text = value.Extension
            Ident.Text = value.Ident
            CBBlack.Checked = value.Black

            _active = value.Active
            _usage = value.Usage

        End Set
    End Property

    Public Sub New()

        MyBase.New()

        'Dieser Aufruf ist für Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie die Initialisierung nach dem Aufruf von InitializeComponent() hinzu
        AddHandler AutogenerateControl1.NeedTranslation, AddressOf ReturnTranslation

        AddHandler TargetControl1.NeedTranslation, AddressOf ReturnTranslation

        'die Extensionen laden
        With Me.CbExtension

            'Update starten
            .BeginUpdate()

            'Einträge löschen
            .Items.Clear()

            'einfügen
            .Items.Add(".jpg")
            .Items.Add(".tif")
            .Items.Add(".pdf")
            .Items.Add(".ps")
            .Items.Add(".pcl")
            .Items.Add(".hpgl")
            .Items.Add(".png")
            .Items.Add(".bmp")
            .Items.Add(".pcx")
            .Items.Add(".eps")
            .Items.Add(".xps")
            .Items.Add(".sff")

            'Liste sortieren
            .Sorted = True

            'Update beenden
            .EndUpdate()

        End With

        'Liste mit Druckern erzeugen
        With CbPrinter

            'Update beginnen
            .BeginUpdate()

            ' The list holds the printers installed when the form is built, so Data must be set
            ' after construction.
            For Each printer As String In PrinterSettings.InstalledPrinters

                .Items.Add(printer)

            Next

            'Update beenden
            .EndUpdate()

        End With

    End Sub

    Private Sub CbExtension_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbExtension.SelectedIndexChanged


        'nachsehen ob er die Extension ganz geschrieben hat
        If Ident.Text.IndexOf(Me.CbExtension.Text.Substring(1, CbExtension.Text.Length - 1)) = -1 Then

            'Extension hinzufügen
            Ident.Text = Me.CbExtension.Text + " " + trans.late(12, "Datei Druck in Datei")

        End If

    End Sub
    Private Sub OutPrintout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'infostring erstellen
        Me.Text = trans.late(13, "Erzeugung über: ") + trans.late(12, "Datei Druck in Datei")

        Me.GroupBox1.Text = trans.late(29, "Allgemein")

        Me.CBBlack.Text = trans.late(32, "Schwarz/weiss")
        Me.Label4.Text = trans.late(30, "Bezeichnung:")
        Me.Label3.Text = trans.late(31, "Erweiterung:")
        Me.Label1.Text = trans.late(34, "Drucker:")

        Me.Button1.Text = trans.late(193, "OK")
        Me.Button2.Text = trans.late(192, "Abbrechen")

        Me.Format.Title = trans.late(33, "Format:")

    End Sub
    
    ''' <summary>
    ''' Hands the shared translator to both child controls.
    ''' </summary>
    Private Sub ReturnTranslation(ByRef _trans As TranslationClass)

        '_trans setzen
        _trans = trans

    End Sub

End Class
