<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DFTOutPrintout
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents TargetControl1 As DEinSE.TargetControl
    Private WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents Button2 As System.Windows.Forms.Button
    Private WithEvents CbExtension As System.Windows.Forms.ComboBox
    Private WithEvents CbPrinter As System.Windows.Forms.ComboBox
    Private WithEvents Format As DEinSE.FormatControl
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Ident As System.Windows.Forms.TextBox
    Friend WithEvents AutogenerateControl1 As DEinSE.AutogenerateControl
    Private WithEvents DraftOptionsControl1 As DEinSE.DraftOptionsControl
    Private WithEvents CBBlack As System.Windows.Forms.CheckBox

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DFTOutPrintout))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CBBlack = New System.Windows.Forms.CheckBox
        Me.Ident = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Format = New DEinSE.FormatControl
        Me.CbExtension = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CbPrinter = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TargetControl1 = New DEinSE.TargetControl
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.AutogenerateControl1 = New DEinSE.AutogenerateControl
        Me.DraftOptionsControl1 = New DEinSE.DraftOptionsControl
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.CBBlack)
        Me.GroupBox1.Controls.Add(Me.Ident)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Format)
        Me.GroupBox1.Controls.Add(Me.CbExtension)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CbPrinter)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(578, 128)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Allgemein"
        '
        'CBBlack
        '
        Me.CBBlack.Location = New System.Drawing.Point(220, 100)
        Me.CBBlack.Name = "CBBlack"
        Me.CBBlack.Size = New System.Drawing.Size(104, 24)
        Me.CBBlack.TabIndex = 5
        Me.CBBlack.Text = "Schwarz/weiss"
        '
        'Ident
        '
        Me.Ident.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ident.Location = New System.Drawing.Point(88, 48)
        Me.Ident.Name = "Ident"
        Me.Ident.Size = New System.Drawing.Size(482, 20)
        Me.Ident.TabIndex = 2
        Me.Ident.Text = "TextBox1"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 16)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Bezeichnung:"
        '
        'Format
        '
        Me.Format.Format = DEinSE.FormatEnum.SE
        Me.Format.Location = New System.Drawing.Point(6, 100)
        Me.Format.Name = "Format"
        Me.Format.Size = New System.Drawing.Size(140, 21)
        Me.Format.TabIndex = 4
        '
        'CbExtension
        '
        Me.CbExtension.Location = New System.Drawing.Point(88, 20)
        Me.CbExtension.Name = "CbExtension"
        Me.CbExtension.Size = New System.Drawing.Size(88, 21)
        Me.CbExtension.TabIndex = 1
        Me.CbExtension.Text = "ComboBox3"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Erweiterung:"
        '
        'CbPrinter
        '
        Me.CbPrinter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbPrinter.Location = New System.Drawing.Point(88, 72)
        Me.CbPrinter.Name = "CbPrinter"
        Me.CbPrinter.Size = New System.Drawing.Size(482, 21)
        Me.CbPrinter.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Drucker:"
        '
        'TargetControl1
        '
        Me.TargetControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TargetControl1.Data = CType(resources.GetObject("TargetControl1.Data"), DEinSE.Target)
        Me.TargetControl1.Location = New System.Drawing.Point(8, 355)
        Me.TargetControl1.Name = "TargetControl1"
        Me.TargetControl1.Size = New System.Drawing.Size(578, 214)
        Me.TargetControl1.TabIndex = 8
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.Location = New System.Drawing.Point(426, 576)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "OK"
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(510, 576)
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
        Me.AutogenerateControl1.Size = New System.Drawing.Size(578, 114)
        Me.AutogenerateControl1.TabIndex = 11
        '
        'DraftOptionsControl1
        '
        Me.DraftOptionsControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DraftOptionsControl1.BlattEnabled = True
        Me.DraftOptionsControl1.Data = CType(resources.GetObject("DraftOptionsControl1.Data"), DEinSE.DraftOptions)
        Me.DraftOptionsControl1.Location = New System.Drawing.Point(8, 258)
        Me.DraftOptionsControl1.Name = "DraftOptionsControl1"
        Me.DraftOptionsControl1.Size = New System.Drawing.Size(578, 95)
        Me.DraftOptionsControl1.TabIndex = 7
        '
        'DFTOutPrintout
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(594, 606)
        Me.Controls.Add(Me.AutogenerateControl1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TargetControl1)
        Me.Controls.Add(Me.DraftOptionsControl1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DFTOutPrintout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
