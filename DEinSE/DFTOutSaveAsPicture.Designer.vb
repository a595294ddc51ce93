Partial Class DFTOutSaveAsPicture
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

    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents DraftOptionsControl1 As DraftOptionsControl
    Private WithEvents TargetControl1 As TargetControl
    Private WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents Button2 As System.Windows.Forms.Button
    Private WithEvents Extension As System.Windows.Forms.ComboBox
    Private WithEvents Format As DEinSE.FormatControl
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents DPI As System.Windows.Forms.NumericUpDown
    Friend WithEvents TbIdent As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents AutogenerateControl1 As DEinSE.AutogenerateControl
    Private WithEvents Black As System.Windows.Forms.CheckBox

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DFTOutSaveAsPicture))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Black = New System.Windows.Forms.CheckBox()
        Me.TbIdent = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DPI = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Format = New DEinSE.FormatControl()
        Me.Extension = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DraftOptionsControl1 = New DEinSE.DraftOptionsControl()
        Me.TargetControl1 = New DEinSE.TargetControl()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.AutogenerateControl1 = New DEinSE.AutogenerateControl()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DPI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Black)
        Me.GroupBox1.Controls.Add(Me.TbIdent)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.DPI)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Format)
        Me.GroupBox1.Controls.Add(Me.Extension)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(578, 124)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Allgemein"
        '
        'Black
        '
        Me.Black.Location = New System.Drawing.Point(224, 72)
        Me.Black.Name = "Black"
        Me.Black.Size = New System.Drawing.Size(104, 24)
        Me.Black.TabIndex = 5
        Me.Black.Text = "Schwarz/weiß"
        '
        'TbIdent
        '
        Me.TbIdent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbIdent.Location = New System.Drawing.Point(88, 44)
        Me.TbIdent.Name = "TbIdent"
        Me.TbIdent.Size = New System.Drawing.Size(478, 20)
        Me.TbIdent.TabIndex = 2
        Me.TbIdent.Text = "TextBox1"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 16)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Bezeichnung:"
        '
        'DPI
        '
        Me.DPI.Location = New System.Drawing.Point(88, 100)
        Me.DPI.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.DPI.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.DPI.Name = "DPI"
        Me.DPI.Size = New System.Drawing.Size(88, 20)
        Me.DPI.TabIndex = 4
        Me.DPI.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "DPI:"
        '
        'Format
        '
        Me.Format.Format = DEinSE.FormatEnum.A4
        Me.Format.Location = New System.Drawing.Point(6, 72)
        Me.Format.Name = "Format"
        Me.Format.Size = New System.Drawing.Size(139, 21)
        Me.Format.TabIndex = 3
        '
        'Extension
        '
        Me.Extension.Location = New System.Drawing.Point(88, 20)
        Me.Extension.Name = "Extension"
        Me.Extension.Size = New System.Drawing.Size(88, 21)
        Me.Extension.TabIndex = 1
        Me.Extension.Text = "ComboBox3"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Erweiterung:"
        '
        'DraftOptionsControl1
        '
        Me.DraftOptionsControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DraftOptionsControl1.BlattEnabled = True
        Me.DraftOptionsControl1.Data = CType(resources.GetObject("DraftOptionsControl1.Data"), DEinSE.DraftOptions)
        Me.DraftOptionsControl1.Location = New System.Drawing.Point(8, 252)
        Me.DraftOptionsControl1.Name = "DraftOptionsControl1"
        Me.DraftOptionsControl1.Size = New System.Drawing.Size(578, 95)
        Me.DraftOptionsControl1.TabIndex = 7
        '
        'TargetControl1
        '
        Me.TargetControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TargetControl1.Data = CType(resources.GetObject("TargetControl1.Data"), DEinSE.Target)
        Me.TargetControl1.Location = New System.Drawing.Point(8, 347)
        Me.TargetControl1.Name = "TargetControl1"
        Me.TargetControl1.Size = New System.Drawing.Size(578, 218)
        Me.TargetControl1.TabIndex = 8
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.Location = New System.Drawing.Point(426, 571)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "OK"
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(510, 571)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "Abbrechen"
        '
        'AutogenerateControl1
        '
        Me.AutogenerateControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AutogenerateControl1.Data = CType(resources.GetObject("AutogenerateControl1.Data"), DEinSE.AutoGenerate)
        Me.AutogenerateControl1.Location = New System.Drawing.Point(8, 138)
        Me.AutogenerateControl1.Name = "AutogenerateControl1"
        Me.AutogenerateControl1.Size = New System.Drawing.Size(577, 112)
        Me.AutogenerateControl1.TabIndex = 11
        '
        'DFTOutSaveAsPicture
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(594, 601)
        Me.Controls.Add(Me.AutogenerateControl1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TargetControl1)
        Me.Controls.Add(Me.DraftOptionsControl1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DFTOutSaveAsPicture"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DPI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
