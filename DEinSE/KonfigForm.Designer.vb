<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KonfigForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Private WithEvents BTNOK As System.Windows.Forms.Button
    Private WithEvents BTNAbbruch As System.Windows.Forms.Button
    Friend WithEvents BTNNeu As System.Windows.Forms.Button
    Friend WithEvents BTNAendern As System.Windows.Forms.Button
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Private WithEvents MiPrintToFile As System.Windows.Forms.MenuItem
    Private WithEvents MiSaveAsPictureOutput As System.Windows.Forms.MenuItem
    Private WithEvents MISaveAsFile As System.Windows.Forms.MenuItem
    Private WithEvents OutputList As System.Windows.Forms.ListView
    Private WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LblDesign As System.Windows.Forms.Label
    Friend WithEvents LblSprache As System.Windows.Forms.Label
    Friend WithEvents SprachauswahlBox As System.Windows.Forms.ComboBox
    Friend WithEvents DesignAuswahlBox As System.Windows.Forms.ComboBox
    Private WithEvents BTNLoeschen As System.Windows.Forms.Button

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BTNOK = New System.Windows.Forms.Button()
        Me.BTNAbbruch = New System.Windows.Forms.Button()
        Me.BTNNeu = New System.Windows.Forms.Button()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MISaveAsFile = New System.Windows.Forms.MenuItem()
        Me.MiSaveAsPictureOutput = New System.Windows.Forms.MenuItem()
        Me.MiPrintToFile = New System.Windows.Forms.MenuItem()
        Me.BTNAendern = New System.Windows.Forms.Button()
        Me.OutputList = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.BTNLoeschen = New System.Windows.Forms.Button()
        Me.LblDesign = New System.Windows.Forms.Label()
        Me.LblSprache = New System.Windows.Forms.Label()
        Me.SprachauswahlBox = New System.Windows.Forms.ComboBox()
        Me.DesignAuswahlBox = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'BTNOK
        '
        Me.BTNOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTNOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BTNOK.Location = New System.Drawing.Point(225, 233)
        Me.BTNOK.Name = "BTNOK"
        Me.BTNOK.Size = New System.Drawing.Size(88, 23)
        Me.BTNOK.TabIndex = 15
        Me.BTNOK.Text = "OK"
        '
        'BTNAbbruch
        '
        Me.BTNAbbruch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTNAbbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTNAbbruch.Location = New System.Drawing.Point(129, 233)
        Me.BTNAbbruch.Name = "BTNAbbruch"
        Me.BTNAbbruch.Size = New System.Drawing.Size(88, 23)
        Me.BTNAbbruch.TabIndex = 16
        Me.BTNAbbruch.Text = "Abbruch"
        '
        'BTNNeu
        '
        Me.BTNNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTNNeu.ContextMenu = Me.ContextMenu1
        Me.BTNNeu.Location = New System.Drawing.Point(225, 16)
        Me.BTNNeu.Name = "BTNNeu"
        Me.BTNNeu.Size = New System.Drawing.Size(88, 48)
        Me.BTNNeu.TabIndex = 17
        Me.BTNNeu.Text = "Eintrag neu"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MISaveAsFile, Me.MiSaveAsPictureOutput, Me.MiPrintToFile})
        '
        'MISaveAsFile
        '
        Me.MISaveAsFile.Index = 0
        Me.MISaveAsFile.Text = ""
        '
        'MiSaveAsPictureOutput
        '
        Me.MiSaveAsPictureOutput.Index = 1
        Me.MiSaveAsPictureOutput.Text = ""
        '
        'MiPrintToFile
        '
        Me.MiPrintToFile.Index = 2
        Me.MiPrintToFile.Text = ""
        '
        'BTNAendern
        '
        Me.BTNAendern.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTNAendern.Location = New System.Drawing.Point(225, 72)
        Me.BTNAendern.Name = "BTNAendern"
        Me.BTNAendern.Size = New System.Drawing.Size(88, 48)
        Me.BTNAendern.TabIndex = 18
        Me.BTNAendern.Text = "Eintrag ändern"
        '
        'OutputList
        '
        Me.OutputList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OutputList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.OutputList.FullRowSelect = True
        Me.OutputList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.OutputList.Location = New System.Drawing.Point(8, 8)
        Me.OutputList.Name = "LvOutputs"
        Me.OutputList.Size = New System.Drawing.Size(209, 168)
        Me.OutputList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.OutputList.TabIndex = 19
        Me.OutputList.UseCompatibleStateImageBehavior = False
        Me.OutputList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 160
        '
        'BTNLoeschen
        '
        Me.BTNLoeschen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTNLoeschen.Location = New System.Drawing.Point(225, 128)
        Me.BTNLoeschen.Name = "BTNLoeschen"
        Me.BTNLoeschen.Size = New System.Drawing.Size(88, 48)
        Me.BTNLoeschen.TabIndex = 20
        Me.BTNLoeschen.Text = "Eintrag löschen"
        '
        'LblDesign
        '
        Me.LblDesign.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblDesign.AutoSize = True
        Me.LblDesign.Location = New System.Drawing.Point(5, 212)
        Me.LblDesign.Name = "LblDesign"
        Me.LblDesign.Size = New System.Drawing.Size(40, 13)
        Me.LblDesign.TabIndex = 21
        Me.LblDesign.Text = "Design"
        '
        'LblSprache
        '
        Me.LblSprache.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblSprache.AutoSize = True
        Me.LblSprache.Location = New System.Drawing.Point(5, 187)
        Me.LblSprache.Name = "LblSprache"
        Me.LblSprache.Size = New System.Drawing.Size(47, 13)
        Me.LblSprache.TabIndex = 22
        Me.LblSprache.Text = "Sprache"
        '
        'SprachauswahlBox
        '
        Me.SprachauswahlBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SprachauswahlBox.FormattingEnabled = True
        Me.SprachauswahlBox.Location = New System.Drawing.Point(129, 184)
        Me.SprachauswahlBox.Name = "SprachauswahlBox"
        Me.SprachauswahlBox.Size = New System.Drawing.Size(183, 21)
        Me.SprachauswahlBox.TabIndex = 23
        '
        'DesignAuswahlBox
        '
        Me.DesignAuswahlBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DesignAuswahlBox.FormattingEnabled = True
        Me.DesignAuswahlBox.Location = New System.Drawing.Point(129, 209)
        Me.DesignAuswahlBox.Name = "DesignAuswahlBox"
        Me.DesignAuswahlBox.Size = New System.Drawing.Size(183, 21)
        Me.DesignAuswahlBox.TabIndex = 24
        '
        'PARKonfigForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(321, 271)
        Me.Controls.Add(Me.DesignAuswahlBox)
        Me.Controls.Add(Me.SprachauswahlBox)
        Me.Controls.Add(Me.LblSprache)
        Me.Controls.Add(Me.LblDesign)
        Me.Controls.Add(Me.BTNLoeschen)
        Me.Controls.Add(Me.OutputList)
        Me.Controls.Add(Me.BTNAendern)
        Me.Controls.Add(Me.BTNNeu)
        Me.Controls.Add(Me.BTNAbbruch)
        Me.Controls.Add(Me.BTNOK)
        Me.Name = "PARKonfigForm"
        Me.ShowIcon = False
        Me.Text = "Einstellen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
