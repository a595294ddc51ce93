' Lets the user edit the export, picture and print-to-file entries of one Solid Edge document
' type, shown as rows in the lvOutputs ListView, with each row's Tag holding a wrapper around its
' entry. Assigning Data loads the rows from the Config section that matches SEDocType. Reading
' Data rebuilds that section's three arrays from the rows and returns the same Config. New entries
' open an editor dialog seeded with default values, and editing reopens the dialog on the stored
' entry. Load sets the visible captions through trans.late.
#Region "Imports"

Imports System.Windows.Forms

Imports SolidEdgeFramework

#End Region ' Imports

''' <summary>
''' Edits the output entries of a single document type, chosen by SEDocType, in the shared
''' Config.
''' </summary>
Public Class PARKonfigForm

#Region "Private classes"

    'ListViewItem managen
    Private MustInherit Class OutputListItem

        ''' <summary>
        ''' Text shown in the row for this entry; each of the three subclasses returns its entry's
        ''' Ident.
        ''' </summary>
        Public MustOverride ReadOnly Property Name() As String

    End Class
    ''' <summary>
    ''' Holds one SaveAsFile3D for a list item. Setting Data replaces the reference, and
    ''' UpdateListItem must then be called to refresh the shown name.
    ''' </summary>
    Private Class ExportOutputListItem
        Inherits OutputListItem

        Dim _data As SaveAsFile3D
        Public Property Data() As SaveAsFile3D
            Get
                Return _data
            End Get
            Set(ByVal Value As SaveAsFile3D)
                _data = Value
            End Set
        End Property

        Public Sub New(o As SaveAsFile3D)
            _data = o
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return _data.Ident
            End Get
        End Property

    End Class
    ''' <summary>
    ''' Wrapper for one SaveAsPicture3D, built like the export item; after Data is replaced, the row
    ''' text changes only through UpdateListItem.
    ''' </summary>
    Private Class SaveAsPictureOutputListItem
        Inherits OutputListItem

        Dim _data As SaveAsPicture3D
        Public Property Data() As SaveAsPicture3D
            Get
                Return _data
            End Get
            Set(ByVal Value As SaveAsPicture3D)
                _data = Value
            End Set
        End Property

        Public Sub New(o As SaveAsPicture3D)
            _data = o
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return _data.Ident
            End Get
        End Property

    End Class
    ''' <summary>
    ''' Wrapper for one PrintToFile3D, built like the export item; after Data is replaced, the row
    ''' text changes only through UpdateListItem.
    ''' </summary>
    Private Class PrinterOutputListItem
        Inherits OutputListItem

        Dim _data As PrintToFile3D
        Public Property Data() As PrintToFile3D
            Get
                Return _data
            End Get
            Set(ByVal Value As PrintToFile3D)
                _data = Value
            End Set
        End Property

        Public Sub New(o As PrintToFile3D)
            _data = o
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return _data.Ident
            End Get
        End Property

    End Class

