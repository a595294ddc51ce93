' Lets the user pick one selection name for the given document type and config, returned through
' getSelectionName along with the dialog result. With exactly one name the dialog confirms itself
' while loading; otherwise the first click in the list ends it.
Imports SolidEdgeFramework
Public Class SelectConfig
    Private SelectionName As String
    Public thisSEDocType As DocumentTypeConstants
    Public config As Config
    Private Sub SelectConfig_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = DEinSEModul.trans.late(19, "Erzeugen")
        Dim names As List(Of String) = DEinSEModul.GetSelectionNameListOfEnvironment(Me.thisSEDocType, Me.config)
        For Each item As String In names
            Me.SelectListBox.Items.Add(item)
        Next
        ' Setting DialogResult on a modal form closes it, so a single entry is taken without user
        ' input; an empty list leaves the dialog open.
        If Me.SelectListBox.Items.Count = 1 Then
            Me.SelectionName = Me.SelectListBox.Items(0)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    Private Sub SelectListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SelectListBox.SelectedIndexChanged

        ' No selected item gives Cancel with an empty name.
        If Me.SelectListBox.SelectedItem Is Nothing Then
            Me.SelectionName = ""
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            Me.SelectionName = Me.SelectListBox.SelectedItem.ToString
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
        Me.Close()
    End Sub
    Friend ReadOnly Property getSelectionName() As String
        Get
            Return Me.SelectionName
        End Get
    End Property
End Class
