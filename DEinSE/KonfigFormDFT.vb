' Edits the list of 2D draft outputs stored in a Config: file exports, picture saves and
' print-to-file jobs. Setting Data fills the list view with one row per output, and each row's Tag
' holds a wrapper around that output's record. Reading Data sorts the rows back into three typed
' arrays and writes them into the same Config object. The New, Change and Delete buttons change
' only the rows, so edits reach the Config only when Data is read. The getter works on the object
' given to the setter, so Data must be set before it is read.
Option Strict On
Option Explicit On

Public Class KonfigFormDFT

    ''' <summary>
    ''' Common base for the three row wrappers. Name gives the caption shown in the list view, and
    ''' each subclass keeps exactly one output record in its Data property.
    ''' </summary>
    Private MustInherit Class OutputListItem
        Public MustOverride ReadOnly Property Name() As String
    End Class

    ''' <summary>
    ''' Wraps a SaveAsFile2D. Name reads Ident on every call, so the caption follows whatever the
    ''' edit dialog last stored there.
    ''' </summary>
    Private Class ExportOutputListItem
        Inherits OutputListItem

        Private _data As DEinSE.SaveAsFile2D
        Public Property Data() As DEinSE.SaveAsFile2D
            Get
                Return _data
            End Get
            Set(ByVal v As DEinSE.SaveAsFile2D)
                _data = v
            End Set
        End Property
        Public Sub New(ByVal o As DEinSE.SaveAsFile2D)
            _data = o
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return _data.Ident
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same pattern as the export wrapper, for a SaveAsPicture2D record.
    ''' </summary>
    Private Class SaveAsPictureOutputListItem
        Inherits OutputListItem

        Private _data As DEinSE.SaveAsPicture2D
        Public Property Data() As DEinSE.SaveAsPicture2D
            Get
                Return _data
            End Get
            Set(ByVal v As DEinSE.SaveAsPicture2D)
                _data = v
            End Set
        End Property
        Public Sub New(ByVal o As DEinSE.SaveAsPicture2D)
            _data = o
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return _data.Ident
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same pattern again, for a PrintToFile2D record.
    ''' </summary>
    Private Class PrinterOutputListItem
        Inherits OutputListItem

        Private _data As DEinSE.PrintToFile2D
        Public Property Data() As DEinSE.PrintToFile2D
            Get
                Return _data
            End Get
            Set(ByVal v As DEinSE.PrintToFile2D)
                _data = v
            End Set
        End Property
        Public Sub New(ByVal o As DEinSE.PrintToFile2D)
            _data = o
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return _data.Ident
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The Config passed in through Data. The getter overwrites its three Draft arrays and returns
    ''' this same instance.
    ''' </summary>
    Private _config As Config


    Public Overloads Property Data() As DEinSE.Config
        Get
            ' Rows are sorted by the exact runtime type of their Tag. Order is kept within each
            ' kind, but the kinds are separated: rows Export A, Printer P, Export B give
            ' SaveAsFile2D {A, B} and PrintToFile2D {P}.
            Dim ex As New ArrayList
            Dim sap As New ArrayList
            Dim po As New ArrayList
            For Each i As ListViewItem In Me.lvOutputs.Items
                If (i.Tag.GetType Is GetType(ExportOutputListItem)) Then
                    ex.Add(DirectCast(i.Tag, ExportOutputListItem).Data)
                ElseIf (i.Tag.GetType Is GetType(SaveAsPictureOutputListItem)) Then
                    sap.Add(DirectCast(i.Tag, SaveAsPictureOutputListItem).Data)
                ElseIf (i.Tag.GetType Is GetType(PrinterOutputListItem)) Then
                    po.Add(DirectCast(i.Tag, PrinterOutputListItem).Data)
                Else
                    ' AddListItem only ever tags rows with one of the three wrappers, so this
                    ' branch is not expected to be reached.
                    Debug.Assert(False)
                End If
            Next
            ' A Config without a Draft gets one here so the arrays have somewhere to go. With no
            ' rows, each of the three arrays becomes empty rather than Nothing.
            If (_config.Draft Is Nothing) Then
                _config.Draft = New ConfigDraft
            End If
            ' ArrayList.ToArray(Type) builds an array of the element type, which CType can then
            ' cast to the declared array type under Option Strict.
            _config.Draft.SaveAsFile2D = CType(ex.ToArray(GetType(DEinSE.SaveAsFile2D)), SaveAsFile2D())
            _config.Draft.SaveAsPicture2D = CType(sap.ToArray(GetType(DEinSE.SaveAsPicture2D)), SaveAsPicture2D())
            _config.Draft.PrintToFile2D = CType(po.ToArray(GetType(DEinSE.PrintToFile2D)), PrintToFile2D())
            Return _config
        End Get
        Set(ByVal Value As DEinSE.Config)
            ' Stored before the checks below, so a Config without a Draft is still the object the
            ' getter later fills in.
            _config = Value
            If (Value Is Nothing) Then Return
            If (Value.Draft Is Nothing) Then Return

            ' Any of the three arrays may be Nothing and is then skipped. Rows are appended kind
            ' by kind: files, then pictures, then printers.
            If (Not Value.Draft.SaveAsFile2D Is Nothing) Then
                For Each o As SaveAsFile2D In Value.Draft.SaveAsFile2D
                    Me.AddListItem(New ExportOutputListItem(o))
                Next
            End If
            If (Not Value.Draft.SaveAsPicture2D Is Nothing) Then
                For Each o As SaveAsPicture2D In Value.Draft.SaveAsPicture2D
                    Me.AddListItem(New SaveAsPictureOutputListItem(o))
                Next
            End If
            If (Not Value.Draft.PrintToFile2D Is Nothing) Then
                For Each o As PrintToFile2D In Value.Draft.PrintToFile2D
                    Me.AddListItem(New PrinterOutputListItem(o))
                Next
            End If
        End Set
    End Property


    Private Sub BTNNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNNeu.Click
        Dim but As Button = DirectCast(sender, Button)
        ' Opens the kind menu at the button's bottom-left corner. The point is given relative to
        ' the form.
        Me.ContextMenu1.Show(Me, New Point(but.Left, but.Top + but.Height))
    End Sub

    Private Sub MIExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIExport.Click
        Dim w As New DFTOutSave()
        ' The dialog starts from fresh defaults, and a row is added only on OK, so Cancel leaves
        ' the list unchanged.
        w.Data = DefaultExportOutput()
        If (w.ShowDialog = DialogResult.OK) Then
            AddListItem(New ExportOutputListItem(w.Data))
        End If
    End Sub

    Private Sub miSaveAsPictureOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSaveAsPictureOutput.Click
        Dim w As New DFTOutSaveAsPicture()
        w.Data = DefaultSaveAsPictureOutput()
        If (w.ShowDialog = DialogResult.OK) Then
            AddListItem(New SaveAsPictureOutputListItem(w.Data))
        End If
    End Sub

    Private Sub miPrinterOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPrinterOutput.Click
        Dim w As New DFTOutPrintout()
        w.Data = DefaultPrinterOutput()
        If (w.ShowDialog = DialogResult.OK) Then
            AddListItem(New PrinterOutputListItem(w.Data))
        End If
    End Sub

    Private Sub BTNAendern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNAendern.Click
        ' Each selected row gets its own dialog in turn, seeded with its current record. The
        ' record is replaced only on OK, and then the caption is refreshed because Ident may have
        ' changed.
        For Each i As ListViewItem In Me.lvOutputs.SelectedItems
            Dim o As OutputListItem = DirectCast(i.Tag, OutputListItem)
            If (o.GetType Is GetType(ExportOutputListItem)) Then
                Dim w As New DFTOutSave()
                w.Data = DirectCast(o, ExportOutputListItem).Data
                If (w.ShowDialog = DialogResult.OK) Then
                    DirectCast(o, ExportOutputListItem).Data = w.Data
                    UpdateListItem(o)
                End If
            ElseIf (o.GetType Is GetType(SaveAsPictureOutputListItem)) Then
                Dim w As New DFTOutSaveAsPicture()
                w.Data = DirectCast(o, SaveAsPictureOutputListItem).Data
                If (w.ShowDialog = DialogResult.OK) Then
                    DirectCast(o, SaveAsPictureOutputListItem).Data = w.Data
                    UpdateListItem(o)
                End If
            ElseIf (o.GetType Is GetType(PrinterOutputListItem)) Then
                Dim w As New DFTOutPrintout()
                w.Data = DirectCast(o, PrinterOutputListItem).Data
                If (w.ShowDialog = DialogResult.OK) Then
                    DirectCast(o, PrinterOutputListItem).Data = w.Data
                    UpdateListItem(o)
                End If
            Else
                ' Every Tag is one of the three wrappers, so this branch is not expected to be
                ' reached.
                Throw New NotImplementedException()
            End If
        Next
    End Sub

    Private Sub BTNLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNLoeschen.Click
        ' Removing a row drops its wrapper, and with it the record, from what the Data getter
        ' collects.
        For Each i As ListViewItem In Me.lvOutputs.SelectedItems
            Me.lvOutputs.Items.Remove(i)
        Next
    End Sub


    Private Sub AddListItem(ByVal o As KonfigFormDFT.OutputListItem)
        ' Items.Add returns the new ListViewItem. The wrapper goes into its Tag so that the Data
        ' getter and the Change handler can get back to the record.
        With Me.lvOutputs.Items.Add(o.Name)
            .Tag = o
        End With
    End Sub

    Private Sub UpdateListItem(ByVal o As KonfigFormDFT.OutputListItem)
        For Each i As ListViewItem In Me.lvOutputs.Items
            ' Matched by reference rather than by text, since captions can repeat. Only the row
            ' holding this exact wrapper is renamed.
            If (i.Tag Is o) Then
                i.Text = o.Name
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shared by all three defaults: both OnClose and OnSave start off.
    ''' </summary>
    Private Function DefaultAutoGenerate() As DEinSE.AutoGenerate
        Dim ag As New DEinSE.AutoGenerate()
        ag.OnClose = False
        ag.OnSave = False
        Return ag
    End Function

    ''' <summary>
    ''' Shared draft settings for new outputs: Blatt is empty and OnlyIfUptodate is on.
    ''' </summary>
    Private Function DefaultDraftOptions() As DEinSE.DraftOptions
        Dim res As New DEinSE.DraftOptions()
        res.Blatt = ""
        res.OnlyIfUptodate = True
        Return res
    End Function

    ''' <summary>
    ''' New outputs get a Target whose Current is set to a new TargetCurrent.
    ''' </summary>
    Private Function DefaultTarget() As DEinSE.Target
        Dim res As New DEinSE.Target()
        res.Current = New DEinSE.TargetCurrent()
        Return res
    End Function

    ''' <summary>
    ''' Seed for the New file-export dialog: extension .dxf, active, with the shared sub-defaults.
    ''' </summary>
    Private Function DefaultExportOutput() As DEinSE.SaveAsFile2D
        Dim res As New DEinSE.SaveAsFile2D()
        res.AutoGenerate = DefaultAutoGenerate()
        res.DraftOptions = DefaultDraftOptions()
        res.Extension = ".dxf"
        res.Target = DefaultTarget()
        res.Active = True
        Return res
    End Function

    ''' <summary>
    ''' Seed for the picture dialog: .jpg at 150 DPI with Format SE, active.
    ''' </summary>
    Private Function DefaultSaveAsPictureOutput() As DEinSE.SaveAsPicture2D
        Dim res As New DEinSE.SaveAsPicture2D()
        res.AutoGenerate = DefaultAutoGenerate()
        res.DraftOptions = DefaultDraftOptions()
        res.Extension = ".jpg"
        res.Format = DEinSE.FormatEnum.SE
        res.DPI = 150
        res.Target = DefaultTarget()
        res.Active = True
        Return res
    End Function

    ''' <summary>
    ''' Seed for the print-to-file dialog: .ps with an empty printer name and Format SE, active.
    ''' </summary>
    Private Function DefaultPrinterOutput() As DEinSE.PrintToFile2D
        Dim res As New DEinSE.PrintToFile2D()
        res.AutoGenerate = DefaultAutoGenerate()
        res.DraftOptions = DefaultDraftOptions()
        res.Extension = ".ps"
        res.Format = DEinSE.FormatEnum.SE
        res.Printername = ""
        res.Target = DefaultTarget()
        res.Active = True
        Return res
    End Function

    Private Sub KonfigFormDFT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each caption is fetched with trans.late, which takes a numeric key and a German default
        ' text.
        Me.BTNOK.Text = trans.late(193, "OK")
        Me.BTNAbbruch.Text = trans.late(192, "Abbruch")
        Me.BTNNeu.Text = trans.late(5, "Eintrag neu")
        Me.BTNAendern.Text = trans.late(6, "Eintrag ändern")
        Me.ColumnHeader1.Text = trans.late(7, "Name")
        Me.BTNLoeschen.Text = trans.late(8, "Eintrag löschen")
        Me.Text = trans.late(9, "Einstellen")
        Me.miSaveAsPictureOutput.Text = trans.late(10, "Datei als Bild speichern")
        Me.MIExport.Text = trans.late(11, "Datei speichern unter")
        Me.miPrinterOutput.Text = trans.late(12, "Datei Druck in Datei")
    End Sub
End Class
