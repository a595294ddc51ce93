' A modal form that asks the user for one value and returns it as a string, or Nothing when the
' user cancels. Four shared functions each create a new instance and show exactly one input
' control. EingabeText uses the free-text box and AuswahlListe the combo box. InputPath and
' InputFileName share TextBox2 and a browse button, whose behaviour is chosen by the private
' ActionType and whose dialog text comes from the private Title field. MayCancel sets both the
' Cancel button's visibility and the window's close box, and OnClosing reads that same visibility
' to refuse any close without an OK result while cancelling is not allowed.
Imports System.ComponentModel
Imports System.IO
Imports System.Security.Permissions


Public Class InputBox

    ''' <summary>
    ''' Get user input
    ''' </summary>
    ''' <param name="prompt">The message to be displayed</param>
    ''' <param name="DefaultValue">Default Value</param>
    ''' <param name="title">Window Caption</param>
    ''' <param name="MayCancel">Is the user allowed to cancel</param>
    ''' <returns>The user-entered value as string; if the box was cancelled: null</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function EingabeText(trans As TranslationClass, ByVal Prompt As String, ByVal MayCancel As Boolean, Optional ByVal Title As String = Nothing, Optional ByVal DefaultValue As String = "") As String
        ' Button captions come from the translation object by text id and default text; the other
        ' input controls are hidden so that only the free-text box is shown.
        Using form As New InputBox

            form.OK.Text = trans.late(193, "Ok")
            form.Cancel.Text = trans.late(192, "Abbrechen")

            form.EingabeTextBox.Visible = True
            form.AuswahlListeBox.Visible = False
            form.TextBox2.Visible = False
            form.ActionButton.Visible = False

            form.Label1.Text = Prompt
            form.EingabeTextBox.Text = DefaultValue

            ' Hiding Cancel also removes the close box, and OnClosing then rejects any close that
            ' does not carry an OK result, so the user must confirm a value.
            form.Cancel.Visible = MayCancel
            form.ControlBox = MayCancel

            ' Without a title, the caption falls back to the application's product name.
            If Title Is Nothing Then
                form.Text = Application.ProductName
            Else
                form.Text = Title
            End If

            ' Only OK and Cancel are handled; any other dialog result drops out of the Select and
            ' reaches the final Return Nothing after the form is disposed.
            Select Case form.ShowDialog()
                Case DialogResult.Cancel
                    Return Nothing
                Case DialogResult.OK
                    ' The text is read inside the Using block, so it is taken before the form is
                    ' disposed.
                    Return form.EingabeTextBox.Text
            End Select

        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' Shows a combo box bound to SelectionList and returns the chosen entry as text, or Nothing on
    ''' cancel; Style chooses between a fixed drop-down list and an editable box.
    ''' </summary>
    Public Overloads Shared Function AuswahlListe(trans As TranslationClass, ByVal Prompt As String, ByVal MayCancel As Boolean, _
        SelectionList As List(Of String), _
        Optional ByVal Style As ComboBoxStyle = ComboBoxStyle.DropDownList, _
        Optional ByVal Title As String = Nothing, _
        Optional ByVal DefaultValue As String = Nothing _
     ) As String
        Using form As New InputBox

            With form
                .OK.Text = trans.late(193, "Ok")
                .Cancel.Text = trans.late(192, "Abbrechen")

                .EingabeTextBox.Visible = False
                .TextBox2.Visible = False
                .ActionButton.Visible = False

                .AuswahlListeBox.DropDownStyle = Style
                .AuswahlListeBox.Visible = True

                .Label1.Text = Prompt
                .AuswahlListeBox.DataSource = SelectionList

                ' With no default, the first entry is preselected, and an empty list leaves
                ' nothing selected; a given default is assigned as the selected item instead.
                If DefaultValue Is Nothing Then
                    If SelectionList.Count >= 1 Then
                        .AuswahlListeBox.SelectedItem = SelectionList(0)
                    End If
                Else
                    .AuswahlListeBox.SelectedItem = DefaultValue
                End If

                .Cancel.Visible = MayCancel
                .ControlBox = MayCancel

                If Title Is Nothing Then
                    .Text = Application.ProductName
                Else
                    .Text = Title
                End If

                Select Case .ShowDialog()
                    Case DialogResult.Cancel
                        Return Nothing
                    Case DialogResult.OK
                        ' A selected item is returned as its string; otherwise the combo box's
                        ' edit text is returned.
                        If Not (.AuswahlListeBox.SelectedItem Is Nothing) Then
                            Return .AuswahlListeBox.SelectedItem.ToString
                        Else
                            Return .AuswahlListeBox.Text
                        End If
                End Select

            End With
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' Ask the user for a path
    ''' </summary>
    ''' <returns>The path.</returns>
    ''' <remarks>Returns Null when the user chooses to Cancel.</remarks>
    Public Overloads Shared Function InputPath(trans As TranslationClass, ByVal Prompt As String, ByVal MayCancel As Boolean, Optional ByVal Title As String = Nothing, _
          Optional ByVal DefaultValue As String = "") As String

        ' TextBox2 and the browse button are shown; ActionType keeps its default, so the button
        ' opens a folder browser.
        Using form As New InputBox

            form.OK.Text = trans.late(193, "Ok")
            form.Cancel.Text = trans.late(192, "Abbrechen")

            form.EingabeTextBox.Visible = False
            form.AuswahlListeBox.Visible = False
            form.TextBox2.Visible = True
            form.ActionButton.Visible = True

            form.Label1.Text = Prompt
            form.TextBox2.Text = DefaultValue

            form.Cancel.Visible = MayCancel
            form.ControlBox = MayCancel

            If Title Is Nothing Then
                form.Text = Application.ProductName
            Else
                form.Text = Title
            End If
            ' Title is kept apart from the caption because ActionButton_Click uses it as the
            ' browser's description; it stays Nothing when no title was passed, even though the
            ' caption falls back to the product name.
            form.Title = Title

            Select Case form.ShowDialog()
                Case DialogResult.Cancel
                    Return Nothing
                Case DialogResult.OK
                    ' The text box value is returned as is, whether typed or picked, without
                    ' checking that the folder exists.
                    Return form.TextBox2.Text
            End Select

        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' Ask the user for a file name
    ''' </summary>
    ''' <returns>The path.</returns>
    ''' <remarks>Returns Null when the user chooses to Cancel.</remarks>
    Public Overloads Shared Function InputFileName(trans As TranslationClass, ByVal Prompt As String, ByVal MayCancel As Boolean, Optional ByVal Title As String = Nothing, _
          Optional ByVal DefaultValue As String = "") As String

        ' Same layout as InputPath, but ActionType is switched to file mode first, so the browse
        ' button opens a file picker instead of a folder browser.
        Using form As New InputBox

            With form

                .ActionType = ActionTypeFile
                .OK.Text = trans.late(193, "Ok")
                .Cancel.Text = trans.late(192, "Abbrechen")

                .EingabeTextBox.Visible = False
                .AuswahlListeBox.Visible = False
                .TextBox2.Visible = True
                .ActionButton.Visible = True

                .Label1.Text = Prompt
                .TextBox2.Text = DefaultValue

                .Cancel.Visible = MayCancel
                .ControlBox = MayCancel

                If Title Is Nothing Then
                    .Text = Application.ProductName
                Else
                    .Text = Title
                End If
                ' As in InputPath, this stored title later becomes the file dialog's title.
                .Title = Title

                Select Case form.ShowDialog()
                    Case DialogResult.Cancel
                        Return Nothing
                    Case DialogResult.OK
                        Return form.TextBox2.Text
                End Select

            End With
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' Window caption
    ''' </summary>
    ''' <remarks></remarks>
    Private Title As String

    ''' <summary>
    ''' FixedDialog stops resizing, and it is set after InitializeComponent so it overrides whatever
    ''' border style the designer applied.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Write-only switch for the browse button: ActionTypePath, the default held in _ActionType,
    ''' opens a folder browser, and any other value opens the file dialog.
    ''' </summary>
    Friend WriteOnly Property ActionType() As Integer
        Set(ByVal value As Integer)
            _ActionType = value
        End Set
    End Property
    Const ActionTypePath = 0
    Const ActionTypeFile = 1
    Private _ActionType As Integer = ActionTypePath

    ''' <summary>
    ''' Disable cancelation
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' With Cancel visible, every close is allowed; otherwise the close is refused unless
        ' DialogResult is OK, which also blocks Alt+F4 while cancelling is not permitted.
        If Me.Cancel.Visible Then
            Exit Sub
        End If
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then
            e.Cancel = True
        End If
    End Sub

    Private Sub ActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActionButton.Click
        ' Either browser changes TextBox2 only when the user confirms; a cancelled browser leaves
        ' the typed text untouched.
        If _ActionType = ActionTypePath Then
            Using dialog As New FolderBrowserDialog
                With dialog
                    .RootFolder = Environment.SpecialFolder.Desktop
                    .Description = Title
                    .ShowNewFolderButton = True
                    ' Starting from the current text reopens the browser at the path already
                    ' entered.
                    .SelectedPath = Me.TextBox2.Text

                    Select Case dialog.ShowDialog
                        Case DialogResult.OK
                            TextBox2.Text = dialog.SelectedPath
                        Case Else
                            Exit Sub
                    End Select

                End With
            End Using
        Else                ' Dialog eines Files aufrufen
            Using dialog As New OpenFileDialog
                With dialog
                    .Reset()
                    .CheckFileExists = True
                    ' The dialog opens in the folder of the current text only when that file
                    ' exists, and on the desktop otherwise.
                    If File.Exists(TextBox2.Text) Then .InitialDirectory = Path.GetDirectoryName(TextBox2.Text) Else .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                    .Multiselect = False
                    .SupportMultiDottedExtensions = True

                    ' The filter offers the current file's extension first and then all files; for
                    ' example, text ending in report.txt gives "(*.txt)|*.txt|All|*.*".
                    Dim Erweiterung As String = IO.Path.GetExtension(TextBox2.Text)
                    .Filter = "(*" & Erweiterung & ")|*" & Erweiterung
                    .Filter &= "|All|*.*"

                    .Title = Title

                    ' Preselecting the current file name means confirming without a change keeps
                    ' the same file.
                    .FileName = Path.GetFileName(TextBox2.Text)
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        TextBox2.Text = .FileName
                    Else
                        Exit Sub
                    End If

                End With
            End Using

        End If

    End Sub

End Class
