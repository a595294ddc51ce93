Partial Class DraftOptionsControl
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
    Private WithEvents CbOnlyIfUptodate As System.Windows.Forms.CheckBox
    Public WithEvents LblBlattname As System.Windows.Forms.Label
    Public WithEvents CbSaveWithBlattName As System.Windows.Forms.CheckBox
    Private WithEvents CbBlatt As System.Windows.Forms.CheckBox
    Private WithEvents TbBlatt As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CbSaveWithBlattName = New System.Windows.Forms.CheckBox()
        Me.LblBlattname = New System.Windows.Forms.Label()
        Me.TbBlatt = New System.Windows.Forms.TextBox()
        Me.CbOnlyIfUptodate = New System.Windows.Forms.CheckBox()
        Me.CbBlatt = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CbBlatt)
        Me.GroupBox1.Controls.Add(Me.CbSaveWithBlattName)
        Me.GroupBox1.Controls.Add(Me.LblBlattname)
        Me.GroupBox1.Controls.Add(Me.TbBlatt)
        Me.GroupBox1.Controls.Add(Me.CbOnlyIfUptodate)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(411, 87)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Einstellungen für Zeichnungen"
        '
        'CbSaveWithBlattName
        '
        Me.CbSaveWithBlattName.AutoSize = True
        Me.CbSaveWithBlattName.Location = New System.Drawing.Point(277, 64)
        Me.CbSaveWithBlattName.Name = "CbSaveWithBlattName"
        Me.CbSaveWithBlattName.Size = New System.Drawing.Size(122, 17)
        Me.CbSaveWithBlattName.TabIndex = 3
        Me.CbSaveWithBlattName.Text = "SaveWithBlattName"
        Me.CbSaveWithBlattName.UseVisualStyleBackColor = True
        '
        'LblBlattname
        '
        Me.LblBlattname.AutoSize = True
        Me.LblBlattname.Location = New System.Drawing.Point(23, 41)
        Me.LblBlattname.Name = "LblBlattname"
        Me.LblBlattname.Size = New System.Drawing.Size(232, 13)
        Me.LblBlattname.TabIndex = 2
        Me.LblBlattname.Text = "Nur erzeugen, wenn das folgende Blatt existiert:"
        '
        'TbBlatt
        '
        Me.TbBlatt.Location = New System.Drawing.Point(8, 62)
        Me.TbBlatt.Name = "TbBlatt"
        Me.TbBlatt.Size = New System.Drawing.Size(247, 20)
        Me.TbBlatt.TabIndex = 1
        '
        'CbOnlyIfUptodate
        '
        Me.CbOnlyIfUptodate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbOnlyIfUptodate.Location = New System.Drawing.Point(8, 16)
        Me.CbOnlyIfUptodate.Name = "CbOnlyIfUptodate"
        Me.CbOnlyIfUptodate.Size = New System.Drawing.Size(395, 24)
        Me.CbOnlyIfUptodate.TabIndex = 0
        Me.CbOnlyIfUptodate.Text = "Nur erzeugen wenn Zeichnung aktuell"
        '
        'CbBlatt
        '
        Me.CbBlatt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbBlatt.AutoSize = True
        Me.CbBlatt.Enabled = False
        Me.CbBlatt.Location = New System.Drawing.Point(8, 40)
        Me.CbBlatt.Name = "CbBlatt"
        Me.CbBlatt.Size = New System.Drawing.Size(15, 14)
        Me.CbBlatt.TabIndex = 4
        '
        'DraftOptionsControl
        '
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "DraftOptionsControl"
        Me.Size = New System.Drawing.Size(411, 87)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
