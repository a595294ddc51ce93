''' <summary>
''' A file-name text box with a select button. Prompt, MayCancel and Title are only stored here. On
''' each click they are passed, together with the current text, to InputBox.InputFileName. Before
''' that call the control raises NeedTranslation so the host can supply _trans.
''' </summary>
Public Class FileControl
    Public Event NeedTranslation(ByRef trans As TranslationClass)
    Dim _trans As TranslationClass
    Dim _prompt As String = ""
    Dim _MayCancel As Boolean = True
    Dim _Title As String = ""

    Public WriteOnly Property Prompt As String
        Set(ByVal Value As String)
            _prompt = Value
        End Set
    End Property
    Public WriteOnly Property MayCancel As Boolean
        Set(ByVal Value As Boolean)
            _MayCancel = Value
        End Set
    End Property
    Public WriteOnly Property Title As String
        Set(ByVal Value As String)
            _Title = Value
        End Set
    End Property

    Public Property SelectedFileName As String
        Get
            SelectedFileName = GuiSelectedFileName.Text
        End Get
        Set(ByVal Value As String)
            GuiSelectedFileName.Text = Value
        End Set
    End Property

    Private Sub SelectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectButton.Click
        Dim datnam As String
        RaiseEvent NeedTranslation(_trans)
        datnam = InputBox.InputFileName(_trans, _prompt, _MayCancel, _Title, GuiSelectedFileName.Text)
        ' A Nothing result keeps the current name. Any other string replaces it, even an empty
        ' one.
        If datnam IsNot Nothing Then GuiSelectedFileName.Text = datnam
    End Sub
End Class
