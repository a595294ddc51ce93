Public Class AutogenerateControl
    Public Event NeedTranslation(ByRef trans As TranslationClass)
    Dim trans As TranslationClass
    ' The directory lists have no controls. They are kept from the setter so a load and read back
    ' returns them unchanged.
    Dim _includeDirectories As String = ""
    Dim _excludeDirectories As String = ""

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Property Data() As AutoGenerate
        Get
            ' Each read builds a new AutoGenerate, so changes to the returned object do not reach
            ' the controls.
            Data = New AutoGenerate
            Data.OnSave = CbOnSave.Checked
            Data.OnClose = CbOnClose.Checked
            Data.FFreleased = CbFFreleased.Checked
            Data.FFfixed = CbFFfixed.Checked
            Data.IncludeDirectories = _includeDirectories
            Data.ExcludeDirectories = _excludeDirectories
        End Get
        Set(ByVal value As AutoGenerate)
            ' Nothing leaves all controls unchanged.
            If value Is Nothing Then Exit Property
            CbOnSave.Checked = value.OnSave
            CbOnClose.Checked = value.OnClose
            CbFFreleased.Checked = value.FFreleased
            CbFFfixed.Checked = value.FFfixed
            _includeDirectories = value.IncludeDirectories
            _excludeDirectories = value.ExcludeDirectories
        End Set
    End Property

    Private Sub On_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode Then Exit Sub
        ' A handler must set trans; it is used below without a Nothing check.
        RaiseEvent NeedTranslation(trans)
        GroupBox1.Text = trans.late(197, "Automatisch erzeugen")
        CbOnSave.Text = trans.late(198, "beim Speichern")
        CbOnClose.Text = trans.late(199, "beim Schließen")
        CbFFreleased.Text = trans.late(200, "nur wenn freigegeben")
        CbFFfixed.Text = trans.late(201, "nur wenn fixiert")
    End Sub
End Class
