Partial Class AutogenerateControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents CbOnSave As System.Windows.Forms.CheckBox
    Private WithEvents CbOnClose As System.Windows.Forms.CheckBox
    Private WithEvents CbFFreleased As System.Windows.Forms.CheckBox
    Private WithEvents CbFFfixed As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CbOnSave = New System.Windows.Forms.CheckBox()
        Me.CbOnClose = New System.Windows.Forms.CheckBox()
        Me.CbFFreleased = New System.Windows.Forms.CheckBox()
        Me.CbFFfixed = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CbOnSave)
        Me.GroupBox1.Controls.Add(Me.CbOnClose)
        Me.GroupBox1.Controls.Add(Me.CbFFreleased)
        Me.GroupBox1.Controls.Add(Me.CbFFfixed)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(577, 112)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Automatisch erzeugen"
        '
        'CbOnSave
        '
        Me.CbOnSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbOnSave.Location = New System.Drawing.Point(8, 16)
        Me.CbOnSave.Name = "CbOnSave"
        Me.CbOnSave.Size = New System.Drawing.Size(561, 22)
        Me.CbOnSave.TabIndex = 0
        Me.CbOnSave.Text = "beim Speichern"
        Me.CbOnSave.UseVisualStyleBackColor = True
        '
        'CbOnClose
        '
        Me.CbOnClose.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbOnClose.Location = New System.Drawing.Point(8, 38)
        Me.CbOnClose.Name = "CbOnClose"
        Me.CbOnClose.Size = New System.Drawing.Size(561, 22)
        Me.CbOnClose.TabIndex = 1
        Me.CbOnClose.Text = "beim Schließen"
        Me.CbOnClose.UseVisualStyleBackColor = True
        '
        'CbFFreleased
        '
        Me.CbFFreleased.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbFFreleased.Location = New System.Drawing.Point(8, 60)
        Me.CbFFreleased.Name = "CbFFreleased"
        Me.CbFFreleased.Size = New System.Drawing.Size(561, 22)
        Me.CbFFreleased.TabIndex = 2
        Me.CbFFreleased.Text = "nur wenn freigegeben"
        Me.CbFFreleased.UseVisualStyleBackColor = True
        '
        'CbFFfixed
        '
        Me.CbFFfixed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbFFfixed.Location = New System.Drawing.Point(8, 82)
        Me.CbFFfixed.Name = "CbFFfixed"
        Me.CbFFfixed.Size = New System.Drawing.Size(561, 22)
        Me.CbFFfixed.TabIndex = 3
        Me.CbFFfixed.Text = "nur wenn fixiert"
        Me.CbFFfixed.UseVisualStyleBackColor = True
        '
        'AutogenerateControl
        '
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "AutogenerateControl"
        Me.Size = New System.Drawing.Size(577, 112)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
