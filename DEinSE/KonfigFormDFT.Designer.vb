<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KonfigFormDFT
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BTNOK = New System.Windows.Forms.Button()
        Me.BTNAbbruch = New System.Windows.Forms.Button()
        Me.BTNNeu = New System.Windows.Forms.Button()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MIExport = New System.Windows.Forms.MenuItem()
        Me.miSaveAsPictureOutput = New System.Windows.Forms.MenuItem()
        Me.miPrinterOutput = New System.Windows.Forms.MenuItem()
        Me.BTNAendern = New System.Windows.Forms.Button()
        Me.lvOutputs = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.BTNLoeschen = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'BTNOK
        '
        Me.BTNOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTNOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BTNOK.Location = New System.Drawing.Point(216, 192)
        Me.BTNOK.Name = "BTNOK"
        Me.BTNOK.Size = New System.Drawing.Size(88, 23)
        Me.BTNOK.TabIndex = 15
        Me.BTNOK.Text = "OK"
        '
        'BTNAbbruch
        '
        Me.BTNAbbruch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTNAbbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTNAbbruch.Location = New System.Drawing.Point(120, 192)
        Me.BTNAbbruch.Name = "BTNAbbruch"
        Me.BTNAbbruch.Size = New System.Drawing.Size(88, 23)
        Me.BTNAbbruch.TabIndex = 16
        Me.BTNAbbruch.Text = "Abbruch"
        '
        'BTNNeu
        '
        Me.BTNNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTNNeu.ContextMenu = Me.ContextMenu1
        Me.BTNNeu.Location = New System.Drawing.Point(216, 16)
        Me.BTNNeu.Name = "BTNNeu"
        Me.BTNNeu.Size = New System.Drawing.Size(88, 48)
        Me.BTNNeu.TabIndex = 17
        Me.BTNNeu.Text = "Eintrag neu"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MIExport, Me.miSaveAsPictureOutput, Me.miPrinterOutput})
        '
        'MIExport
        '
        Me.MIExport.Index = 0
        Me.MIExport.Text = "SaveAsFile"
        '
        'miSaveAsPictureOutput
        '
        Me.miSaveAsPictureOutput.Index = 1
        Me.miSaveAsPictureOutput.Text = "SaveAsImageFile"
        '
        'miPrinterOutput
        '
        Me.miPrinterOutput.Index = 2
        Me.miPrinterOutput.Text = "PrintToFile"
        '
        'BTNAendern
        '
        Me.BTNAendern.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTNAendern.Location = New System.Drawing.Point(216, 72)
        Me.BTNAendern.Name = "BTNAendern"
        Me.BTNAendern.Size = New System.Drawing.Size(88, 48)
        Me.BTNAendern.TabIndex = 18
        Me.BTNAendern.Text = "Eintrag ändern"
        '
        'lvOutputs
        '
        Me.lvOutputs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvOutputs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvOutputs.FullRowSelect = True
        Me.lvOutputs.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvOutputs.Location = New System.Drawing.Point(8, 8)
        Me.lvOutputs.Name = "lvOutputs"
        Me.lvOutputs.Size = New System.Drawing.Size(200, 168)
        Me.lvOutputs.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvOutputs.TabIndex = 19
        Me.lvOutputs.UseCompatibleStateImageBehavior = False
        Me.lvOutputs.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 160
        '
        'BTNLoeschen
        '
        Me.BTNLoeschen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTNLoeschen.Location = New System.Drawing.Point(216, 128)
        Me.BTNLoeschen.Name = "BTNLoeschen"
        Me.BTNLoeschen.Size = New System.Drawing.Size(88, 48)
        Me.BTNLoeschen.TabIndex = 20
        Me.BTNLoeschen.Text = "Eintrag löschen"
        '
        'KonfigFormDFT
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(312, 230)
        Me.Controls.Add(Me.BTNLoeschen)
        Me.Controls.Add(Me.lvOutputs)
        Me.Controls.Add(Me.BTNAendern)
        Me.Controls.Add(Me.BTNNeu)
        Me.Controls.Add(Me.BTNAbbruch)
        Me.Controls.Add(Me.BTNOK)
        Me.Name = "KonfigFormDFT"
        Me.ShowIcon = False
        Me.Text = "Einstellen"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents BTNOK As System.Windows.Forms.Button
    Private WithEvents BTNAbbruch As System.Windows.Forms.Button
    Friend WithEvents BTNNeu As System.Windows.Forms.Button
    Friend WithEvents BTNAendern As System.Windows.Forms.Button
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Private WithEvents miPrinterOutput As System.Windows.Forms.MenuItem
    Private WithEvents miSaveAsPictureOutput As System.Windows.Forms.MenuItem
    Private WithEvents MIExport As System.Windows.Forms.MenuItem
    Private WithEvents lvOutputs As System.Windows.Forms.ListView
    Private WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Private WithEvents BTNLoeschen As System.Windows.Forms.Button

End Class
