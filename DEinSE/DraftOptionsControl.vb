''' <summary>
''' A user control that edits a DraftOptions object through the TbBlatt text box and two check
''' boxes. Data reads the controls into a new DraftOptions and writes a given one back. The Data
''' setter, BlattEnabled and TbBlatt_TextChanged all keep CbSaveWithBlattName unchecked and disabled
''' while TbBlatt is empty. When TbBlatt has text, _EnableSaveWithBlattname decides whether that box
''' may be enabled. On Load, outside the designer, the control raises NeedTranslation so the host
''' can supply trans, then sets its captions from it.
''' </summary>
Public Class DraftOptionsControl
    Public Event NeedTranslation(ByRef trans As TranslationClass)
    Dim trans As TranslationClass
    ''' <summary>
    ''' Only the BlattEnabled setter and TbBlatt_TextChanged read this, so setting it does not
    ''' change the check box until one of them runs.
    ''' </summary>
    Dim _EnableSaveWithBlattname As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Property Data() As DraftOptions
        Get
            ' Each read builds a new object, so changing the result has no effect on the control
            ' until it is assigned back.
            Data = New DraftOptions
            Data.Blatt = TbBlatt.Text
            Data.OnlyIfUptodate = CbOnlyIfUptodate.Checked
            Data.SaveWithBlattName = CbSaveWithBlattName.Checked
        End Get
        Set(ByVal value As DraftOptions)
            If value Is Nothing Then Exit Property
            TbBlatt.Text = value.Blatt
            CbOnlyIfUptodate.Checked = value.OnlyIfUptodate
            CbSaveWithBlattName.Checked = value.SaveWithBlattName
            ' TextChanged fires only if the text actually changes, so this check also covers text
            ' that was already empty. It also overrides the SaveWithBlattName value copied just
            ' above.
            If TbBlatt.Text.Length = 0 Then
                CbSaveWithBlattName.Checked = False
                CbSaveWithBlattName.Enabled = False
            End If
        End Set
    End Property

    Public Property BlattEnabled() As Boolean
        Get
            BlattEnabled = TbBlatt.Enabled
        End Get
        Set(ByVal Value As Boolean)
            TbBlatt.Enabled = Value
            LblBlattname.Enabled = Value
            If Value Then
                If TbBlatt.Text.Length = 0 Then
                    CbSaveWithBlattName.Enabled = False
                Else
                    CbSaveWithBlattName.Enabled = _EnableSaveWithBlattname
                End If
            Else
                ' Clearing non-empty text fires TbBlatt_TextChanged, which disables the box;
                ' unchecking here also covers text that was already empty.
                TbBlatt.Text = ""
                CbSaveWithBlattName.Checked = False
            End If
        End Set
    End Property

    Private Sub On_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode Then Exit Sub
        ' The calls below rely on a handler assigning trans through the ByRef parameter.
        RaiseEvent NeedTranslation(trans)
        GroupBox1.Text = trans.late(45, "Einstellungen für Zeichnungen")
        LblBlattname.Text = trans.late(46, "Blattname:")
        CbOnlyIfUptodate.Text = trans.late(47, "Nur erzeugen wenn Zeichnung aktuell")
        CbSaveWithBlattName.Text = trans.late(194, "Dateiname mit _Blattname")

    End Sub

    Public WriteOnly Property EnableSaveWithBlattname() As Boolean
        Set(ByVal Value As Boolean)
            _EnableSaveWithBlattname = Value
        End Set
    End Property

    Private Sub TbBlatt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbBlatt.TextChanged
        If TbBlatt.Text.Length = 0 Then
            CbSaveWithBlattName.Checked = False
            CbSaveWithBlattName.Enabled = False
            CbBlatt.Checked = False
        Else
            CbBlatt.Checked = True
            ' In this single-line If, both statements after Else run only when
            ' _EnableSaveWithBlattname is False.
            If _EnableSaveWithBlattname Then CbSaveWithBlattName.Enabled = True Else CbSaveWithBlattName.Checked = False : CbSaveWithBlattName.Enabled = False
        End If
    End Sub
End Class
