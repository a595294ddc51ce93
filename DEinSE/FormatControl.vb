''' <summary>
''' Lets the user pick a format from a drop-down holding six FormatEnum values and exposes the
''' choice through Format, while Title sets the text of the label beside the list.
''' </summary>
Public Class FormatControl
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add(FormatEnum.SE)
        ComboBox1.Items.Add(FormatEnum.A0)
        ComboBox1.Items.Add(FormatEnum.A1)
        ComboBox1.Items.Add(FormatEnum.A2)
        ComboBox1.Items.Add(FormatEnum.A3)
        ComboBox1.Items.Add(FormatEnum.A4)
        ' Index 0 makes SE the default, so Format has a selection right after construction.
        ComboBox1.SelectedIndex = 0
    End Sub

    Public Property Format() As FormatEnum
        Get
            Return ComboBox1.SelectedItem
        End Get
        Set(ByVal value As FormatEnum)
            ComboBox1.SelectedItem = value
        End Set
    End Property

    Public WriteOnly Property Title() As String
        Set(ByVal value As String)
            LblFormat.Text = value
        End Set
    End Property
End Class
