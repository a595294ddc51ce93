<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GuiSelectedFileName = New System.Windows.Forms.TextBox()
        Me.SelectButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'GuiSelectedFileName
        '
        Me.GuiSelectedFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GuiSelectedFileName.Location = New System.Drawing.Point(0, 2)
        Me.GuiSelectedFileName.Name = "GuiSelectedFileName"
        Me.GuiSelectedFileName.Size = New System.Drawing.Size(213, 20)
        Me.GuiSelectedFileName.TabIndex = 0
        '
        'SelectButton
        '
        Me.SelectButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectButton.Location = New System.Drawing.Point(213, 0)
        Me.SelectButton.Name = "SelectButton"
        Me.SelectButton.Size = New System.Drawing.Size(38, 23)
        Me.SelectButton.TabIndex = 1
        Me.SelectButton.Text = "..."
        Me.SelectButton.UseVisualStyleBackColor = True
        '
        'FileControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SelectButton)
        Me.Controls.Add(Me.GuiSelectedFileName)
        Me.MaximumSize = New System.Drawing.Size(0, 23)
        Me.MinimumSize = New System.Drawing.Size(250, 23)
        Me.Name = "FileControl"
        Me.Size = New System.Drawing.Size(248, 23)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GuiSelectedFileName As System.Windows.Forms.TextBox
    Friend WithEvents SelectButton As System.Windows.Forms.Button

End Class
