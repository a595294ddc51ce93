<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TargetControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TargetRoot = New DEinSE.PaNControl()
        Me.SESubDirectory = New DEinSE.PaNControl()
        Me.FileNameFrom = New DEinSE.PaNControl()
        Me.AskFor = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Fixed = New System.Windows.Forms.RadioButton()
        Me.SEBased = New System.Windows.Forms.RadioButton()
        Me.SourceRoot = New DEinSE.PaNControl()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SourceRoot)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TargetRoot)
        Me.GroupBox1.Controls.Add(Me.SESubDirectory)
        Me.GroupBox1.Controls.Add(Me.FileNameFrom)
        Me.GroupBox1.Controls.Add(Me.AskFor)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Fixed)
        Me.GroupBox1.Controls.Add(Me.SEBased)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(426, 218)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ziel"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 147)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Label2"
        '
        'TargetRoot
        '
        Me.TargetRoot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TargetRoot.Data = ""
        Me.TargetRoot.Location = New System.Drawing.Point(24, 121)
        Me.TargetRoot.Name = "TargetDirectory"
        Me.TargetRoot.Size = New System.Drawing.Size(394, 23)
        Me.TargetRoot.TabIndex = 12
        '
        'SESubDirectory
        '
        Me.SESubDirectory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SESubDirectory.Data = ""
        Me.SESubDirectory.Location = New System.Drawing.Point(24, 66)
        Me.SESubDirectory.Name = "SESubDirectory"
        Me.SESubDirectory.Size = New System.Drawing.Size(394, 23)
        Me.SESubDirectory.TabIndex = 11
        '
        'FileNameFrom
        '
        Me.FileNameFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileNameFrom.Data = ""
        Me.FileNameFrom.Location = New System.Drawing.Point(163, 11)
        Me.FileNameFrom.Name = "FileNameFrom"
        Me.FileNameFrom.Size = New System.Drawing.Size(255, 23)
        Me.FileNameFrom.TabIndex = 10
        '
        'AskFor
        '
        Me.AskFor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AskFor.Location = New System.Drawing.Point(8, 192)
        Me.AskFor.Name = "AskFor"
        Me.AskFor.Size = New System.Drawing.Size(410, 20)
        Me.AskFor.TabIndex = 9
        Me.AskFor.Text = "Abfragen"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(21, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 20)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Dateiname erstellt aus:"
        '
        'Fixed
        '
        Me.Fixed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Fixed.Location = New System.Drawing.Point(8, 95)
        Me.Fixed.Name = "Fixed"
        Me.Fixed.Size = New System.Drawing.Size(410, 20)
        Me.Fixed.TabIndex = 1
        Me.Fixed.Text = "In das Verzeichnis:"
        '
        'SEBased
        '
        Me.SEBased.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SEBased.Location = New System.Drawing.Point(8, 40)
        Me.SEBased.Name = "SEBased"
        Me.SEBased.Size = New System.Drawing.Size(410, 20)
        Me.SEBased.TabIndex = 0
        Me.SEBased.Text = "In das Dokumentverzeichnis optional mit diesem Unterverzeichnis:"
        '
        'SourceRoot
        '
        Me.SourceRoot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SourceRoot.Data = ""
        Me.SourceRoot.Location = New System.Drawing.Point(24, 163)
        Me.SourceRoot.Name = "PaNControl1"
        Me.SourceRoot.Size = New System.Drawing.Size(394, 23)
        Me.SourceRoot.TabIndex = 14
        '
        'TargetControl
        '
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "TargetControl"
        Me.Size = New System.Drawing.Size(426, 218)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents SEBased As System.Windows.Forms.RadioButton
    Private WithEvents Fixed As System.Windows.Forms.RadioButton
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents AskFor As System.Windows.Forms.RadioButton
    Friend WithEvents FileNameFrom As DEinSE.PaNControl
    Friend WithEvents SESubDirectory As DEinSE.PaNControl
    Friend WithEvents TargetRoot As DEinSE.PaNControl
    Friend WithEvents SourceRoot As DEinSE.PaNControl
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
