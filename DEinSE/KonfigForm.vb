''' <summary>
''' Edits the list of output entries (save as file, save as picture, print to file) that a Config
''' holds for the Solid Edge document type active when the form is built. The Data setter keeps the
''' Config and fills OutputList with one row per entry of the matching section, each row's Tag
''' holding a private wrapper around the entry. The getter reads the rows back, sorts them by
''' wrapper type into arrays, and writes them over that same section before returning the same
''' Config object. The new, edit and delete handlers change only the rows, so no change reaches the
''' Config until Data is read. The load routine and the two combo boxes set captions, the language
''' and the display design, and the design choice is also written to the registry.
''' </summary>
Friend Class KonfigForm
    'Die Aktuellen Konfigurationsdaten
    Private _config As Config

    'Der aktuelle Dokumenttyp
    Private _SEDocType As SolidEdgeFramework.DocumentTypeConstants

    Public Sub New()
        InitializeComponent()
        ' The document type is read only once, here, and every later branch uses this value. If
        ' the user switches documents while the form is open, the form still edits the first
        ' type's section. DEinSEModul.SEApp must already be set before the form is constructed.
        _SEDocType = DEinSEModul.SEApp.ActiveDocumentType
    End Sub

    ' Konfigurationsdaten
    Public Property Data() As Config
        Get
            'Listen zum übertragen
            Dim SaveAsFile3DList = New List(Of SaveAsFile3D)
            ' All six lists are built on every read, but a given document type uses only three of
            ' them: the 2D lists for draft documents and the 3D lists for the other types.
            Dim SaveAsPicture3DList = New List(Of SaveAsPicture3D)
            Dim PrintToFile3DList = New List(Of PrintToFile3D)
            Dim SaveAsFile2DList = New List(Of SaveAsFile2D)
            Dim SaveAsPicture2DList = New List(Of SaveAsPicture2D)
            Dim PrintToFile2DList = New List(Of PrintToFile2D)

            'Übertragen
            For Each lvi As ListViewItem In OutputList.Items
                ' Dispatch is on the exact runtime type of each row's Tag, which AddListItem sets
                ' to one of the six wrapper classes. A subclass of a wrapper would not match any
                ' case.
                Select Case lvi.Tag.GetType()
                    Case GetType(SaveAsFile3DListItem)
                        ' SaveAsFile3D
                        SaveAsFile3DList.Add(CType(lvi.Tag, SaveAsFile3DListItem).Data)
                    Case GetType(SaveAsPicture3DListItem)
                        ' SaveAsPicture3D
                        SaveAsPicture3DList.Add(CType(lvi.Tag, SaveAsPicture3DListItem).Data)
                    Case GetType(PrintToFile3DListItem)
                        ' PrintToFile3D
                        PrintToFile3DList.Add(CType(lvi.Tag, PrintToFile3DListItem).Data)

                    Case GetType(SaveAsFile2DListItem)
                        ' SaveAsFile2D
                        SaveAsFile2DList.Add(CType(lvi.Tag, SaveAsFile2DListItem).Data)
                    Case GetType(SaveAsPicture2DListItem)
                        ' SaveAsPicture2D
                        SaveAsPicture2DList.Add(CType(lvi.Tag, SaveAsPicture2DListItem).Data)
                    Case GetType(PrintToFile2DListItem)
                        ' PrintToFile2D
                        PrintToFile2DList.Add(CType(lvi.Tag, PrintToFile2DListItem).Data)
                    Case Else
                        ' Debug.Assert has no effect in release builds, so a row with an
                        ' unexpected Tag type is simply left out of the result there.
                        Debug.Assert(False)

                End Select
            Next

            ' Only the section for the current document type is rebuilt, and the other sections of
            ' _config stay as they were loaded. Each array replaces the old one outright and
            ' follows the row order. A list with no rows gives an empty array rather than Nothing:
            ' deleting every row of a part leaves Part.SaveAsFile3D with length 0. For document
            ' types not listed below, the lists are thrown away and _config comes back unchanged.
            Select Case _SEDocType
                Case SolidEdgeFramework.DocumentTypeConstants.igDraftDocument
                    ' The section is created on demand, so adding a first entry works when the
                    ' loaded config had no draft section.
                    If _config.Draft Is Nothing Then _config.Draft = New ConfigDraft
                    _config.Draft.SaveAsFile2D = SaveAsFile2DList.ToArray()
                    _config.Draft.SaveAsPicture2D = SaveAsPicture2DList.ToArray()
                    _config.Draft.PrintToFile2D = PrintToFile2DList.ToArray()

                ' Part and synchronous part documents share the Part section. The pairs below map
                ' in the same way onto Weldment, Sheetmetal and Assembly.
                Case SolidEdgeFramework.DocumentTypeConstants.igPartDocument, _
                    SolidEdgeFramework.DocumentTypeConstants.igSyncPartDocument
                    If _config.Part Is Nothing Then _config.Part = New ConfigPart
                    _config.Part.SaveAsFile3D = SaveAsFile3DList.ToArray()
                    _config.Part.SaveAsPicture3D = SaveAsPicture3DList.ToArray()
                    _config.Part.PrintToFile3D = PrintToFile3DList.ToArray()

                Case SolidEdgeFramework.DocumentTypeConstants.igWeldmentDocument, _
                SolidEdgeFramework.DocumentTypeConstants.igWeldmentAssemblyDocument
                    If _config.Weldment Is Nothing Then _config.Weldment = New ConfigWeldment
                    _config.Weldment.SaveAsFile3D = SaveAsFile3DList.ToArray()
                    _config.Weldment.SaveAsPicture3D = SaveAsPicture3DList.ToArray()
                    _config.Weldment.PrintToFile3D = PrintToFile3DList.ToArray()

                Case SolidEdgeFramework.DocumentTypeConstants.igSheetMetalDocument, _
                SolidEdgeFramework.DocumentTypeConstants.igSyncSheetMetalDocument
                    If _config.Sheetmetal Is Nothing Then _config.Sheetmetal = New ConfigSheetmetal
                    _config.Sheetmetal.SaveAsFile3D = SaveAsFile3DList.ToArray()
                    _config.Sheetmetal.SaveAsPicture3D = SaveAsPicture3DList.ToArray()
                    _config.Sheetmetal.PrintToFile3D = PrintToFile3DList.ToArray()

                Case SolidEdgeFramework.DocumentTypeConstants.igAssemblyDocument, _
                SolidEdgeFramework.DocumentTypeConstants.igSyncAssemblyDocument
                    If _config.Assembly Is Nothing Then _config.Assembly = New ConfigAssembly
                    _config.Assembly.SaveAsFile3D = SaveAsFile3DList.ToArray()
                    _config.Assembly.SaveAsPicture3D = SaveAsPicture3DList.ToArray()
                    _config.Assembly.PrintToFile3D = PrintToFile3DList.ToArray()
            End Select

            ' The Config passed to the setter is changed in place and returned. A caller holding
            ' its own reference therefore sees the new arrays even without using the return value.
            Return Me._config
        End Get
        Set(ByVal o As Config)
            'Daten Speichern
            _config = o

            'anzeigen
            If o IsNot Nothing Then
                ' Rows are appended for each array that is not Nothing, in the order file,
                ' picture, print, and the list is not cleared first. The setter therefore expects
                ' an empty OutputList. Passing Nothing stores Nothing and shows no rows.
                Select Case _SEDocType
                    Case SolidEdgeFramework.DocumentTypeConstants.igDraftDocument
                        ' The check uses _config.Draft while the loops read o.Draft. Both are the
                        ' same object because _config was just set to o.
                        If _config.Draft Is Nothing = False Then
                            ' SaveAsFile2D
                            If o.Draft.SaveAsFile2D IsNot Nothing Then
                                'eintragen sofern vorhanden.
                                For Each so In o.Draft.SaveAsFile2D
                                    AddListItem(New SaveAsFile2DListItem(so))
                                Next
                            End If

                            ' SaveAsPicture2D
                            If o.Draft.SaveAsPicture2D IsNot Nothing Then
                                'eintragen sofern vorhanden.
                                For Each so In o.Draft.SaveAsPicture2D
                                    AddListItem(New SaveAsPicture2DListItem(so))
                                Next
                            End If

                            ' PrintToFile2D
                            If o.Draft.PrintToFile2D IsNot Nothing Then
                                'eintragen sofern vorhanden.
                                For Each so In o.Draft.PrintToFile2D
                                    AddListItem(New PrintToFile2DListItem(so))
                                Next
                            End If
                        End If

                    ' The 3D cases below all follow one pattern and differ only in which section
                    ' of _config they read.
                    Case SolidEdgeFramework.DocumentTypeConstants.igPartDocument, _
                        SolidEdgeFramework.DocumentTypeConstants.igSyncPartDocument
                        If _config.Part Is Nothing = False Then
                            ' SaveAsFile3D
                            If _config.Part.SaveAsFile3D IsNot Nothing Then
                                'eintragen sofern vorhanden.
                                For Each so In _config.Part.SaveAsFile3D
                                    AddListItem(New SaveAsFile3DListItem(so))
                                Next
                            End If

                            ' SaveAsPicture3D
                            If _config.Part.SaveAsPicture3D IsNot Nothing Then
                                'eintragen sofern vorhanden.
                                For Each so In _config.Part.SaveAsPicture3D
                                    AddListItem(New SaveAsPicture3DListItem(so))
                                Next
                            End If

                            ' PrintToFile3D
                            If _config.Part.PrintToFile3D IsNot Nothing Then
                                'eintragen sofern vorhanden.
                                For Each so In _config.Part.PrintToFile3D
                                    AddListItem(New PrintToFile3DListItem(so))
                                Next
                            End If
                        End If

                    Case SolidEdgeFramework.DocumentTypeConstants.igWeldmentDocument, _
                    SolidEdgeFramework.DocumentTypeConstants.igWeldmentAssemblyDocument
                        If _config.Weldment Is Nothing = False Then
                            ' SaveAsFile3D
                            If _config.Weldment.SaveAsFile3D IsNot Nothing Then
                                'eintragen sofern vorhanden.
                                For Each so In _config.Weldment.SaveAsFile3D
                                    AddListItem(New SaveAsFile3DListItem(so))
                                Next
                            End If

                            ' SaveAsPicture3D
                            If _config.Weldment.SaveAsPicture3D IsNot Nothing Then
                                'eintragen sofern vorhanden.
                                For Each so In _config.Weldment.SaveAsPicture3D
                                    AddListItem(New SaveAsPicture3DListItem(so))
                                Next
                            End If

                            ' PrintToFile3D
                            If _config.Weldment.PrintToFile3D IsNot Nothing Then
                                'eintragen sofern vorhanden.
                                For Each so In _config.Weldment.PrintToFile3D
                                    AddListItem(New PrintToFile3DListItem(so))
                                Next
                            End If
                        End If

                    Case SolidEdgeFramework.DocumentTypeConstants.igSheetMetalDocument, _
                    SolidEdgeFramework.DocumentTypeConstants.igSyncSheetMetalDocument
                        If _config.Sheetmetal Is Nothing = False Then
                            ' SaveAsFile3D
                            If _config.Sheetmetal.SaveAsFile3D IsNot Nothing Then
                                'eintragen sofern vorhanden.
                                For Each so In _config.Sheetmetal.SaveAsFile3D
                                    AddListItem(New SaveAsFile3DListItem(so))
                                Next
                            End If

                            ' SaveAsPicture3D
                            If _config.Sheetmetal.SaveAsPicture3D IsNot Nothing Then
                                'eintragen sofern vorhanden.
                                For Each so In _config.Sheetmetal.SaveAsPicture3D
                                    AddListItem(New SaveAsPicture3DListItem(so))
                                Next
                            End If

                            ' PrintToFile3D
                            If _config.Sheetmetal.PrintToFile3D IsNot Nothing Then
                                'eintragen sofern vorhanden.
                                For Each so In _config.Sheetmetal.PrintToFile3D
                                    AddListItem(New PrintToFile3DListItem(so))
                                Next
                            End If
                        End If

                    Case SolidEdgeFramework.DocumentTypeConstants.igAssemblyDocument, _
                    SolidEdgeFramework.DocumentTypeConstants.igSyncAssemblyDocument
                        If _config.Assembly Is Nothing = False Then
                            ' SaveAsFile3D
                            If _config.Assembly.SaveAsFile3D IsNot Nothing Then
                                'eintragen sofern vorhanden.
                                For Each so In _config.Assembly.SaveAsFile3D
                                    AddListItem(New SaveAsFile3DListItem(so))
                                Next
                            End If

                            ' SaveAsPicture3D
                            If _config.Assembly.SaveAsPicture3D IsNot Nothing Then
                                'eintragen sofern vorhanden.
                                For Each so In _config.Assembly.SaveAsPicture3D
                                    AddListItem(New SaveAsPicture3DListItem(so))
                                Next
                            End If

                            ' PrintToFile3D
                            If _config.Assembly.PrintToFile3D IsNot Nothing Then
                                'eintragen sofern vorhanden.
                                For Each so In _config.Assembly.PrintToFile3D
                                    AddListItem(New PrintToFile3DListItem(so))
                                Next
                            End If
                        End If
                End Select
            End If

        End Set
    End Property

    Private Sub BTNNeu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNNeu.Click
        With CType(sender, Button)
            ' The context menu offers the three entry kinds and opens just below the button. The
            ' point is built from the button's Left, Top and Height, which are relative to its
            ' parent, and is then shown relative to the form.
            ContextMenu1.Show(Me, New Point(.Left, .Top + .Height))
        End With
    End Sub

    ''' <summary>
    ''' Dokument Eintrag hinzufügen
    ''' </summary>
    Private Sub MISaveAsFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MISaveAsFile.Click
        ' Draft documents get the DFT editor dialogs and 2D data, and every other document type
        ' gets the 3D dialogs. Each dialog starts from freshly built defaults, and a row is added
        ' only when the dialog returns OK, so cancelling leaves the list unchanged.
        Select Case _SEDocType
            Case SolidEdgeFramework.DocumentTypeConstants.igDraftDocument
                Dim frm As New DFTOutSave With {.Data = DefaultSaveAsFile2D()}
                If frm.ShowDialog = DialogResult.OK Then AddListItem(New SaveAsFile2DListItem(frm.Data))
            Case Else
                Dim frm As New OutSave With {.Data = DefaultSaveAsFile3D()}
                If frm.ShowDialog = DialogResult.OK Then AddListItem(New SaveAsFile3DListItem(frm.Data))
        End Select
    End Sub

    ''' <summary>
    ''' Bild Eintrag hinzufügen
    ''' </summary>
    Private Sub MiSaveAsPictureOutput_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MiSaveAsPictureOutput.Click
        ' Picture entries follow the same draft-versus-3D split and the same OK-only rule as the
        ' file entries above.
        Select Case _SEDocType
            Case SolidEdgeFramework.DocumentTypeConstants.igDraftDocument
                Dim frm As New DFTOutSaveAsPicture With {.Data = DefaultSaveAsPicture2D()}
                If frm.ShowDialog = DialogResult.OK Then AddListItem(New SaveAsPicture2DListItem(frm.Data))
            Case Else
                Dim frm As New OutSaveAsPicture With {.Data = DefaultSaveAsPicture3D()}
                If frm.ShowDialog = DialogResult.OK Then AddListItem(New SaveAsPicture3DListItem(frm.Data))
        End Select
    End Sub

    ''' <summary>
    ''' Druck Eintrag hinzufügen
    ''' </summary>
    Private Sub MiPrintToFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MiPrintToFile.Click
        ' Print entries follow the same split, with the 2D and 3D print defaults.
        Select Case _SEDocType
            Case SolidEdgeFramework.DocumentTypeConstants.igDraftDocument
                Dim frm As New DFTOutPrintout With {.Data = DefaultPrintToFile2D()}
                If frm.ShowDialog = DialogResult.OK Then AddListItem(New PrintToFile2DListItem(frm.Data))
            Case Else
                Dim frm As New OutPrintout With {.Data = DefaultPrintToFile3D()}
                If frm.ShowDialog = DialogResult.OK Then AddListItem(New PrintToFile3DListItem(frm.Data))
        End Select
    End Sub

    ''' <summary>
    ''' Eintrag bearbeiten
    ''' </summary>
    Private Sub BTNAendern_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTNAendern.Click
        ' Each selected row opens its own dialog in turn, so selecting three rows shows three
        ' dialogs one after another. The dialog receives the row's current data object, and on OK
        ' the returned frm.Data replaces it in the wrapper.
        For Each o As ListViewItem In OutputList.SelectedItems
            ' The With block only supplies .GetType() for the exact-type comparisons below. The
            ' same six wrapper types are recognised as in the Data getter, and rows of any other
            ' type are skipped.
            With CType(o.Tag, OutputListItem)
                '3D
                If .GetType() Is GetType(SaveAsFile3DListItem) Then
                    ' SaveAsFile3D
                    Dim frm As New OutSave With {.Data = CType(o.Tag, SaveAsFile3DListItem).Data}

                    If frm.ShowDialog = DialogResult.OK Then
                        CType(o.Tag, SaveAsFile3DListItem).Data = frm.Data
                        ' The entry's Ident may have changed in the dialog, so the row text is
                        ' refreshed. UpdateListItem finds the row by the wrapper's identity.
                        UpdateListItem(o.Tag)
                    End If
                ElseIf .GetType() Is GetType(SaveAsPicture3DListItem) Then
                    ' SaveAsPicture3D
                    Dim frm As New OutSaveAsPicture With {.Data = CType(o.Tag, SaveAsPicture3DListItem).Data}
                    If frm.ShowDialog = DialogResult.OK Then
                        CType(o.Tag, SaveAsPicture3DListItem).Data = frm.Data
                        UpdateListItem(o.Tag)
                    End If
                ElseIf .GetType() Is GetType(PrintToFile3DListItem) Then
                    ' PrintToFile3D
                    Dim frm As New OutPrintout With {.Data = CType(o.Tag, PrintToFile3DListItem).Data}
                    If frm.ShowDialog = DialogResult.OK Then
                        CType(o.Tag, PrintToFile3DListItem).Data = frm.Data
                        UpdateListItem(o.Tag)
                    End If
                    '2D
                ElseIf .GetType() Is GetType(SaveAsFile2DListItem) Then
                    ' SaveAsFile2D
                    Dim frm As New DFTOutSave With {.Data = CType(o.Tag, SaveAsFile2DListItem).Data}

                    If frm.ShowDialog = DialogResult.OK Then
                        CType(o.Tag, SaveAsFile2DListItem).Data = frm.Data
                        ' The 2D branches mirror the 3D ones, using the DFT dialogs.
                        UpdateListItem(o.Tag)
                    End If
                ElseIf .GetType() Is GetType(SaveAsPicture2DListItem) Then
                    ' SaveAsPicture2D
                    Dim frm As New DFTOutSaveAsPicture With {.Data = CType(o.Tag, SaveAsPicture2DListItem).Data}
                    If frm.ShowDialog = DialogResult.OK Then
                        CType(o.Tag, SaveAsPicture2DListItem).Data = frm.Data
                        UpdateListItem(o.Tag)
                    End If
                ElseIf .GetType() Is GetType(PrintToFile2DListItem) Then
                    ' PrintToFile2D
                    Dim frm As New DFTOutPrintout With {.Data = CType(o.Tag, PrintToFile2DListItem).Data}
                    If frm.ShowDialog = DialogResult.OK Then
                        CType(o.Tag, PrintToFile2DListItem).Data = frm.Data
                        UpdateListItem(o.Tag)
                    End If

                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Eintrag löschen
    ''' </summary>
    Private Sub BTNLoeschen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTNLoeschen.Click
        For Each o As ListViewItem In OutputList.SelectedItems
            ' Removing a row also drops its wrapper, so the entry disappears from the Config the
            ' next time Data is read.
            OutputList.Items.Remove(o)
        Next
    End Sub

    ''' <summary>
    ''' Fügt ein Eintrag in die Liste hinzu und zeigt es auch an.
    ''' </summary>
    Private Sub AddListItem(ByVal o As OutputListItem)
        ' The row text is the wrapper's Name, which is the entry's Ident. The Tag is the wrapper
        ' itself, and both the getter and the edit handler rely on that.
        Dim lvi As ListViewItem = OutputList.Items.Add(o.Name)
        lvi.Tag = o
    End Sub

    ''' <summary>
    ''' Listeneintrag aktualisieren
    ''' </summary>
    Private Sub UpdateListItem(ByVal o As OutputListItem)
        For Each it As ListViewItem In OutputList.Items
            ' The comparison is by reference, not by text, so only the row holding this exact
            ' wrapper is renamed, even when two entries share the same Ident.
            If it.Tag Is o Then
                it.Text = o.Name
            End If
        Next
    End Sub


    ''' <summary>
    ''' Common base for the six row wrappers. Its only contract is Name, which supplies the row
    ''' text. The protected constructor allows only derived classes to create instances.
    ''' </summary>
    Private MustInherit Class OutputListItem
        Protected Sub New()
        End Sub

        Public MustOverride ReadOnly Property Name() As String
    End Class

    ' Type SaveAsFile3D
    Private Class SaveAsFile3DListItem
        Inherits OutputListItem

        ''' <summary>
        ''' The wrapper holds a reference to the entry, not a copy. The edit handler swaps in the
        ''' dialog's result through the Data setter.
        ''' </summary>
        Private _data As SaveAsFile3D

        Public Property Data() As SaveAsFile3D
            Get
                Return Me._data
            End Get
            Set(ByVal value As SaveAsFile3D)
                Me._data = value
            End Set
        End Property

        Public Sub New(ByVal o As SaveAsFile3D)
            Me._data = o
        End Sub


        Public Overrides ReadOnly Property Name() As String
            Get
                ' Name reads Ident afresh on every call, so the row text matches the current data
                ' once UpdateListItem runs.
                Return Me._data.Ident
            End Get
        End Property
    End Class

    ' Type SaveAsPicture3D
    Private Class SaveAsPicture3DListItem
        Inherits OutputListItem

        ''' <summary>
        ''' The same pattern as the save-as-file wrapper, for picture entries.
        ''' </summary>
        Private _data As SaveAsPicture3D

        Public Property Data() As SaveAsPicture3D
            Get
                Return Me._data
            End Get
            Set(ByVal value As SaveAsPicture3D)
                Me._data = value
            End Set
        End Property

        Public Sub New(ByVal o As SaveAsPicture3D)
            Me._data = o
        End Sub


        Public Overrides ReadOnly Property Name() As String
            Get
                Return Me._data.Ident
            End Get
        End Property

    End Class

    ' Type PrintToFile3D
    Private Class PrintToFile3DListItem
        Inherits OutputListItem
        ''' <summary>
        ''' The same pattern, for 3D print entries.
        ''' </summary>
        Private _data As PrintToFile3D

        Public Property Data() As PrintToFile3D
            Get
                Return Me._data
            End Get
            Set(ByVal value As PrintToFile3D)
                Me._data = value
            End Set
        End Property

        Public Sub New(ByVal o As PrintToFile3D)
            Me._data = o
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return Me._data.Ident
            End Get
        End Property
    End Class

    ' Type SaveAsFile2D
    Private Class SaveAsFile2DListItem
        Inherits OutputListItem

        ''' <summary>
        ''' The 2D wrappers below repeat the 3D pattern for draft entry types.
        ''' </summary>
        Private _data As SaveAsFile2D

        Public Property Data() As SaveAsFile2D
            Get
                Return Me._data
            End Get
            Set(ByVal value As SaveAsFile2D)
                Me._data = value
            End Set
        End Property

        Public Sub New(ByVal o As SaveAsFile2D)
            Me._data = o
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return Me._data.Ident
            End Get
        End Property
    End Class

    ' Type SaveAsPicture2D
    Private Class SaveAsPicture2DListItem
        Inherits OutputListItem

        ''' <summary>
        ''' The same pattern, for 2D picture entries.
        ''' </summary>
        Private _data As SaveAsPicture2D

        Public Property Data() As SaveAsPicture2D
            Get
                Return Me._data
            End Get
            Set(ByVal value As SaveAsPicture2D)
                Me._data = value
            End Set
        End Property

        Public Sub New(ByVal o As SaveAsPicture2D)
            Me._data = o
        End Sub


        Public Overrides ReadOnly Property Name() As String
            Get
                Return Me._data.Ident
            End Get
        End Property
    End Class

    ' Type PrintToFile2D
    Private Class PrintToFile2DListItem
        Inherits OutputListItem

        ''' <summary>
        ''' The same pattern, for 2D print entries.
        ''' </summary>
        Private _data As PrintToFile2D

        Public Property Data() As PrintToFile2D
            Get
                Return Me._data
            End Get
            Set(ByVal value As PrintToFile2D)
                Me._data = value
            End Set
        End Property

        Public Sub New(ByVal o As PrintToFile2D)
            Me._data = o
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return Me._data.Ident
            End Get
        End Property
    End Class

    Private Function DefaultAutoGenerate() As AutoGenerate
        ' Both triggers start switched off, so a new entry runs on close or save only after the
        ' user enables it in its dialog.
        Dim o As New AutoGenerate With {.OnClose = False, .OnSave = False}
        Return o
    End Function

    Private Function DefaultDraftOptions() As DraftOptions
        ' OnlyIfUptodate starts as True for new draft entries.
        Dim o As New DraftOptions With {.Blatt = "", .OnlyIfUptodate = True}
        Return o
    End Function

    Private Function DefaultTarget() As Target
        ' Each call builds a new Target and TargetCurrent, so no two entries share one target
        ' object that an edit could change for both.
        Dim o As New Target With {.Current = New TargetCurrent}
        Return o
    End Function

    Private Function DefaultUsage() As UsageValue()
        Dim o As New List(Of UsageValue)
        ' Each new entry starts with a single usage value, Id "Default" and Use True, returned as
        ' a one-element array.
        Dim v As New UsageValue With {.Id = "Default", .Use = True}
        o.Add(v)
        Return o.ToArray
    End Function

    Private Function DefaultSaveAsFile2D() As SaveAsFile2D
        ' New 2D file entries export to .dxf and start active, with the shared defaults for
        ' triggers, draft options, target and usage.
        Dim o As New SaveAsFile2D With {.AutoGenerate = DefaultAutoGenerate(), _
                                        .DraftOptions = DefaultDraftOptions(), _
                                        .Extension = ".dxf", _
                                        .Target = DefaultTarget(), _
                                        .Active = True, _
                                        .Usage = DefaultUsage()}
        Return o
    End Function

    Private Function DefaultSaveAsPicture2D() As SaveAsPicture2D
        ' New 2D picture entries use .jpg at 150 DPI with FormatEnum.SE.
        Dim o As New SaveAsPicture2D With {.AutoGenerate = DefaultAutoGenerate(), _
                                           .DraftOptions = DefaultDraftOptions(), _
                                           .Extension = ".jpg", _
                                           .Format = FormatEnum.SE, _
                                           .DPI = 150, _
                                           .Target = DefaultTarget(), _
                                           .Active = True, _
                                           .Usage = DefaultUsage()}
        Return o
    End Function

    Private Function DefaultPrintToFile2D() As PrintToFile2D
        ' New 2D print entries use the .ps extension with FormatEnum.SE.
        Dim o As New PrintToFile2D With {.AutoGenerate = DefaultAutoGenerate(), _
                                         .DraftOptions = DefaultDraftOptions(), _
                                         .Extension = ".ps", _
                                         .Format = FormatEnum.SE, _
                                         .Printername = "", _
                                         .Target = DefaultTarget(), _
                                         .Active = True, _
                                         .Usage = DefaultUsage()}
        Return o
    End Function

    Private Function DefaultSaveAsFile3D() As SaveAsFile3D
        ' New 3D file entries use the .igs extension and carry no draft options, because those
        ' belong to drawings only.
        Dim o As New SaveAsFile3D With {.AutoGenerate = DefaultAutoGenerate(), _
                                        .Extension = ".igs", _
                                        .Target = DefaultTarget(), _
                                        .Active = True, _
                                        .Usage = DefaultUsage(), _
                                        .ConfigurationFile = ""}
        Return o
    End Function

    Private Function DefaultSaveAsPicture3D() As SaveAsPicture3D
        ' New 3D picture entries use .jpg at 300 DPI, double the 150 used for drawings.
        Dim o As New SaveAsPicture3D With {.AutoGenerate = DefaultAutoGenerate(), _
                                           .Extension = ".jpg", _
                                           .Height = -1, _
                                           .Width = -1, _
                                           .DPI = 300, _
                                           .Target = DefaultTarget(), _
                                           .Active = True, _
                                           .Usage = DefaultUsage()}
        Return o
    End Function

    Private Function DefaultPrintToFile3D() As PrintToFile3D
        ' New 3D print entries match the 2D print defaults except that they have no draft options.
        Dim o As New PrintToFile3D With {.AutoGenerate = DefaultAutoGenerate(), _
                                         .Extension = ".ps", _
                                         .Format = FormatEnum.SE, _
                                         .Printername = "", _
                                         .Target = DefaultTarget(), _
                                         .Active = True, _
                                         .Usage = DefaultUsage()}
        Return o
    End Function

    Private Sub KonfigForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The setup sits in its own routine so it can run again after a language change.
        KonfigFormLoad()
    End Sub

    ''' <summary>
    ''' Initialisierung Neu
    ''' </summary>
    Private Sub KonfigFormLoad()
        ' Every caption is fetched again through trans.late on each run, so a second call after
        ' the language changes relabels all the controls.
        BTNOK.Text = trans.late(193, "OK")
        BTNAbbruch.Text = trans.late(192, "Abbruch")
        BTNNeu.Text = trans.late(5, "Eintrag neu")
        BTNAendern.Text = trans.late(6, "Eintrag ändern")
        ColumnHeader1.Text = trans.late(7, "Name")
        BTNLoeschen.Text = trans.late(8, "Eintrag löschen")
        Me.Text = trans.late(9, "Einstellen")
        MiSaveAsPictureOutput.Text = trans.late(10, "Datei als Bild speichern")
        MISaveAsFile.Text = trans.late(11, "Datei speichern unter")
        MiPrintToFile.Text = trans.late(12, "Datei Druck in Datei")

        'Sprache Init
        LblSprache.Text = trans.late(70, "Sprache")
        ' DropDownList allows only listed languages to be chosen. The items are cleared first
        ' because this routine runs again on each language change.
        SprachauswahlBox.DropDownStyle = ComboBoxStyle.DropDownList
        SprachauswahlBox.Items.Clear()
        ' Each matching file in AppPath becomes an item named by its lowercased base name; for
        ' example, DE.txt becomes "de".
        For Each lng In IO.Directory.GetFiles(AppPath, "??.txt")
            SprachauswahlBox.Items.Add(IO.Path.GetFileNameWithoutExtension(lng).ToLower())
        Next
        ' Setting Text selects the matching item, which can raise SelectedIndexChanged. The
        ' handler does nothing when the text already equals trans.Language, so no loop results.
        SprachauswahlBox.Text = trans.Language

        'Design Init
        LblDesign.Text = trans.late(71, "Design")
        DesignAuswahlBox.DropDownStyle = ComboBoxStyle.DropDownList
        DesignAuswahlBox.Items.Clear()
        ' The design names are translated, so the stored Design value is compared against text in
        ' the current language.
        DesignAuswahlBox.Items.Add(trans.late(72, "Klassisch"))
        DesignAuswahlBox.Items.Add(trans.late(73, "AppIcons"))
        ' GetDesignFromRegistry loads the stored choice into Design before it is selected in the
        ' box.
        GetDesignFromRegistry()
        DesignAuswahlBox.Text = Design
    End Sub

    Private Sub OutputList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutputList.DoubleClick
        'Wie Klick auf Eintrag Anpassen
        BTNAendern_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Anwendungssprache ändern
    ''' </summary>
    Private Sub SprachauswahlBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SprachauswahlBox.SelectedIndexChanged
        'Ausgewählte Sprache übernehmen
        If Not SprachauswahlBox.Text.Equals(trans.Language) Then
            ' The new language is set before the setup reruns, so trans.late returns texts in that
            ' language. The rerun clears and refills both combo boxes.
            trans.Language = SprachauswahlBox.Text
            KonfigFormLoad()
            ' Invalidate(True) also repaints the child controls, so every relabelled control is
            ' redrawn.
            Me.Invalidate(True)
        End If
    End Sub

    ''' <summary>
    ''' Design in der Registry speichern
    ''' </summary>
    Private Sub DesignAuswahlBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DesignAuswahlBox.SelectedIndexChanged
        ' The value is written only when the selection actually differs from the current Design,
        ' which skips the write when the setup code selects the stored value.
        If Not DesignAuswahlBox.Text.Equals(Design) Then
            Design = DesignAuswahlBox.Text
            With Microsoft.Win32.Registry.CurrentUser
                ' CreateSubKey opens each key if it already exists and creates it otherwise. Using
                ' disposes all three keys once the value is written under the current user's
                ' Software branch.
                Using Software = .CreateSubKey("Software"), Firma = Software.CreateSubKey("BraleVo"), Anwendung = Firma.CreateSubKey("DEinSE")
                    Anwendung.SetValue("Design", Design)
                End Using
            End With
        End If
    End Sub
End Class
