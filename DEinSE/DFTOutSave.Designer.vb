Partial Class DFTOutSave
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
    'Das Bearbeiten mit dem Code Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DFTOutSave))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Format = New Global.DEinSE.FormatControl
        Me.DPI = New System.Windows.Forms.NumericUpDown
        Me.LblDPI = New System.Windows.Forms.Label
        Me.Black = New System.Windows.Forms.CheckBox
        Me.FileControl1 = New Global.DEinSE.FileControl
        Me.LblKonfigFile = New System.Windows.Forms.Label
        Me.TbIdent = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CbExtension = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.AutogenerateControl1 = New Global.DEinSE.AutogenerateControl
        Me.DraftOptionsControl1 = New Global.DEinSE.DraftOptionsControl
        Me.TargetControl1 = New Global.DEinSE.TargetControl
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.DPI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Format)
        Me.GroupBox1.Controls.Add(Me.DPI)
        Me.GroupBox1.Controls.Add(Me.LblDPI)
        Me.GroupBox1.Controls.Add(Me.Black)
        Me.GroupBox1.Controls.Add(Me.FileControl1)
        Me.GroupBox1.Controls.Add(Me.LblKonfigFile)
        Me.GroupBox1.Controls.Add(Me.TbIdent)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.CbExtension)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(658, 124)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Allgemein"
        '
        'Format
        '
        Me.Format.Format = Global.DEinSE.FormatEnum.A4
        Me.Format.Location = New System.Drawing.Point(6, 98)
        Me.Format.Name = "Format"
        Me.Format.Size = New System.Drawing.Size(171, 21)
        Me.Format.TabIndex = 26
        '
        'DPI
        '
        Me.DPI.Location = New System.Drawing.Point(443, 99)
        Me.DPI.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.DPI.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.DPI.Name = "DPI"
        Me.DPI.Size = New System.Drawing.Size(80, 20)
        Me.DPI.TabIndex = 24
        Me.DPI.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'LblDPI
        '
        Me.LblDPI.Location = New System.Drawing.Point(397, 101)
        Me.LblDPI.Name = "LblDPI"
        Me.LblDPI.Size = New System.Drawing.Size(40, 16)
        Me.LblDPI.TabIndex = 25
        Me.LblDPI.Text = "DPI:"
        '
        'Black
        '
        Me.Black.Location = New System.Drawing.Point(246, 98)
        Me.Black.Name = "Black"
        Me.Black.Size = New System.Drawing.Size(120, 20)
        Me.Black.TabIndex = 22
        Me.Black.Text = "Schwarz/weiss"
        '
        'FileControl1
        '
        Me.FileControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileControl1.Location = New System.Drawing.Point(120, 71)
        Me.FileControl1.MaximumSize = New System.Drawing.Size(0, 23)
        Me.FileControl1.MinimumSize = New System.Drawing.Size(250, 23)
        Me.FileControl1.Name = "FileControl1"
        Me.FileControl1.SelectedFileName = ""
        Me.FileControl1.Size = New System.Drawing.Size(530, 23)
        Me.FileControl1.TabIndex = 20
        '
        'LblKonfigFile
        '
        Me.LblKonfigFile.Location = New System.Drawing.Point(8, 76)
        Me.LblKonfigFile.Name = "LblKonfigFile"
        Me.LblKonfigFile.Size = New System.Drawing.Size(106, 16)
        Me.LblKonfigFile.TabIndex = 19
        Me.LblKonfigFile.Text = "Konfigurationsdatei:"
        '
        'TbIdent
        '
        Me.TbIdent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbIdent.Location = New System.Drawing.Point(120, 48)
        Me.TbIdent.Name = "TbIdent"
        Me.TbIdent.Size = New System.Drawing.Size(530, 20)
        Me.TbIdent.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 16)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Bezeichnung:"
        '
        'CbExtension
        '
        Me.CbExtension.Location = New System.Drawing.Point(120, 20)
        Me.CbExtension.Name = "CbExtension"
        Me.CbExtension.Size = New System.Drawing.Size(100, 21)
        Me.CbExtension.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Erweiterung:"
        '
        'AutogenerateControl1
        '
        Me.AutogenerateControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AutogenerateControl1.Data = CType(resources.GetObject("AutogenerateControl1.Data"), Global.DEinSE.AutoGenerate)
        Me.AutogenerateControl1.Location = New System.Drawing.Point(8, 136)
        Me.AutogenerateControl1.Name = "AutogenerateControl1"
        Me.AutogenerateControl1.Size = New System.Drawing.Size(658, 115)
        Me.AutogenerateControl1.TabIndex = 1
        '
        'DraftOptionsControl1
        '
        Me.DraftOptionsControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DraftOptionsControl1.BlattEnabled = True
        Me.DraftOptionsControl1.Data = CType(resources.GetObject("DraftOptionsControl1.Data"), Global.DEinSE.DraftOptions)
        Me.DraftOptionsControl1.Location = New System.Drawing.Point(8, 254)
        Me.DraftOptionsControl1.Name = "DraftOptionsControl1"
        Me.DraftOptionsControl1.Size = New System.Drawing.Size(658, 90)
        Me.DraftOptionsControl1.TabIndex = 2
        '
        'TargetControl1
        '
        Me.TargetControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TargetControl1.Data = CType(resources.GetObject("TargetControl1.Data"), Global.DEinSE.Target)
        Me.TargetControl1.Location = New System.Drawing.Point(8, 348)
        Me.TargetControl1.Name = "TargetControl1"
        Me.TargetControl1.Size = New System.Drawing.Size(658, 216)
        Me.TargetControl1.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.Location = New System.Drawing.Point(506, 569)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "OK"
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(590, 569)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Abbrechen"
        '
        'DFTOutSave
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(674, 599)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TargetControl1)
        Me.Controls.Add(Me.DraftOptionsControl1)
        Me.Controls.Add(Me.AutogenerateControl1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DFTOutSave"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DPI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents AutogenerateControl1 As Global.DEinSE.AutogenerateControl
    Private WithEvents DraftOptionsControl1 As Global.DEinSE.DraftOptionsControl
    Private WithEvents TargetControl1 As Global.DEinSE.TargetControl
    Private WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents Button2 As System.Windows.Forms.Button
    Private WithEvents CbExtension As System.Windows.Forms.ComboBox
    Friend WithEvents TbIdent As System.Windows.Forms.TextBox
    Friend WithEvents LblKonfigFile As System.Windows.Forms.Label
    Friend WithEvents FileControl1 As Global.DEinSE.FileControl
    Private WithEvents Black As System.Windows.Forms.CheckBox
    Private WithEvents DPI As System.Windows.Forms.NumericUpDown
    Private WithEvents LblDPI As System.Windows.Forms.Label
    Friend WithEvents Format As Global.DEinSE.FormatControl
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
