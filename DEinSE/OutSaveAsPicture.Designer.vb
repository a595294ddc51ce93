Partial Class OutSaveAsPicture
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
    Private WithEvents TargetControl1 As TargetControl
    Private WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents Button2 As System.Windows.Forms.Button
    Private WithEvents Extension As System.Windows.Forms.ComboBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents DPI As System.Windows.Forms.NumericUpDown
    Private WithEvents LblWidth As System.Windows.Forms.Label
    Private WithEvents PicWidth As System.Windows.Forms.NumericUpDown
    Private WithEvents LblHeight As System.Windows.Forms.Label
    Private WithEvents PicHeight As System.Windows.Forms.NumericUpDown
    Private WithEvents LblWindowSize As System.Windows.Forms.Label
    Friend WithEvents TbIdent As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents AutogenerateControl1 As DEinSE.AutogenerateControl
    Private WithEvents Black As System.Windows.Forms.CheckBox

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OutSaveAsPicture))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Black = New System.Windows.Forms.CheckBox()
        Me.TbIdent = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DPI = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PicWidth = New System.Windows.Forms.NumericUpDown()
        Me.LblWidth = New System.Windows.Forms.Label()
        Me.PicHeight = New System.Windows.Forms.NumericUpDown()
        Me.LblHeight = New System.Windows.Forms.Label()
        Me.LblWindowSize = New System.Windows.Forms.Label()
        Me.Extension = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TargetControl1 = New DEinSE.TargetControl()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.AutogenerateControl1 = New DEinSE.AutogenerateControl()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DPI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicHeight, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.GroupBox1.Controls.Add(Me.PicWidth)
        Me.GroupBox1.Controls.Add(Me.LblWidth)
        Me.GroupBox1.Controls.Add(Me.PicHeight)
        Me.GroupBox1.Controls.Add(Me.LblHeight)
        Me.GroupBox1.Controls.Add(Me.LblWindowSize)
        Me.GroupBox1.Controls.Add(Me.Extension)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(578, 128)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Allgemein"
        '
        'Black
        '
        Me.Black.Location = New System.Drawing.Point(224, 70)
        Me.Black.Name = "Black"
        Me.Black.Size = New System.Drawing.Size(104, 24)
        Me.Black.TabIndex = 4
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
        Me.DPI.Location = New System.Drawing.Point(88, 72)
        Me.DPI.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.DPI.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.DPI.Name = "DPI"
        Me.DPI.Size = New System.Drawing.Size(88, 20)
        Me.DPI.TabIndex = 3
        Me.DPI.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "DPI:"
        '
        'PicWidth
        '
        Me.PicWidth.Location = New System.Drawing.Point(88, 100)
        Me.PicWidth.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.PicWidth.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.PicWidth.Name = "PicWidth"
        Me.PicWidth.Size = New System.Drawing.Size(88, 20)
        Me.PicWidth.TabIndex = 5
        Me.PicWidth.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'LblWidth
        '
        Me.LblWidth.Location = New System.Drawing.Point(8, 104)
        Me.LblWidth.Name = "LblWidth"
        Me.LblWidth.Size = New System.Drawing.Size(76, 16)
        Me.LblWidth.TabIndex = 16
        Me.LblWidth.Text = "Breite:"
        '
        'PicHeight
        '
        Me.PicHeight.Location = New System.Drawing.Point(304, 100)
        Me.PicHeight.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.PicHeight.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.PicHeight.Name = "PicHeight"
        Me.PicHeight.Size = New System.Drawing.Size(88, 20)
        Me.PicHeight.TabIndex = 6
        Me.PicHeight.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'LblHeight
        '
        Me.LblHeight.Location = New System.Drawing.Point(224, 104)
        Me.LblHeight.Name = "LblHeight"
        Me.LblHeight.Size = New System.Drawing.Size(76, 16)
        Me.LblHeight.TabIndex = 17
        Me.LblHeight.Text = "Höhe:"
        '
        'LblWindowSize
        '
        Me.LblWindowSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblWindowSize.Location = New System.Drawing.Point(400, 104)
        Me.LblWindowSize.Name = "LblWindowSize"
        Me.LblWindowSize.Size = New System.Drawing.Size(166, 16)
        Me.LblWindowSize.TabIndex = 18
        Me.LblWindowSize.Text = "(-1 = Fenstergröße)"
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
        'TargetControl1
        '
        Me.TargetControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TargetControl1.Data = CType(resources.GetObject("TargetControl1.Data"), DEinSE.Target)
        Me.TargetControl1.Location = New System.Drawing.Point(8, 256)
        Me.TargetControl1.Name = "TargetControl1"
        Me.TargetControl1.Size = New System.Drawing.Size(578, 218)
        Me.TargetControl1.TabIndex = 8
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.Location = New System.Drawing.Point(426, 480)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "OK"
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(510, 480)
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
        Me.AutogenerateControl1.Location = New System.Drawing.Point(8, 142)
        Me.AutogenerateControl1.Name = "AutogenerateControl1"
        Me.AutogenerateControl1.Size = New System.Drawing.Size(577, 112)
        Me.AutogenerateControl1.TabIndex = 7
        '
        'OutSaveAsPicture
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(594, 511)
        Me.Controls.Add(Me.AutogenerateControl1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TargetControl1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OutSaveAsPicture"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DPI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
