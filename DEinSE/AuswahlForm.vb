' Keeps named sets of ticks for the current Solid Edge document type, saying which configured
' outputs are used, and lets the user edit them in a checked list box. Each output entry of the
' matching config section has a Usage array of UsageValue records, one per selection name, whose
' Use holds the tick. GUIFromConfig copies one name's ticks into the list box and ConfigFromGUI
' copies them back. Switching the name combo saves the old name, then loads the new one.
' LoadUserSettings must run first, since only it sets userConfig and docEnvironment, and
' UpdateUserSettings writes the edited config to disk.
Imports SolidEdgeFramework

Friend Class AuswahlForm
    ''' <summary>
    ''' Immutable pair of an output Ident and its tick. One is built per row when the checked list
    ''' box is read, and one per output entry when it is filled.
    ''' </summary>
    Public Class ListItem
        Public Sub New(itemName As String, itemActive As Boolean)
            Me.Name = itemName
            Me.Active = itemActive
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property Active As Boolean
    End Class

    ''' <summary>
    ''' Config read by LoadUserSettings. Every per-name edit changes it in memory, and only
    ''' UpdateUserSettings writes it out. While it is Nothing, ConfigFromGUI and RemoveFromConfig do
    ''' nothing and GUIFromConfig empties the list box.
    ''' </summary>
    Private userConfig As Config
    ''' <summary>
    ''' Chooses the config section that every walk uses: part, weldment, sheet metal and assembly
    ''' types use the 3D lists of their section, and draft uses the 2D lists. Any other value
    ''' matches no Case, so nothing is read or changed.
    ''' </summary>
    Private docEnvironment As DocumentTypeConstants
    ''' <summary>
    ''' Name whose ticks the list box currently shows, set at the end of GUIFromConfig.
    ''' ConfigFromGUI ignores Nothing, which is why BtnMinus_Click clears it after deleting a name.
    ''' </summary>
    Private lastSelectedName As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Snapshot of the checked list box as ListItem values. The getter builds a new array on every
    ''' read, so GetUsagesForDocType rebuilds it once for each output entry it handles.
    ''' </summary>
    Private Property DataOfCheckedListBox As ListItem()
        Get
            Dim returnList As New List(Of ListItem)
            For i As Integer = 0 To Me.Clb1.Items.Count - 1
                ' CStr of a row gives back the text it was added with in the setter, which is the
                ' output's Ident.
                returnList.Add(New ListItem(CStr(Me.Clb1.Items(i)), Me.Clb1.GetItemChecked(i)))
            Next
            Return returnList.ToArray
        End Get
        Set(value As ListItem())
            ' Nothing leaves the rows as they are, while an empty array clears them. GUIFromConfig
            ' always passes an array, so it always replaces the rows.
            If value Is Nothing Then
                Exit Property
            End If
            ' BeginUpdate holds off redrawing while rows are replaced. The Finally makes sure
            ' EndUpdate runs even if adding a row throws, so the control is not left frozen.
            Me.Clb1.BeginUpdate()
            Try
                Me.Clb1.Items.Clear()
                For Each item As ListItem In value
                    Me.Clb1.Items.Add(item.Name, item.Active)
                Next
                ' Setting SelectedIndex to 0 on an empty list box is out of range, so the first
                ' row is selected only when one exists.
                If Me.Clb1.Items.Count > 0 Then
                    Me.Clb1.SelectedIndex = 0
                End If
            Finally
                Me.Clb1.EndUpdate()
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Loads the config and the document type that the other methods rely on. Without this call
    ''' userConfig stays Nothing, so the walks change nothing.
    ''' </summary>
    Public Sub LoadUserSettings(SEDocType As DocumentTypeConstants)
        userConfig = ReadConfig()
        docEnvironment = SEDocType
        FillSelectionNameBoxFromConfig()
        ' Runs once per name, from last to first. Each pass loads the name into the list box and
        ' writes it straight back, so every shown output gets a usage entry for every name. Until
        ' then an output with no entry for a name falls back to its own Active flag. Afterwards the
        ' name shown in the name box is loaded again, so the list box and lastSelectedName hold it.
        For i As Integer = SelectionNameBox.Items.Count - 1 To 0 Step -1
            GUIFromConfig(CStr(SelectionNameBox.Items(i)))
            ConfigFromGUI(CStr(SelectionNameBox.Items(i)))
        Next
        GUIFromConfig(CStr(SelectionNameBox.SelectedItem))
    End Sub

    ''' <summary>
    ''' Saves the shown ticks under lastSelectedName first, because ticks changed without switching
    ''' names exist only in the list box. Then the whole userConfig is written to ConfigFileName.
    ''' </summary>
    Public Sub UpdateUserSettings()
        ConfigFromGUI(lastSelectedName)
        Dim cw As New ConfigWriter
        cw.Write(ConfigFileName, userConfig)
    End Sub

    ''' <summary>
    ''' Sets each caption from DEinSEModul.trans.late when the form loads.
    ''' </summary>
    Private Sub AuswahlForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BtnOK.Text = DEinSEModul.trans.late(193, "OK")
        BtnAbbruch.Text = DEinSEModul.trans.late(192, "Abbruch")
        Me.Label1.Text = DEinSEModul.trans.late(28, "Folgende angekreuzte Formate sollen erzeugt werden")
        Me.Text = DEinSEModul.trans.late(22, "Auswählen")
        Me.LabelAuswahlName.Text = DEinSEModul.trans.late(196, "Auswahlname")
    End Sub

    ''' <summary>
    ''' Lists the names known for this document type and preselects Default. The match is exact and
    ''' case-sensitive. If no name equals Default, defaultIndex stays 0 and the first name is
    ''' selected. For names Fast, Default, Full the selected index is 1.
    ''' </summary>
    Private Sub FillSelectionNameBoxFromConfig()
        Dim nameList As List(Of String) = GetSelectionNameListOfEnvironment(docEnvironment, userConfig)
        Dim defaultIndex As Integer
        For Each selName As String In nameList
            Me.SelectionNameBox.Items.Add(selName)
            If selName.Equals("Default") Then
                defaultIndex = Me.SelectionNameBox.Items.Count - 1
            End If
        Next
        Me.SelectionNameBox.SelectedIndex = defaultIndex
    End Sub

    Private Sub SelectionNameBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SelectionNameBox.SelectedIndexChanged
        ' Order matters here. The list box still shows the ticks of the previously shown name, so
        ' they are saved under lastSelectedName before GUIFromConfig replaces them. When
        ' lastSelectedName is Nothing, nothing is saved. Removing the selected name may raise this
        ' with no selection (Mono's ComboBox does); that shows no name, so nothing is saved or loaded.
        If Me.SelectionNameBox.SelectedItem Is Nothing Then Exit Sub
        ConfigFromGUI(lastSelectedName)
        GUIFromConfig(Me.SelectionNameBox.SelectedItem.ToString)
    End Sub

    ''' <summary>
    ''' Writes the list box ticks into the config under selectionName: the Usage of each output
    ''' entry in the section for docEnvironment is rebuilt by GetUsagesForDocType. Print-to-file
    ''' entries are only touched when Printername is non-empty, the same filter GUIFromConfig uses,
    ''' so the outputs written match the rows listed.
    ''' </summary>
    Private Sub ConfigFromGUI(selectionName As String)
        ' A Nothing name means no name's ticks are on display, either because none was loaded yet
        ' or because it was just deleted, so there is nothing to save.
        If selectionName Is Nothing OrElse userConfig Is Nothing Then
            Exit Sub
        End If

        ' The Select Case picks the section. Each Case then handles its file, picture and print
        ' lists in that order.
        Select Case docEnvironment
            Case DocumentTypeConstants.igPartDocument, DocumentTypeConstants.igSyncPartDocument
                If Not userConfig.Part Is Nothing Then
                    With userConfig.Part
                        If Not .SaveAsFile3D Is Nothing Then
                            For Each item In .SaveAsFile3D
                                item.Usage = GetUsagesForDocType(item.Usage, selectionName, item.Ident)
                            Next
                        End If
                        If Not .SaveAsPicture3D Is Nothing Then
                            For Each item In .SaveAsPicture3D
                                item.Usage = GetUsagesForDocType(item.Usage, selectionName, item.Ident)
                            Next
                        End If
                        If Not .PrintToFile3D Is Nothing Then
                            For Each item In .PrintToFile3D
                                ' Print entries without a printer name are neither shown nor
                                ' saved.
                                If item.Printername.Length > 0 Then
                                    item.Usage = GetUsagesForDocType(item.Usage, selectionName, item.Ident)
                                End If
                            Next
                        End If
                    End With
                End If
            ' Weldment and weldment assembly documents share the Weldment section.
            Case DocumentTypeConstants.igWeldmentDocument, DocumentTypeConstants.igWeldmentAssemblyDocument
                If Not userConfig.Weldment Is Nothing Then
                    With userConfig.Weldment
                        If Not .SaveAsFile3D Is Nothing Then
                            For Each item In .SaveAsFile3D
                                item.Usage = GetUsagesForDocType(item.Usage, selectionName, item.Ident)
                            Next
                        End If
                        If Not .SaveAsPicture3D Is Nothing Then
                            For Each item In .SaveAsPicture3D
                                item.Usage = GetUsagesForDocType(item.Usage, selectionName, item.Ident)
                            Next
                        End If
                        If Not .PrintToFile3D Is Nothing Then
                            For Each item In .PrintToFile3D
                                If item.Printername.Length > 0 Then
                                    item.Usage = GetUsagesForDocType(item.Usage, selectionName, item.Ident)
                                End If
                            Next
                        End If
                    End With
                End If
            Case DocumentTypeConstants.igSheetMetalDocument, DocumentTypeConstants.igSyncSheetMetalDocument
                If Not userConfig.Sheetmetal Is Nothing Then
                    With userConfig.Sheetmetal
                        If Not .SaveAsFile3D Is Nothing Then
                            For Each item In .SaveAsFile3D
                                item.Usage = GetUsagesForDocType(item.Usage, selectionName, item.Ident)
                            Next
                        End If
                        If Not .SaveAsPicture3D Is Nothing Then
                            For Each item In .SaveAsPicture3D
                                item.Usage = GetUsagesForDocType(item.Usage, selectionName, item.Ident)
                            Next
                        End If
                        If Not .PrintToFile3D Is Nothing Then
                            For Each item In .PrintToFile3D
                                If item.Printername.Length > 0 Then
                                    item.Usage = GetUsagesForDocType(item.Usage, selectionName, item.Ident)
                                End If
                            Next
                        End If
                    End With
                End If
            Case DocumentTypeConstants.igAssemblyDocument, DocumentTypeConstants.igSyncAssemblyDocument
                If Not userConfig.Assembly Is Nothing Then
                    With userConfig.Assembly
                        If Not .SaveAsFile3D Is Nothing Then
                            For Each item In .SaveAsFile3D
                                item.Usage = GetUsagesForDocType(item.Usage, selectionName, item.Ident)
                            Next
                        End If
                        If Not .SaveAsPicture3D Is Nothing Then
                            For Each item In .SaveAsPicture3D
                                item.Usage = GetUsagesForDocType(item.Usage, selectionName, item.Ident)
                            Next
                        End If
                        If Not .PrintToFile3D Is Nothing Then
                            For Each item In .PrintToFile3D
                                If item.Printername.Length > 0 Then
                                    item.Usage = GetUsagesForDocType(item.Usage, selectionName, item.Ident)
                                End If
                            Next
                        End If
                    End With
                End If
            ' Draft documents use the 2D lists instead of the 3D ones. The walk is otherwise the
            ' same.
            Case DocumentTypeConstants.igDraftDocument
                If Not userConfig.Draft Is Nothing Then
                    With userConfig.Draft
                        If Not .SaveAsFile2D Is Nothing Then
                            For Each item In .SaveAsFile2D
                                item.Usage = GetUsagesForDocType(item.Usage, selectionName, item.Ident)
                            Next
                        End If
                        If Not .SaveAsPicture2D Is Nothing Then
                            For Each item In .SaveAsPicture2D
                                item.Usage = GetUsagesForDocType(item.Usage, selectionName, item.Ident)
                            Next
                        End If
                        If Not .PrintToFile2D Is Nothing Then
                            For Each item In .PrintToFile2D
                                If item.Printername.Length > 0 Then
                                    item.Usage = GetUsagesForDocType(item.Usage, selectionName, item.Ident)
                                End If
                            Next
                        End If
                    End With
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Deletes the usage entries for selectionName from the outputs of the current document type's
    ''' section, using the same lists and printer-name filter as ConfigFromGUI. Sections for other
    ''' document types keep their entries for that name.
    ''' </summary>
    Private Sub RemoveFromConfig(selectionName As String)
        If selectionName Is Nothing OrElse userConfig Is Nothing Then
            Exit Sub
        End If

        Select Case docEnvironment
            Case DocumentTypeConstants.igPartDocument, DocumentTypeConstants.igSyncPartDocument
                If Not userConfig.Part Is Nothing Then
                    With userConfig.Part
                        If Not .SaveAsFile3D Is Nothing Then
                            For Each item In .SaveAsFile3D
                                item.Usage = RemoveFromUsage(item.Usage, selectionName)
                            Next
                        End If
                        If Not .SaveAsPicture3D Is Nothing Then
                            For Each item In .SaveAsPicture3D
                                item.Usage = RemoveFromUsage(item.Usage, selectionName)
                            Next
                        End If
                        If Not .PrintToFile3D Is Nothing Then
                            For Each item In .PrintToFile3D
                                If item.Printername.Length > 0 Then
                                    item.Usage = RemoveFromUsage(item.Usage, selectionName)
                                End If
                            Next
                        End If
                    End With
                End If
            Case DocumentTypeConstants.igWeldmentDocument, DocumentTypeConstants.igWeldmentAssemblyDocument
                If Not userConfig.Weldment Is Nothing Then
                    With userConfig.Weldment
                        If Not .SaveAsFile3D Is Nothing Then
                            For Each item In .SaveAsFile3D
                                item.Usage = RemoveFromUsage(item.Usage, selectionName)
                            Next
                        End If
                        If Not .SaveAsPicture3D Is Nothing Then
                            For Each item In .SaveAsPicture3D
                                item.Usage = RemoveFromUsage(item.Usage, selectionName)
                            Next
                        End If
                        If Not .PrintToFile3D Is Nothing Then
                            For Each item In .PrintToFile3D
                                If item.Printername.Length > 0 Then
                                    item.Usage = RemoveFromUsage(item.Usage, selectionName)
                                End If
                            Next
                        End If
                    End With
                End If
            Case DocumentTypeConstants.igSheetMetalDocument, DocumentTypeConstants.igSyncSheetMetalDocument
                If Not userConfig.Sheetmetal Is Nothing Then
                    With userConfig.Sheetmetal
                        If Not .SaveAsFile3D Is Nothing Then
                            For Each item In .SaveAsFile3D
                                item.Usage = RemoveFromUsage(item.Usage, selectionName)
                            Next
                        End If
                        If Not .SaveAsPicture3D Is Nothing Then
                            For Each item In .SaveAsPicture3D
                                item.Usage = RemoveFromUsage(item.Usage, selectionName)
                            Next
                        End If
                        If Not .PrintToFile3D Is Nothing Then
                            For Each item In .PrintToFile3D
                                If item.Printername.Length > 0 Then
                                    item.Usage = RemoveFromUsage(item.Usage, selectionName)
                                End If
                            Next
                        End If
                    End With
                End If
            Case DocumentTypeConstants.igAssemblyDocument, DocumentTypeConstants.igSyncAssemblyDocument
                If Not userConfig.Assembly Is Nothing Then
                    With userConfig.Assembly
                        If Not .SaveAsFile3D Is Nothing Then
                            For Each item In .SaveAsFile3D
                                item.Usage = RemoveFromUsage(item.Usage, selectionName)
                            Next
                        End If
                        If Not .SaveAsPicture3D Is Nothing Then
                            For Each item In .SaveAsPicture3D
                                item.Usage = RemoveFromUsage(item.Usage, selectionName)
                            Next
                        End If
                        If Not .PrintToFile3D Is Nothing Then
                            For Each item In .PrintToFile3D
                                If item.Printername.Length > 0 Then
                                    item.Usage = RemoveFromUsage(item.Usage, selectionName)
                                End If
                            Next
                        End If
                    End With
                End If
            Case DocumentTypeConstants.igDraftDocument
                If Not userConfig.Draft Is Nothing Then
                    With userConfig.Draft
                        If Not .SaveAsFile2D Is Nothing Then
                            For Each item In .SaveAsFile2D
                                item.Usage = RemoveFromUsage(item.Usage, selectionName)
                            Next
                        End If
                        If Not .SaveAsPicture2D Is Nothing Then
                            For Each item In .SaveAsPicture2D
                                item.Usage = RemoveFromUsage(item.Usage, selectionName)
                            Next
                        End If
                        If Not .PrintToFile2D Is Nothing Then
                            For Each item In .PrintToFile2D
                                If item.Printername.Length > 0 Then
                                    item.Usage = RemoveFromUsage(item.Usage, selectionName)
                                End If
                            Next
                        End If
                    End With
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Returns usage without the entries whose Id equals selectionName, or Nothing when none
    ''' remain. An output whose only entry was that name therefore ends with Usage Nothing and shows
    ''' its Active flag afterwards. Example: with entries Default and Fast, removing Fast returns an
    ''' array holding only Default.
    ''' </summary>
    Private Function RemoveFromUsage(usage As UsageValue(), selectionName As String) As UsageValue()
        Dim usageList As New List(Of UsageValue)
        If Not usage Is Nothing Then
            usageList = usage.ToList
        End If
        ' The loop runs over the original array while removing from the copy, so the collection
        ' being enumerated is never changed.
        For Each item As UsageValue In usage
            If item.Id.Equals(selectionName) Then
                usageList.Remove(item)
            End If
        Next
        If usageList.Count > 0 Then
            Return usageList.ToArray
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns usage with the entry for selectionName set to the tick of the list box row whose
    ''' Name equals ident. A new UsageValue is appended if the name has no entry yet. When no row
    ''' has that ident, the entries come back unchanged. An empty result becomes Nothing, as in
    ''' RemoveFromUsage.
    ''' </summary>
    Private Function GetUsagesForDocType(usage As UsageValue(), selectionName As String, ident As String) As UsageValue()
        Dim usageList As New List(Of UsageValue)
        If Not usage Is Nothing Then
            usageList = usage.ToList
        End If
        ' Only the first row with this ident counts; the Exit For after it ends the search.
        For Each entry As ListItem In Me.DataOfCheckedListBox
            If entry.Name.Equals(ident) Then
                Dim selectionNameMissing As Boolean = True
                For Each item In usageList
                    ' String.Equals is exact and case-sensitive, so Fast and fast get separate
                    ' entries.
                    If selectionName.Equals(item.Id) Then
                        item.Use = entry.Active
                        selectionNameMissing = False
                        Exit For
                    End If
                Next
                ' Example: usage holds Default with Use True, selectionName is Fast and row A is
                ' unticked. No entry has Id Fast, so Fast with Use False is appended and two
                ' entries are returned.
                If selectionNameMissing Then
                    Dim uv As New UsageValue
                    uv.Id = selectionName
                    uv.Use = entry.Active
                    usageList.Add(uv)
                End If
                Exit For
            End If
        Next
        If usageList.Count > 0 Then
            Return usageList.ToArray
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Fills the list box with one row per listed output of the current section, ticked as stored
    ''' for selectionName, and records selectionName as the name now shown. With no config or no
    ''' matching section the list is empty, and the list box is cleared, because an empty array
    ''' still replaces the rows.
    ''' </summary>
    Private Sub GUIFromConfig(selectionName As String)
        Dim itemList As New List(Of ListItem)
        If Not userConfig Is Nothing Then
            Select Case docEnvironment
                Case DocumentTypeConstants.igPartDocument, DocumentTypeConstants.igSyncPartDocument
                    If Not userConfig.Part Is Nothing Then
                        With userConfig.Part
                            If Not .SaveAsFile3D Is Nothing Then
                                For Each item In .SaveAsFile3D
                                    itemList.AddRange(Me.SetUsageListItemsForDocType(item.Usage, selectionName, item.Ident, item.Active))
                                Next
                            End If
                            If Not .SaveAsPicture3D Is Nothing Then
                                For Each item In .SaveAsPicture3D
                                    itemList.AddRange(Me.SetUsageListItemsForDocType(item.Usage, selectionName, item.Ident, item.Active))
                                Next
                            End If
                            If Not .PrintToFile3D Is Nothing Then
                                For Each item In .PrintToFile3D
                                    If item.Printername.Length > 0 Then
                                        itemList.AddRange(Me.SetUsageListItemsForDocType(item.Usage, selectionName, item.Ident, item.Active))
                                    End If
                                Next
                            End If
                        End With
                    End If
                Case DocumentTypeConstants.igWeldmentDocument, DocumentTypeConstants.igWeldmentAssemblyDocument
                    If Not userConfig.Weldment Is Nothing Then
                        With userConfig.Weldment
                            If Not .SaveAsFile3D Is Nothing Then
                                For Each item In .SaveAsFile3D
                                    itemList.AddRange(Me.SetUsageListItemsForDocType(item.Usage, selectionName, item.Ident, item.Active))
                                Next
                            End If
                            If Not .SaveAsPicture3D Is Nothing Then
                                For Each item In .SaveAsPicture3D
                                    itemList.AddRange(Me.SetUsageListItemsForDocType(item.Usage, selectionName, item.Ident, item.Active))
                                Next
                            End If
                            If Not .PrintToFile3D Is Nothing Then
                                For Each item In .PrintToFile3D
                                    If item.Printername.Length > 0 Then
                                        itemList.AddRange(Me.SetUsageListItemsForDocType(item.Usage, selectionName, item.Ident, item.Active))
                                    End If
                                Next
                            End If
                        End With
                    End If
                Case DocumentTypeConstants.igSheetMetalDocument, DocumentTypeConstants.igSyncSheetMetalDocument
                    If Not userConfig.Sheetmetal Is Nothing Then
                        With userConfig.Sheetmetal
                            If Not .SaveAsFile3D Is Nothing Then
                                For Each item In .SaveAsFile3D
                                    itemList.AddRange(Me.SetUsageListItemsForDocType(item.Usage, selectionName, item.Ident, item.Active))
                                Next
                            End If
                            If Not .SaveAsPicture3D Is Nothing Then
                                For Each item In .SaveAsPicture3D
                                    itemList.AddRange(Me.SetUsageListItemsForDocType(item.Usage, selectionName, item.Ident, item.Active))
                                Next
                            End If
                            If Not .PrintToFile3D Is Nothing Then
                                For Each item In .PrintToFile3D
                                    If item.Printername.Length > 0 Then
                                        itemList.AddRange(Me.SetUsageListItemsForDocType(item.Usage, selectionName, item.Ident, item.Active))
                                    End If
                                Next
                            End If
                        End With
                    End If
                Case DocumentTypeConstants.igAssemblyDocument, DocumentTypeConstants.igSyncAssemblyDocument
                    If Not userConfig.Assembly Is Nothing Then
                        With userConfig.Assembly
                            If Not .SaveAsFile3D Is Nothing Then
                                For Each item In .SaveAsFile3D
                                    itemList.AddRange(Me.SetUsageListItemsForDocType(item.Usage, selectionName, item.Ident, item.Active))
                                Next
                            End If
                            If Not .SaveAsPicture3D Is Nothing Then
                                For Each item In .SaveAsPicture3D
                                    itemList.AddRange(Me.SetUsageListItemsForDocType(item.Usage, selectionName, item.Ident, item.Active))
                                Next
                            End If
                            If Not .PrintToFile3D Is Nothing Then
                                For Each item In .PrintToFile3D
                                    If item.Printername.Length > 0 Then
                                        itemList.AddRange(Me.SetUsageListItemsForDocType(item.Usage, selectionName, item.Ident, item.Active))
                                    End If
                                Next
                            End If
                        End With
                    End If
                Case DocumentTypeConstants.igDraftDocument
                    If Not userConfig.Draft Is Nothing Then
                        With userConfig.Draft
                            If Not .SaveAsFile2D Is Nothing Then
                                For Each item In .SaveAsFile2D
                                    itemList.AddRange(Me.SetUsageListItemsForDocType(item.Usage, selectionName, item.Ident, item.Active))
                                Next
                            End If
                            If Not .SaveAsPicture2D Is Nothing Then
                                For Each item In .SaveAsPicture2D
                                    itemList.AddRange(Me.SetUsageListItemsForDocType(item.Usage, selectionName, item.Ident, item.Active))
                                Next
                            End If
                            If Not .PrintToFile2D Is Nothing Then
                                For Each item In .PrintToFile2D
                                    If item.Printername.Length > 0 Then
                                        itemList.AddRange(Me.SetUsageListItemsForDocType(item.Usage, selectionName, item.Ident, item.Active))
                                    End If
                                Next
                            End If
                        End With
                    End If
            End Select
        End If
        ' String.CompareTo is culture-aware, so the rows are not in config order. Rows a, B, c are
        ' kept as a, B, c rather than B, a, c as an ordinal sort would give.
        itemList.Sort(Function(x, y) x.Name.CompareTo(y.Name))
        Me.DataOfCheckedListBox = itemList.ToArray
        ' Recording the name here lets the next ConfigFromGUI, from the change handler or
        ' UpdateUserSettings, save the rows under the name they were loaded for.
        lastSelectedName = selectionName
    End Sub

    ''' <summary>
    ''' Returns a list with one row for the output: the Use of its usage entry whose Id equals
    ''' selectionName, or the output's own Active flag when there is no such entry or no usage at
    ''' all. Example: usage holds only Default with Use True, selectionName is Fast and active is
    ''' False. Nothing matches, so the row is ident with False.
    ''' </summary>
    Private Function SetUsageListItemsForDocType(usage As UsageValue(), selectionName As String, ident As String, active As Boolean) As List(Of ListItem)
        Dim itemList As New List(Of ListItem)
        ' Returning here also keeps a Nothing usage from being enumerated.
        If usage Is Nothing Then
            itemList.Add(New ListItem(ident, active))
            Return itemList
        End If
        Dim selectionNameMissing As Boolean = True
        For Each item In usage
            If selectionName.Equals(item.Id) Then
                itemList.Add(New ListItem(ident, item.Use))
                selectionNameMissing = False
                Exit For
            End If
        Next
        If selectionNameMissing Then
            itemList.Add(New ListItem(ident, active))
        End If
        Return itemList
    End Function

    ''' <summary>
    ''' Adds the typed text as a new name only when no item is selected and the text is not empty.
    ''' Items.Add returns the new index, and selecting it makes the change handler save the current
    ''' ticks under the old name and load the new one. The new name has no usage entries yet, so
    ''' each row shows its output's Active flag.
    ''' </summary>
    Private Sub BtnPlus_Click(sender As Object, e As EventArgs) Handles BtnPlus.Click
        If Me.SelectionNameBox.SelectedIndex = -1 AndAlso Me.SelectionNameBox.Text.Length > 0 Then
            Me.SelectionNameBox.SelectedIndex = Me.SelectionNameBox.Items.Add(Me.SelectionNameBox.Text)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected name, except Default, from the config section and from the combo.
    ''' lastSelectedName is cleared before a new index is selected. The change handler then skips
    ''' saving the list box, which still shows the deleted name's ticks, so they are not written
    ''' back under that name.
    ''' </summary>
    Private Sub BtnMinus_Click(sender As Object, e As EventArgs) Handles BtnMinus.Click
        If Me.SelectionNameBox.SelectedIndex > -1 AndAlso Not Me.SelectionNameBox.SelectedItem.ToString.Equals("Default") Then
            Dim deletedIndex As Integer = Me.SelectionNameBox.SelectedIndex
            RemoveFromConfig(Me.SelectionNameBox.SelectedItem.ToString)
            Me.SelectionNameBox.Items.RemoveAt(deletedIndex)
            lastSelectedName = Nothing
            ' Picks the next index from the count after removal. Example with Default, A, B, C:
            ' deleting A at index 1 leaves three items and 1 < 2, so index 1 (B) is selected.
            ' Deleting C at index 3 fails 3 < 2, so index 0 (Default) is selected.
            If deletedIndex < Me.SelectionNameBox.Items.Count - 1 Then
                Me.SelectionNameBox.SelectedIndex = deletedIndex
            Else
                Me.SelectionNameBox.SelectedIndex = 0
            End If
        End If
    End Sub
End Class
