<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectConfig
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
	Me.SelectListBox = New System.Windows.Forms.ListBox()
	Me.SuspendLayout()
	'
	'SelectListBox
	'
	Me.SelectListBox.Dock = System.Windows.Forms.DockStyle.Fill
	Me.SelectListBox.FormattingEnabled = true
	Me.SelectListBox.Location = New System.Drawing.Point(0, 0)
	Me.SelectListBox.Name = "SelectListBox"
	Me.SelectListBox.Size = New System.Drawing.Size(290, 450)
	Me.SelectListBox.TabIndex = 0
	'
	'SelectConfig
	'
	Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
	Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
	Me.ClientSize = New System.Drawing.Size(290, 450)
	Me.Controls.Add(Me.SelectListBox)
	Me.Name = "SelectConfig"
	Me.ShowIcon = false
	Me.Text = "Form1"
	Me.ResumeLayout(false)

End Sub

    Friend WithEvents SelectListBox As System.Windows.Forms.ListBox
End Class
