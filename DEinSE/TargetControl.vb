' Edits a save target as a user control and provides the translation lookup it uses for its
' labels. The Data setter first raises NeedTranslation so a handler can hand over a
' TranslationClass by reference. It then fills the fields from whichever of Current, Fixed or
' Structured is set, and the getter builds a new Target from the checked option. The Load handler
' reads that same translation instance for captions and template lists, so Data must be set before
' the control loads. TranslationClass keeps id-to-text pairs from a per-language text file, stores
' the language in the current user's registry and appends unknown ids to that file.
Imports Microsoft.Win32

Public Class TargetControl

    Public Event NeedTranslation(ByRef trans As TranslationClass)
    Dim trans As TranslationClass
    ''' <summary>
    ''' Each read builds a fresh Target. With Fixed checked, an empty SourceRoot gives a Fixed
    ''' target and a filled one gives a Structured target, so the setter's mapping of Structured
    ''' onto the Fixed option round-trips. With AskFor checked, only FilenameFrom is set.
    ''' </summary>
    Public Property Data() As Target
        Get

            Data = New Target
            Data.FilenameFrom = FileNameFrom.Data

            If SEBased.Checked = True Then
                Data.Current = New TargetCurrent
                Data.Current.Subdir = SESubDirectory.Data
            ElseIf Fixed.Checked = True Then
                If SourceRoot.Data.Length = 0 Then
                    Data.Fixed = New TargetFixed
                    Data.Fixed.Directory = TargetRoot.Data
                Else
                    Data.Structured = New TargetStructured
                    Data.Structured.Targetroot = TargetRoot.Data
                    Data.Structured.Sourceroot = SourceRoot.Data
                End If
            ElseIf AskFor.Checked = True Then
            End If
        End Get
        Set(ByVal Value As Target)
            ' A Nothing value leaves every field unchanged and raises no event.
            If Value Is Nothing Then Exit Property
            ' ByRef lets the handler assign the trans field, which the rest of this setter and
            ' On_Load read.
            RaiseEvent NeedTranslation(trans)

            If Not (Value.FilenameFrom Is Nothing) Then
                FileNameFrom.Data = Value.FilenameFrom
            Else
                ' Falls back to the same bracketed text as the first file name template.
                FileNameFrom.Data = String.Format("<{0}>", trans.late(61, "Dateiname"))
            End If

            If Not (Value.Current Is Nothing) Then
                SEBased.Checked = True
                SESubDirectory.Data = Value.Current.Subdir
                ' Clearing the roots means that switching to the Fixed option later starts from
                ' empty paths.
                SourceRoot.Data = ""
                TargetRoot.Data = ""
            ElseIf Not (Value.Fixed Is Nothing) Then
                Fixed.Checked = True
                TargetRoot.Data = Value.Fixed.Directory
                SourceRoot.Data = ""
            ElseIf Not (Value.Structured Is Nothing) Then
                Fixed.Checked = True
                TargetRoot.Data = Value.Structured.Targetroot
                SourceRoot.Data = Value.Structured.Sourceroot
            Else
                ' When none of Current, Fixed or Structured is set, the target is asked for. The
                ' fields keep their contents, but EnableControls disables them.
                AskFor.Checked = True
            End If
            EnableControls()
        End Set
    End Property

    ''' <summary>
    ''' Only the fields of the checked option are editable, and the CheckedChanged handlers below
    ''' keep this in step with the user's choice.
    ''' </summary>
    Private Sub EnableControls()
        TargetRoot.Enabled = Fixed.Checked
        SourceRoot.Enabled = Fixed.Checked
        SESubDirectory.Enabled = SEBased.Checked
    End Sub

    Private Sub SEBased_CheckedChanged(sender As Object, e As EventArgs) Handles SEBased.CheckedChanged
        EnableControls()
    End Sub

    Private Sub Fixed_CheckedChanged(sender As Object, e As EventArgs) Handles Fixed.CheckedChanged
        EnableControls()
    End Sub

    Private Sub On_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' At design time no translation instance exists, so the designer captions stay.
        If Me.DesignMode = True Then Exit Sub
        'Translations
        GroupBox1.Text = trans.late(52, "Ziel")
        Label1.Text = trans.late(48, "Dateiname erstellt aus:")
        Label2.Text = trans.late(49, "Mit der selben Unterverzeichnisstruktur wie das Dokument relativ zu:")
        Fixed.Text = trans.late(50, "In das Verzeichnis:")
        SEBased.Text = trans.late(51, "Dokument Unterverzeichnis:")
        AskFor.Text = trans.late(55, "Abfragen")

        Dim FileNameTemplates As New List(Of String) From
            {
                "<" & trans.late(61, "Dateiname") & ">",
                "<" & trans.late(60, "Artikelnummer") & ">",
                "<" & trans.late(63, "Projektname") & ">",
                "<" & trans.late(64, "Dokumentnummer") & ">",
                "<" & trans.late(65, "Titel") & ">",
                "<" & trans.late(62, "Revision") & ">",
                "<" & trans.late(66, "Dateiname ohne Revision") & ">",
                "<DeleteOldRevisions>"
                }

        FileNameFrom.Templates = FileNameTemplates


        Dim SubDirectoryTemplates As New List(Of String) From
            {
                "<" & trans.late(60, "Artikelnummer") & ">",
                "<" & trans.late(63, "Projektname") & ">",
                "<" & trans.late(64, "Dokumentnummer") & ">",
                "<" & trans.late(65, "Titel") & ">"
                }

        SESubDirectory.Templates = SubDirectoryTemplates

        ' The target root offers a directory choice entry ahead of the same placeholders as the
        ' subdirectory.
        Dim TargetRootTemplates As New List(Of String) From
            {
                trans.late(67, "Verzeichnisauswahl")
                }
        TargetRootTemplates.AddRange(SubDirectoryTemplates)

        TargetRoot.Templates = TargetRootTemplates

        ' An empty template list gives the source root no placeholders.
        SourceRoot.Templates = New List(Of String)

    End Sub


End Class
''' <summary>
''' Class which holds all translations.
''' </summary>
''' <remarks></remarks>
Public Class TranslationClass
    ''' <summary>
    ''' Maps a text id to the text for the current language. The Language setter fills it and late
    ''' extends it.
    ''' </summary>
    Private _List As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' The pathroot and the format of the file name: {path}\{language}.txt 
    ''' </summary>
    ''' <remarks></remarks>
    Private _Path As String
    Const Anfuehrungszeichen As Char = """"
    Dim neueZeile As String = Environment.NewLine
    Dim _Language As String = ""
    Private _Company As String
    Private _AppName As String

    ''' <summary>
    ''' Reads the saved language from HKEY_CURRENT_USER\Software\{Company}\{AppName}, creating
    ''' missing keys, and uses de when the value is absent or any registry call throws. Because
    ''' _Language starts empty, the final assignment always differs from it and triggers a load.
    ''' </summary>
    Public Sub New(ByVal path As String, Optional AppName As String = "", Optional Company As String = "BraleVo")
        _Path = path
        _AppName = AppName
        _Company = Company
        Dim Lang As String
        With Registry.CurrentUser
            Try
                Using Software = .CreateSubKey("Software"), Firma = Software.CreateSubKey(_Company), Anwendung = Firma.CreateSubKey(_AppName)
                    Lang = Anwendung.GetValue("Language", "de").ToString
                End Using
            Catch ex As Exception
                Lang = "de"
            End Try
        End With
        Language = Lang

    End Sub

    Property Language() As String
        Get
            Return _Language
        End Get
        Set(ByVal Value As String)
            ' Setting the same language again does no file or registry work.
            If Value.Equals(_Language) Then Exit Property
            _Language = Value
            Dim LanguageFile As String = _Path & "\" & _Language & ".txt"
            ' _Language changes even when no file exists; in that case the old entries stay in
            ' _List and the registry keeps its old value.
            If System.IO.File.Exists(LanguageFile) Then
                Using reader As New IO.StreamReader(LanguageFile)
                    Dim line As String = Nothing
                    _List.Clear()
                    Do
                        line = reader.ReadLine

                        ' Comparing with Nothing treats an empty string as Nothing, so blank lines
                        ' and lines starting with # are skipped.
                        If line <> Nothing AndAlso line.Length > 0 AndAlso line.StartsWith("#") = False Then
                            Dim p As Integer = line.IndexOf(",")
                            If p > -1 Then
                                ' A non-numeric id throws here and aborts the load; Using still
                                ' closes the file.
                                Dim id As Integer = Integer.Parse(line.Substring(0, p))
                                p = line.IndexOf(Anfuehrungszeichen, p + 1)
                                Dim text As String = line.TrimEnd.Substring(p + 1)

                                Try
                                    ' A repeated id throws on Add, so the first occurrence stays
                                    ' and the duplicate only goes to the debug output.
                                    _List.Add(id, text.Substring(0, text.Length - 1))
                                Catch ex As Exception
                                    Debug.WriteLine(Now & ": " & id.ToString & " " & text.Substring(0, text.Length - 1))
                                End Try
                            End If

                        End If

                    Loop Until line Is Nothing
                End Using
                ' Only a language whose file was found is stored for the next start.
                With Registry.CurrentUser
                    Using Software = .CreateSubKey("Software"), Firma = Software.CreateSubKey(_Company), reg = Firma.CreateSubKey(_AppName)
                        reg.SetValue("Language", Value)
                    End Using
                End With


            End If

        End Set
    End Property
    ''' <summary>
    ''' translates a word in the current language.
    ''' If the word does not exist in the language file, add it as <paramref name="_default"/> like <code> late(ID,Default)</code>
    ''' </summary>
    ''' <param name="id"></param>
    ''' <param name="_default"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function late(ByVal id As Integer, ByVal _default As String) As String

        If _List.ContainsKey(id) = True Then
            Return _List(id)
        Else
            ' With a language set, the default is cached and appended to the language file in the
            ' id, "text" form that the parser reads. Each missing id is therefore written once per
            ' session and is found on the next load.
            If _Language.Length > 0 Then
                _List.Add(id, _default)
                Dim LanguageFile As String = _Path & "\" & _Language & ".txt"
                My.Computer.FileSystem.WriteAllText(LanguageFile, id & ", " & Anfuehrungszeichen & _default & Anfuehrungszeichen & neueZeile, True)
            End If

            Return _default
        End If
    End Function

End Class
