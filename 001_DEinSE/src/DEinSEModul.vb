Imports System.IO
Imports System.Runtime.InteropServices
Imports SolidEdgeFramework
Imports SolidEdgeConstants
Imports Microsoft.Win32

''' <summary>
''' Modul von DEinSE
''' </summary>
Friend Module DEinSEModul
    Public Const AppVersion As String = "5.7.0.0"
    Public Const Company As String = "BraleVo"
    Public Const AppName As String = "DEinSE"
    Public configPath As String

    ''' <summary>
    ''' Globale One and only GUID einer Applikation
    ''' </summary>
    Public Const PrgGuid As String = "1d30a133-f004-4e94-8d39-26f27d526245"

    ''' <summary>
    ''' Standard-Wert für DokumentTypen
    ''' </summary>
    Public Const Startwert As String = "Default"

    ''' <summary>
    ''' ReadConfig treats this placeholder value as "no configuration file chosen yet".
    ''' </summary>
    Public ConfigFileName As String = "test.xml"

    Public DEinSELogFile As TextWriterTraceListener
    Friend trans As TranslationClass
    Friend SEApp As SolidEdgeFramework.Application
    Friend SEVersion As Integer
    Friend AppPath, Design As String
    Friend btn As SolidEdgeFramework.CommandBarButton

    Friend Function GetIniOrdner() As String
        Dim key As RegistryKey
        Dim IniOrdner As String
        ' CreateSubKey opens the key or creates it when absent, so reading does not fail on a
        ' fresh profile. A missing value reads as an empty string.
        key = Registry.CurrentUser.CreateSubKey("Software\BraleVo\DEinSE\")
        IniOrdner = CStr(key.GetValue("IniOrdner", ""))
        key.Close()
        Return IniOrdner
    End Function

    Friend Sub SetIniOrdner(ByVal IniOrdner As String)
        Dim key As RegistryKey
        key = Registry.CurrentUser.CreateSubKey("Software\BraleVo\DEinSE\")
        key.SetValue("IniOrdner", IniOrdner)
        key.Close()
    End Sub

    Friend Function ReadConfig() As Config
        ' The placeholder name "test.xml" counts as unset, so the folder lookup runs on the first
        ' call and again whenever the remembered file no longer exists.
        If ConfigFileName = "test.xml" Or Not System.IO.File.Exists(ConfigFileName) Then
            Dim IniOrdner As String = GetIniOrdner()
            ' An empty registry value means no folder has been chosen yet. Only then is the user
            ' asked, and the answer is stored so later calls skip the dialog.
            If IniOrdner = "" Then
                Dim currentAssembly As System.Reflection.Assembly
                currentAssembly = System.Reflection.Assembly.GetExecutingAssembly()
                Dim fbDialog As New System.Windows.Forms.FolderBrowserDialog()
                fbDialog.Description = "Verzeichnis der Konfigurationsdatei"
                fbDialog.SelectedPath = System.IO.Path.GetDirectoryName(currentAssembly.Location)
                Dim res As System.Windows.Forms.DialogResult = fbDialog.ShowDialog()
                If res = System.Windows.Forms.DialogResult.OK Then
                    IniOrdner = fbDialog.SelectedPath
                Else
                    ' Cancelling the dialog falls back to the add-in's own folder. That folder is
                    ' remembered too, so the user is not asked again.
                    IniOrdner = System.IO.Path.GetDirectoryName(currentAssembly.Location)
                End If
                SetIniOrdner(IniOrdner)
            End If
            ' Only the folder can be chosen; the file name inside it is fixed.
            ConfigFileName = IniOrdner + "\DEinSE.xml"
        End If

        ' If the file is still missing, a new Config is returned instead of raising an error, so
        ' callers always receive an object.
        If System.IO.File.Exists(ConfigFileName) Then
            Dim configReader As ConfigReader = New ConfigReader()
            Return configReader.Read(ConfigFileName)
        Else
            Return New Config()
        End If
    End Function

    ''' <summary>
    ''' Collects the distinct usage names of all export variants configured for one document type.
    ''' The ordinary and synchronous variants of a type share one config section. A null config, a
    ''' missing section or an unhandled document type gives an empty list.
    ''' </summary>
    Friend Function GetSelectionNameListOfEnvironment(ByVal environment As SolidEdgeConstants.DocumentTypeConstants, ByVal config As Config) As List(Of String)
        Dim result As New List(Of String)

        If config IsNot Nothing Then
            Select Case environment
                Case DocumentTypeConstants.igPartDocument, _
                     DocumentTypeConstants.igSyncPartDocument
                    If config.Part IsNot Nothing Then
                        If config.Part.SaveAsFile3D IsNot Nothing Then
                            For Each saveAsFile As SaveAsFile3D In config.Part.SaveAsFile3D
                                GetSelectionNameListForCreationType(result, saveAsFile.Usage)
                            Next
                        End If
                        If config.Part.SaveAsPicture3D IsNot Nothing Then
                            For Each saveAsPicture As SaveAsPicture3D In config.Part.SaveAsPicture3D
                                GetSelectionNameListForCreationType(result, saveAsPicture.Usage)
                            Next
                        End If
                        If config.Part.PrintToFile3D IsNot Nothing Then
                            For Each PrintToFile As PrintToFile3D In config.Part.PrintToFile3D
                                ' Print entries without a printer name add no names to the list.
                                If PrintToFile.Printername.Length > 0 Then
                                    GetSelectionNameListForCreationType(result, PrintToFile.Usage)
                                End If
                            Next
                        End If
                    End If
                Case DocumentTypeConstants.igWeldmentDocument, _
                     DocumentTypeConstants.igWeldmentAssemblyDocument
                    If config.Weldment IsNot Nothing Then
                        If config.Weldment.SaveAsFile3D IsNot Nothing Then
                            For Each saveAsFile As SaveAsFile3D In config.Weldment.SaveAsFile3D
                                GetSelectionNameListForCreationType(result, saveAsFile.Usage)
                            Next
                        End If
                        If config.Weldment.SaveAsPicture3D IsNot Nothing Then
                            For Each saveAsPicture As SaveAsPicture3D In config.Weldment.SaveAsPicture3D
                                GetSelectionNameListForCreationType(result, saveAsPicture.Usage)
                            Next
                        End If
                        If config.Weldment.PrintToFile3D IsNot Nothing Then
                            For Each printToFile As PrintToFile3D In config.Weldment.PrintToFile3D
                                If printToFile.Printername.Length > 0 Then
                                    GetSelectionNameListForCreationType(result, printToFile.Usage)
                                End If
                            Next
                        End If
                    End If
                Case DocumentTypeConstants.igSheetMetalDocument, _
                     DocumentTypeConstants.igSyncSheetMetalDocument
                    If config.Sheetmetal IsNot Nothing Then
                        If config.Sheetmetal.SaveAsFile3D IsNot Nothing Then
                            For Each saveAsFile As SaveAsFile3D In config.Sheetmetal.SaveAsFile3D
                                GetSelectionNameListForCreationType(result, saveAsFile.Usage)
                            Next
                        End If
                        If config.Sheetmetal.SaveAsPicture3D IsNot Nothing Then
                            For Each saveAsPicture As SaveAsPicture3D In config.Sheetmetal.SaveAsPicture3D
                                GetSelectionNameListForCreationType(result, saveAsPicture.Usage)
                            Next
                        End If
                        If config.Sheetmetal.PrintToFile3D IsNot Nothing Then
                            For Each printToFile As PrintToFile3D In config.Sheetmetal.PrintToFile3D
                                If printToFile.Printername.Length > 0 Then
                                    GetSelectionNameListForCreationType(result, printToFile.Usage)
                                End If
                            Next
                        End If
                    End If
                Case DocumentTypeConstants.igAssemblyDocument, _
                     DocumentTypeConstants.igSyncAssemblyDocument
                    If config.Assembly IsNot Nothing Then
                        If config.Assembly.SaveAsFile3D IsNot Nothing Then
                            For Each saveAsFile As SaveAsFile3D In config.Assembly.SaveAsFile3D
                                GetSelectionNameListForCreationType(result, saveAsFile.Usage)
                            Next
                        End If
                        If config.Assembly.SaveAsPicture3D IsNot Nothing Then
                            For Each saveAsPicture As SaveAsPicture3D In config.Assembly.SaveAsPicture3D
                                GetSelectionNameListForCreationType(result, saveAsPicture.Usage)
                            Next
                        End If
                        If config.Assembly.PrintToFile3D IsNot Nothing Then
                            For Each printToFile As PrintToFile3D In config.Assembly.PrintToFile3D
                                If printToFile.Printername.Length > 0 Then
                                    GetSelectionNameListForCreationType(result, printToFile.Usage)
                                End If
                            Next
                        End If
                    End If
                Case DocumentTypeConstants.igDraftDocument
                    If config.Draft IsNot Nothing Then
                        If config.Draft.SaveAsFile2D IsNot Nothing Then
                            For Each saveAsFile As SaveAsFile2D In config.Draft.SaveAsFile2D
                                GetSelectionNameListForCreationType(result, saveAsFile.Usage)
                            Next
                        End If
                        If config.Draft.SaveAsPicture2D IsNot Nothing Then
                            For Each saveAsPicture As SaveAsPicture2D In config.Draft.SaveAsPicture2D
                                GetSelectionNameListForCreationType(result, saveAsPicture.Usage)
                            Next
                        End If
                        If config.Draft.PrintToFile2D IsNot Nothing Then
                            For Each printToFile As PrintToFile2D In config.Draft.PrintToFile2D
                                If printToFile.Printername.Length > 0 Then
                                    GetSelectionNameListForCreationType(result, printToFile.Usage)
                                End If
                            Next
                        End If
                    End If
            End Select
        End If

        ' Sorting makes the order independent of the order of the entries in the file.
        result.Sort()

        Return result
    End Function

    ''' <summary>
    ''' An entry without a usage list is offered under Startwert, and names already in the list are
    ''' skipped. For example, usages {"B","A"} and {"B"} plus one entry without usage give
    ''' "A","B","Default" after sorting.
    ''' </summary>
    Private Sub GetSelectionNameListForCreationType(ByVal result As List(Of String), ByVal usage() As UsageValue)
        If usage Is Nothing Then
            If Not result.Contains(Startwert) Then
                result.Add(Startwert)
            End If
        Else
            For Each usageValue As UsageValue In usage
                If Not result.Contains(usageValue.Id) Then
                    result.Add(usageValue.Id)
                End If
            Next
        End If
    End Sub

    Friend Sub GetDesignFromRegistry()
        Dim Key As RegistryKey
        Key = Registry.CurrentUser
        Try
            ' Any failure while opening the key or reading the value falls back to "100", the same
            ' as an absent value.
            Design = Key.CreateSubKey("Software").CreateSubKey(Company).CreateSubKey(AppName).GetValue("Design", "100").ToString()
        Catch e As Exception
            Design = "100"
        End Try
        Key = Nothing
    End Sub

    Friend Function WaitForFile(ByVal OutputFileName As String, ByVal max As TimeSpan) As Boolean
        Dim start As DateTime = DateTime.Now
        ' Polls every 100 ms until the file exists or max has elapsed since start. DoEvents keeps
        ' the host's UI responsive while waiting.
        While Not File.Exists(OutputFileName) AndAlso Not DateTime.Now.Subtract(start).CompareTo(max) >= 0
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(100)
        End While
        Return WaitForFile
    End Function

    Public Sub Msg(ByVal msg As String)
        ' Debug output is only produced in builds with DEBUG defined. Flushing after each line
        ' hands the entry to the listeners at once.
        Debug.WriteLine(Now() & " Msg: " & msg)
        Debug.Flush()
    End Sub

    Public Sub Err(ByVal msg As String)
        Debug.WriteLine(Now() & " Err: " & msg)
        Debug.Flush()
    End Sub

    ''' <summary>
    ''' Enum für Applikationskommandos
    ''' </summary>
    Friend Enum Commands
        erzeugen
        waehlen
        konfigurieren
        about
    End Enum

    ''' <summary>
    ''' Enum für den Aufruf über den Button oder das Ereignis save
    ''' </summary>
    Friend Enum CallTyp
        button
        save
        close
    End Enum
End Module