#End Region ' Private classes

    ''' <summary>
    ''' Picks the Config section both accessors of Data use, with each Sync variant grouped with its
    ''' plain type. It is read at the moment Data is assigned, so it must be set before that.
    ''' </summary>
    Public Property SEDocType() As DocumentTypeConstants
    ''' <summary>
    ''' The Config given to the Data setter; the getter writes into this object and returns it.
    ''' </summary>
    Private _config As Config

    Public Property Data() As Config
        Get
            'Format anpassen, Globale Config erzeugen
            Dim exportOutput As ArrayList = New ArrayList
            Dim saveAsPictureOutput As ArrayList = New ArrayList
            Dim PrinterOutput As ArrayList = New ArrayList
            ' Rows are visited in display order, so each array keeps list order within its kind;
            ' rows export A, picture B, export C give SaveAsFile3D {A, C} and SaveAsPicture3D {B}.
            For Each i As ListViewItem In lvOutputs.Items
                ' The exact type is compared with GetType Is rather than TypeOf, so only these
                ' three wrapper classes are sorted into arrays.
                If i.Tag.GetType Is GetType(ExportOutputListItem) Then
                    exportOutput.Add(CType(i.Tag, ExportOutputListItem).Data)
                ElseIf i.Tag.GetType Is GetType(SaveAsPictureOutputListItem) Then
                    saveAsPictureOutput.Add(CType(i.Tag, SaveAsPictureOutputListItem).Data)
                ElseIf i.Tag.GetType Is GetType(PrinterOutputListItem) Then
                    PrinterOutput.Add(CType(i.Tag, PrinterOutputListItem).Data)
                Else
                    Debug.Assert(False)
                End If
            Next i
            ' Declared as Object so that the four section classes, which expose the same three
            ' array properties, can be handled through late binding.
            Dim cfg As Object = Nothing
            Select Case SEDocType
                Case DocumentTypeConstants.igPartDocument, DocumentTypeConstants.igSyncPartDocument
                    cfg = _config.Part
                    ' A missing section is created on first read. Saving an empty list therefore
                    ' still leaves a section, holding zero-length arrays.
                    If cfg Is Nothing Then
                        cfg = New ConfigPart
                        _config.Part = cfg
                    End If
                Case DocumentTypeConstants.igWeldmentDocument, DocumentTypeConstants.igWeldmentAssemblyDocument
                    cfg = _config.Weldment
                    If cfg Is Nothing Then
                        cfg = New ConfigWeldment
                        _config.Weldment = cfg
                    End If
                Case DocumentTypeConstants.igSheetMetalDocument, DocumentTypeConstants.igSyncSheetMetalDocument
                    cfg = _config.Sheetmetal
                    If cfg Is Nothing Then
                        cfg = New ConfigSheetmetal
                        _config.Sheetmetal = cfg
                    End If
                Case DocumentTypeConstants.igAssemblyDocument, DocumentTypeConstants.igSyncAssemblyDocument
                    cfg = _config.Assembly
                    'default config wasn't initialised
                    If cfg Is Nothing Then
                        cfg = New ConfigAssembly
                        _config.Assembly = cfg
                    End If
                Case Else
                    'Nothing, no output
            End Select
            ' ToArray(Type) returns a typed array of that element type; an empty list gives a
            ' zero-length array, not Nothing.
            cfg.SaveAsFile3D = exportOutput.ToArray(GetType(SaveAsFile3D))
            cfg.SaveAsPicture3D = saveAsPictureOutput.ToArray(GetType(SaveAsPicture3D))
            cfg.PrintToFile3D = PrinterOutput.ToArray(GetType(PrintToFile3D))
            ' The same Config reference is returned, so callers also see the changes in the object
            ' they passed to the setter.
            Return _config

        End Get
        Set(ByVal Value As Config)
            ' The rows are appended to whatever the list already holds, in three groups: exports,
            ' then pictures, then printer outputs.
            _config = Value
            If Not Value Is Nothing Then
                Dim cfg As Object = Nothing
                Select Case SEDocType
                    Case DocumentTypeConstants.igPartDocument, DocumentTypeConstants.igSyncPartDocument
                        cfg = _config.Part
                    Case DocumentTypeConstants.igWeldmentDocument, DocumentTypeConstants.igWeldmentAssemblyDocument
                        cfg = _config.Weldment
                    Case DocumentTypeConstants.igSheetMetalDocument, DocumentTypeConstants.igSyncSheetMetalDocument
                        cfg = _config.Sheetmetal
                    Case DocumentTypeConstants.igAssemblyDocument, DocumentTypeConstants.igSyncAssemblyDocument
                        cfg = _config.Assembly
                    Case Else
                        'Nothing, no output
                End Select
                ' If the section is missing or an array is Nothing, that part is skipped and adds
                ' no rows.
                If Not cfg Is Nothing Then
                    If Not cfg.SaveAsFile3D Is Nothing Then
                        For Each ao As SaveAsFile3D In cfg.SaveAsFile3D
                            AddListItem(New ExportOutputListItem(ao))
                        Next ao
                    End If
                    If Not cfg.SaveAsPicture3D Is Nothing Then
                        For Each ao As SaveAsPicture3D In cfg.SaveAsPicture3D
                            AddListItem(New SaveAsPictureOutputListItem(ao))
                        Next ao
                    End If
                    If Not cfg.PrintToFile3D Is Nothing Then
                        For Each PrnOut As PrintToFile3D In cfg.PrintToFile3D
                            AddListItem(New PrinterOutputListItem(PrnOut))
                        Next PrnOut
                    End If
                End If
            End If
        End Set
    End Property

#Region "Eintrag neu"

    Private Sub BTNNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNNeu.Click
        'ContextMenu for new entry
        Dim b As Button = CType(sender, Button)
        ' Opens the new-entry menu directly under the button, aligned with its left edge.
        ContextMenu1.Show(Me, New Point(b.Left, b.Top + b.Height))
    End Sub
    ''' <summary>
    ''' The dialog starts from the defaults and the entry is added only on OK. The dialog is
    ''' disposed either way, because a form shown with ShowDialog is not disposed when it closes.
    ''' </summary>
    Private Sub MIExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIExport.Click

        'Export, Ausgabe in Datei
        Dim outSave As OutSave = New OutSave
        outSave.Data = DefaultExportOutput()
        If outSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            AddListItem(New ExportOutputListItem(outSave.Data))
        Else
            'Abbruch
        End If
        outSave.Dispose()

    End Sub

    ''' <summary>
    ''' Same flow as the export entry, using picture defaults and the picture dialog.
    ''' </summary>
    Private Sub miSaveAsPictureOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSaveAsPictureOutput.Click

        'SaveAsPicture, Ausgabe Datei als Bild speichern
        Dim outSaveAsPicture As OutSaveAsPicture = New OutSaveAsPicture
        outSaveAsPicture.Data = DefaultSaveAsPictureOutput()
        If outSaveAsPicture.ShowDialog() = Windows.Forms.DialogResult.OK Then
            AddListItem(New SaveAsPictureOutputListItem(outSaveAsPicture.Data))
        Else
            'Abbruch
        End If
        outSaveAsPicture.Dispose()

    End Sub

    ''' <summary>
    ''' Same flow as the export entry, using printer defaults and the print dialog.
    ''' </summary>
    Private Sub miPrinterOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPrinterOutput.Click

        'Printer, Drucken in Datei
        Dim outPrintout As OutPrintout = New OutPrintout
        outPrintout.Data = DefaultPrinterOutput()
        If outPrintout.ShowDialog() = Windows.Forms.DialogResult.OK Then
            AddListItem(New PrinterOutputListItem(outPrintout.Data))
        Else
            'Abbruch
        End If
        outPrintout.Dispose()

    End Sub

#End Region ' Eintrag neu

    ''' <summary>
    ''' Each selected row is edited in turn, in its own modal dialog. On OK the wrapper takes the
    ''' dialog's Data, and the row text is refreshed because the Ident may have changed.
    ''' </summary>
    Private Sub BTNAendern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNAendern.Click

        For Each i As ListViewItem In lvOutputs.SelectedItems
            ' The CType throws if a Tag is not an OutputListItem; d stays an Object so that its
            ' exact type can be compared below.
            Dim d As Object = CType(i.Tag, OutputListItem)
            If d.GetType() Is GetType(ExportOutputListItem) Then

                'Export, Ausgabe unter Datei
                Dim outSave As OutSave = New OutSave
                outSave.Data = (CType(d, ExportOutputListItem)).Data
                If outSave.ShowDialog = Windows.Forms.DialogResult.OK Then
                    CType(d, ExportOutputListItem).Data = outSave.Data
                    'ListViewItem Text updaten
                    UpdateListItem(CType(d, OutputListItem))
                Else
                    'Abbruch
                End If
                outSave.Dispose()

            ElseIf d.GetType() Is GetType(SaveAsPictureOutputListItem) Then

                'SaveAsPicture, Ausgabe unter Datei
                Dim outSaveAsPicture As OutSaveAsPicture = New OutSaveAsPicture
                outSaveAsPicture.Data = (CType(d, SaveAsPictureOutputListItem)).Data
                If outSaveAsPicture.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    CType(d, SaveAsPictureOutputListItem).Data = outSaveAsPicture.Data
                    'ListViewItem Text updaten
                    UpdateListItem(CType(d, OutputListItem))
                Else
                    'Abbruch
                End If
                outSaveAsPicture.Dispose()

            ElseIf d.GetType() Is GetType(PrinterOutputListItem) Then

                'Printer, DruckenIn Datei
                Dim outPrintout As OutPrintout = New OutPrintout
                outPrintout.Data = (CType(d, PrinterOutputListItem)).Data
                If outPrintout.ShowDialog = Windows.Forms.DialogResult.OK Then
                    CType(d, PrinterOutputListItem).Data = outPrintout.Data
                    'ListViewItem Text updaten
                    UpdateListItem(CType(d, OutputListItem))
                Else
                    'Abbruch
                End If
                outPrintout.Dispose()

            Else

                ' Any wrapper type other than these three has no editor.
                Throw New NotImplementedException()

            End If
        Next

    End Sub

    Private Sub BTNLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNLoeschen.Click

        For Each i As ListViewItem In lvOutputs.SelectedItems
            lvOutputs.Items.Remove(i)
        Next i

    End Sub
    ''' <summary>
    ''' The wrapper is stored in Tag; the Data getter and the edit handler both read the entry back
    ''' from there.
    ''' </summary>
    Private Sub AddListItem(ByVal o As OutputListItem)

        Dim i As ListViewItem = lvOutputs.Items.Add(o.Name)
        i.Tag = o

    End Sub

    ''' <summary>
    ''' No wrapper class overrides Equals, so this is reference equality and matches only the row
    ''' that holds this wrapper instance.
    ''' </summary>
    Private Sub UpdateListItem(ByVal o As OutputListItem)

        For Each i As ListViewItem In lvOutputs.Items
            If Equals(i.Tag, o) Then
                i.Text = o.Name
            End If
        Next i

    End Sub

    ''' <summary>
    ''' New entries start with both auto-generate flags switched off.
    ''' </summary>
    Private Function DefaultAutoGenerate() As AutoGenerate
        'Standardwerte bei neuem Eintrag
        Return New AutoGenerate With {.OnClose = False, .OnSave = False}
    End Function
    ''' <summary>
    ''' New entries start with a target that has a fresh TargetCurrent.
    ''' </summary>
    Private Function DefaultTarget() As Target
        'Standardwerte bei neuem Eintrag
        Return New Target With {.Current = New TargetCurrent()}
    End Function
    ''' <summary>
    ''' Export defaults: extension .igs, active, with the shared auto-generate and target defaults.
    ''' </summary>
    Private Function DefaultExportOutput() As SaveAsFile3D
        'Standardwerte bei neuem Eintrag
        Return New SaveAsFile3D With {.AutoGenerate = DefaultAutoGenerate(), .Extension = ".igs", .Target = DefaultTarget(), .Active = True}
    End Function
    ''' <summary>
    ''' Picture defaults: extension .jpg, Height and Width -1, DPI 300, active.
    ''' </summary>
    Private Function DefaultSaveAsPictureOutput() As SaveAsPicture3D
        'Standardwerte bei neuem Eintrag
        Return New SaveAsPicture3D With {.AutoGenerate = DefaultAutoGenerate(), .Extension = ".jpg", .Height = -1, .Width = -1, .DPI = 300, .Target = DefaultTarget(), .Active = True}
    End Function
    ''' <summary>
    ''' Printer defaults: extension .ps, Format SE, empty printer name, active.
    ''' </summary>
    Private Function DefaultPrinterOutput() As PrintToFile3D
        'Standardwerte bei neuem Eintrag
        Return New PrintToFile3D With {.AutoGenerate = DefaultAutoGenerate(), .Extension = ".ps", .Format = FormatEnum.SE, .Printername = "", .Target = DefaultTarget(), .Active = True}
    End Function


    ''' <summary>
    ''' Each caption is set through trans.late from a number and a German text, so the shown texts
    ''' are fixed only when the form loads.
    ''' </summary>
    Private Sub PARKonfigForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Controls initialisieren

        BTNOK.Text = trans.late(193, "OK")
        BTNAbbruch.Text = trans.late(192, "Abbruch")
        BTNNeu.Text = trans.late(5, "Eintrag neu")
        BTNAendern.Text = trans.late(6, "Eintrag ändern")
        ColumnHeader1.Text = trans.late(7, "Name")
        BTNLoeschen.Text = trans.late(8, "Eintrag löschen")
        Me.Text = trans.late(9, "Einstellen")
        miSaveAsPictureOutput.Text = trans.late(10, "Datei als Bild speichern")
        MIExport.Text = trans.late(11, "Datei speichern unter")
        miPrinterOutput.Text = trans.late(12, "Datei Druck in Datei")

    End Sub

End Class
