<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AuswahlForm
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

    Private WithEvents Clb1 As System.Windows.Forms.CheckedListBox
    Private WithEvents BtnOK As System.Windows.Forms.Button
    Private WithEvents BtnAbbruch As System.Windows.Forms.Button
    Friend WithEvents SelectionNameBox As System.Windows.Forms.ComboBox
    Friend WithEvents LabelAuswahlName As System.Windows.Forms.Label
    Private WithEvents BtnPlus As System.Windows.Forms.Button
    Private WithEvents BtnMinus As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Clb1 = New System.Windows.Forms.CheckedListBox()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.BtnAbbruch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SelectionNameBox = New System.Windows.Forms.ComboBox()
        Me.LabelAuswahlName = New System.Windows.Forms.Label()
        Me.BtnPlus = New System.Windows.Forms.Button()
        Me.BtnMinus = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Clb1
        '
        Me.Clb1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Clb1.CheckOnClick = True
        Me.Clb1.Location = New System.Drawing.Point(20, 51)
        Me.Clb1.Name = "Clb1"
        Me.Clb1.Size = New System.Drawing.Size(343, 244)
        Me.Clb1.TabIndex = 0
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOK.Location = New System.Drawing.Point(287, 311)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(75, 23)
        Me.BtnOK.TabIndex = 1
        Me.BtnOK.Text = "OK"
        '
        'BtnAbbruch
        '
        Me.BtnAbbruch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAbbruch.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.BtnAbbruch.Location = New System.Drawing.Point(183, 311)
        Me.BtnAbbruch.Name = "BtnAbbruch"
        Me.BtnAbbruch.Size = New System.Drawing.Size(75, 23)
        Me.BtnAbbruch.TabIndex = 2
        Me.BtnAbbruch.Text = "Abbruch"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(260, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Folgende angekreuzte Formate sollen erzeugt werden"
        '
        'SelectionNameBox
        '
        Me.SelectionNameBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectionNameBox.FormattingEnabled = True
        Me.SelectionNameBox.Location = New System.Drawing.Point(108, 24)
        Me.SelectionNameBox.Name = "SelectionNameBox"
        Me.SelectionNameBox.Size = New System.Drawing.Size(187, 21)
        Me.SelectionNameBox.TabIndex = 24
        '
        'LabelAuswahlName
        '
        Me.LabelAuswahlName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelAuswahlName.AutoSize = True
        Me.LabelAuswahlName.Location = New System.Drawing.Point(16, 27)
        Me.LabelAuswahlName.Name = "LabelAuswahlName"
        Me.LabelAuswahlName.Size = New System.Drawing.Size(75, 13)
        Me.LabelAuswahlName.TabIndex = 25
        Me.LabelAuswahlName.Text = "AuswahlName"
        '
        'BtnPlus
        '
        Me.BtnPlus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPlus.Location = New System.Drawing.Point(301, 22)
        Me.BtnPlus.Name = "BtnPlus"
        Me.BtnPlus.Size = New System.Drawing.Size(28, 23)
        Me.BtnPlus.TabIndex = 26
        Me.BtnPlus.Text = "+"
        '
        'BtnMinus
        '
        Me.BtnMinus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnMinus.Location = New System.Drawing.Point(335, 22)
        Me.BtnMinus.Name = "BtnMinus"
        Me.BtnMinus.Size = New System.Drawing.Size(28, 23)
        Me.BtnMinus.TabIndex = 27
        Me.BtnMinus.Text = "-"
        '
        'AuswahlForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(375, 349)
        Me.Controls.Add(Me.BtnMinus)
        Me.Controls.Add(Me.BtnPlus)
        Me.Controls.Add(Me.LabelAuswahlName)
        Me.Controls.Add(Me.SelectionNameBox)
        Me.Controls.Add(Me.Clb1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnAbbruch)
        Me.Controls.Add(Me.BtnOK)
        Me.Name = "AuswahlForm"
        Me.ShowIcon = False
        Me.Text = "Auswählen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
