''' <summary>
''' A path field, PaN, with a button that either shows a menu of template entries or opens a folder
''' browser directly. Menu entries starting with "&lt;" are appended to the text, and any other
''' entry opens the browser. When Multi is set, the text is a "|"-separated list and the chosen
''' folder moves to the front. Otherwise the chosen folder replaces an absolute path or is prefixed
''' to other text.
''' </summary>
Public Class PaNControl

    Private _Multi As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ContextMenuStrip1.Items.Clear()
        AddTemplate.Text = "..."
        _Multi = False
        PaN.Text = ""
    End Sub

    Public Property Data() As String
        Get
            Data = PaN.Text
        End Get
        Set(ByVal Value As String)
            PaN.Text = Value
        End Set
    End Property

    Public WriteOnly Property Multi() As Boolean
        Set(ByVal Value As Boolean)
            _Multi = Value
        End Set
    End Property

    Public WriteOnly Property Templates() As List(Of String)
        Set(ByVal Value As List(Of String))
            ContextMenuStrip1.Items.Clear()
            For Each templ As String In Value
                ContextMenuStrip1.Items.Add(templ)
            Next
            ' With fewer than two entries the menu is never shown, and a click goes straight to
            ' DirectorySelect.
            If ContextMenuStrip1.Items.Count < 2 Then
                AddTemplate.Text = "..."
            End If
        End Set
    End Property

    Private Sub AddTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddTemplate.Click
        Dim Button As Button
        Button = DirectCast(sender, Button)
        If ContextMenuStrip1.Items.Count > 1 Then
            ContextMenuStrip1.Show(Me, New System.Drawing.Point(Button.Right, Button.Top + Button.Height), ToolStripDropDownDirection.Left)
        Else
            DirectorySelect()
        End If
    End Sub

    Private Sub ContextMenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked
        ' For example, text "C:\Out" plus the item "<Name>" gives "C:\Out<Name>".
        If e.ClickedItem.Text.StartsWith("<") Then
            PaN.Text = PaN.Text & e.ClickedItem.Text
        Else
            DirectorySelect()
        End If
    End Sub

    Private Sub DirectorySelect()
        Dim dirs() As String = {}
        If _Multi Then
            ' For example, "C:\A|D:\B" gives {"C:\A","D:\B"}, and the browser starts at "C:\A".
            ' Empty text leaves dirs empty.
            If PaN.Text.Length > 0 Then dirs = PaN.Text.Split("|"c)
            If dirs.Length > 0 Then
                FolderBrowserDialog1.SelectedPath = dirs(0)
            Else
                FolderBrowserDialog1.SelectedPath = ""
            End If
        Else
            ' Text containing "<" is not a plain folder, so the browser starts with no selection.
            If PaN.Text.Contains("<") Then
                FolderBrowserDialog1.SelectedPath = ""
            Else
                FolderBrowserDialog1.SelectedPath = PaN.Text
            End If
        End If
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If _Multi Then
                PaN.Text = FolderBrowserDialog1.SelectedPath
                ' For example, with {"C:\A","D:\B"} and "D:\B" chosen, the result is "D:\B|C:\A".
                ' Matching uses case-sensitive Equals.
                For Each dir As String In dirs
                    If Not dir.Equals(FolderBrowserDialog1.SelectedPath) Then _
                        PaN.Text = PaN.Text & "|" & dir
                Next
            Else
                ' Text with a drive colon or a UNC prefix is replaced. Other text, such as
                ' "<Name>", is appended with no separator, so "C:\Out" gives "C:\Out<Name>".
                If PaN.Text.Contains(":") OrElse PaN.Text.StartsWith("\\") Then
                    PaN.Text = FolderBrowserDialog1.SelectedPath
                Else
                    PaN.Text = FolderBrowserDialog1.SelectedPath & PaN.Text
                End If
            End If
        End If
    End Sub

End Class
