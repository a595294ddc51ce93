' Connects the add-in to the host CAD application and turns its events into file generation.
' DEinSEAddin registers the COM class under one add-in category and eight environment categories,
' and creates one button per command whenever an environment connects. DEinSEAction, given the
' AddIn, subscribes itself as an event sink and dispatches button clicks to file generation, entry
' selection, configuration or the about box, which also switches debug logging. Save handling
' needs a fixed order: BeforeDocumentSave records a document's full path, AfterDocumentSave
' generates only for recorded paths, and HandleDocumentSave removes the path again.
Imports System.IO
Imports SolidEdgeFramework
Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.Runtime.InteropServices.ComTypes
Class DEinSEAction
    Implements IDisposable
    Implements ISEAddInEvents
    ''' <summary>
    ''' The connection point and the cookie from Advise are kept so Dispose can cancel exactly this
    ''' registration; connectionPoint stays Nothing when subscribing failed.
    ''' </summary>
    Private connectionPoint As IConnectionPoint
    Private Intcookie As Integer
    Private Const LogFileName As String = "DEinSELog.txt"
    ''' <summary>
    ''' Log folder under the user's roaming application data; About creates it on demand.
    ''' </summary>
    Private Shared LogFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\BraleVo\DEinSE"
    Public Sub New(ByVal AddInInstance As SolidEdgeFramework.AddIn)

        ' With On Error Resume Next any failure, such as AddInInstance not being an
        ' IConnectionPointContainer, is skipped silently and leaves connectionPoint Nothing, so no
        ' Advise happens and Dispose later does nothing.
        On Error Resume Next

        Dim connectionPointContainer As IConnectionPointContainer
        connectionPointContainer = AddInInstance
        Dim interfaceId As Guid
        interfaceId = New System.Guid("0F539244-4816-11D2-B5AC-080036E8B802")
        ' Looks up the connection point for this interface id, then registers this object as its
        ' sink; the cookie returned by Advise is needed later for Unadvise.
        connectionPointContainer.FindConnectionPoint(interfaceId, connectionPoint)
        If Not (connectionPoint Is Nothing) Then
            connectionPoint.Advise(Me, Intcookie)
        End If

    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose

        ' Errors from Unadvise are swallowed so disposal never throws.
        On Error Resume Next

        If Not (connectionPoint Is Nothing) Then
            connectionPoint.Unadvise(Intcookie)
        End If

    End Sub
    Public Sub OnCommand(ByVal CommandID As Integer) Implements ISEAddInEvents.OnCommand

        ' Any exception from a command is shown in a message box instead of propagating back into
        ' the host.
        Try

            Select Case CommandID
                Case DEinSEModul.Commands.erzeugen
                    Dim Generate As New GenerateFiles
                    ' Runs generation on the active document with the button call type, unlike the
                    ' save and close paths in DEinSEAddin.
                    Generate.Run(DirectCast(DEinSEModul.SEApp.ActiveDocument, SolidEdgeDocument), DEinSEModul.CallTyp.button)
                Case DEinSEModul.Commands.waehlen
                    MarkActiveConfigurationEntries()
                Case DEinSEModul.Commands.konfigurieren
                    Configure()
                Case DEinSEModul.Commands.about
                    About()
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "DEinSE")
        Finally
        End Try

    End Sub
    Private Sub MarkActiveConfigurationEntries()
        Dim AuswahlForm As New AuswahlForm
        AuswahlForm.LoadUserSettings(DEinSEModul.SEApp.ActiveDocumentType)
        ' vbOK and DialogResult.OK share the value 1, so only OK stores the changed settings; any
        ' other result discards them.
        If AuswahlForm.ShowDialog() <> vbOK Then
        Else
            AuswahlForm.UpdateUserSettings()
        End If
    End Sub
    Private Sub Configure()

        Dim userConfig As Config = DEinSEModul.ReadConfig
        Dim DialogResult As DialogResult
        Dim Configuration As New KonfigForm With {
                        .Data = userConfig}
        DialogResult = Configuration.ShowDialog()
        ' The form's Data is read back whatever the result, but it reaches the config file only
        ' after OK.
        userConfig = Configuration.Data
        If DialogResult <> vbOK Then
        Else
            Dim w As New ConfigWriter
            w.Write(DEinSEModul.ConfigFileName, userConfig)
        End If

    End Sub

    Private Sub About()

        Dim Debugging As String
        Dim message As String

        ' About doubles as a debug switch: with no log listener it starts logging, otherwise it
        ' stops, so each call flips the state.
        If DEinSEModul.DEinSELogFile Is Nothing Then
            Try
                Directory.CreateDirectory(LogFilePath)
                Dim LogFile As String = Path.Combine(LogFilePath, LogFileName)
                ' File.Create empties an existing log, so every switch-on starts with a fresh file
                ' before AppendText opens it for writing.
                File.Create(LogFile).Close()
                DEinSEModul.DEinSELogFile = New TextWriterTraceListener(File.AppendText(LogFile))
                Debug.Listeners.Add(DEinSEModul.DEinSELogFile)
                ' AutoFlush makes every Debug line reach the file at once.
                Debug.AutoFlush = True
                Debugging = "Debug is On."
                Debug.WriteLine(Debugging)
            Catch ex As Exception
                ' If the folder or file cannot be made, the error text appears in the about
                ' message and DEinSELogFile stays Nothing, so the next call tries again.
                Debugging = "Debug: " & ex.Message
            End Try
        Else
            Debugging = "Debug is Off."
            ' The off message is written before the listeners are cleared so it still lands in the
            ' log; Clear removes every Debug listener, not only this one.
            Debug.WriteLine(Debugging)
            Debug.Listeners.Clear()
            Try
                DEinSEModul.DEinSELogFile.Close()
            Catch ex As Exception
            End Try
            ' Resetting to Nothing lets the next About call switch logging on again.
            DEinSEModul.DEinSELogFile = Nothing
        End If

        ' Each {0} becomes Environment.NewLine, giving a line each for name, version and debug
        ' state, then blank lines, then the prompt for the configuration folder.
        message = String.Format("DEinSE{0}" & DEinSEModul.trans.late(16, "Version: ") & "5.7.0.0{0}" & Debugging & "{0}{0}{0}{0}{0}{0}{0}{0}" & DEinSEModul.trans.late(15, "Verzeichnis für die Konfiguration:"), Environment.NewLine)
        ' The current folder from GetIniOrdner is offered in the input box, and whatever InputPath
        ' returns is passed to SetIniOrdner.
        DEinSEModul.SetIniOrdner(InputBox.InputPath(DEinSEModul.trans, message, False, DEinSEModul.trans.late(14, "Über") & " DEinSE" _
                                      , DEinSEModul.GetIniOrdner))

    End Sub

    Private Sub ISEAddInEvents_OnCommandHelp(ByVal hFrameWnd As Integer, ByVal HelpCommandID As Integer, ByVal CommandID As Integer) Implements ISEAddInEvents.OnCommandHelp

        ' CType to Commands plus ToString turns the command id into its member name, which becomes
        ' the page anchor; an id outside the enum yields its number instead. The user's language
        ' goes in as a query value.
        Process.Start("https://bralevo.de/index.php/DEinSE/DEinSE?userlang=" & DEinSEModul.trans.Language & "#" & CType(CommandID, DEinSEModul.Commands).ToString)

    End Sub

    Private Sub ISEAddInEvents_OnCommandUpdateUI(ByVal CommandID As Integer, ByRef CommandFlags As Integer, ByRef MenuItemText As String, ByRef BitmapID As Integer) Implements ISEAddInEvents.OnCommandUpdateUI

        ' ORs the value 1 into the flags the host passes in, keeping all other bits, for every
        ' command alike.
        CommandFlags = CommandFlags Or 1

    End Sub
End Class
<Runtime.InteropServices.Guid("1d30a133-f004-4e94-8d39-26f27d526245")>
<Runtime.InteropServices.ProgId("DEinSE")>
Partial Public Class DEinSEAddin
    Implements ISolidEdgeAddIn
    Private AddInAction As DEinSEAction
    Private WithEvents ApplicationEvents As ISEApplicationEvents_Event
    Private AddIn As AddIn
    ''' <summary>
    ''' Module handle returned by LoadLibraryA for Icons.dll, passed to SetAddInInfo as the source
    ''' of the button bitmaps.
    ''' </summary>
    Private ResourceHandle As Integer
    Private theEnvCatID As String
    ''' <summary>
    ''' Base offset of the bitmap resource ids, 101 or 201 by the chosen design; AddCommand adds the
    ''' command id to it.
    ''' </summary>
    Private iDesign As Integer
    ''' <summary>
    ''' Full paths of documents seen in BeforeDocumentSave and not yet handled after the save;
    ''' Nothing until the first save.
    ''' </summary>
    Private handleDocument As List(Of String)
    ''' <summary>
    ''' Category ids written by RegisterFunction: the first goes under Implemented Categories, the
    ''' rest under Environment Categories.
    ''' </summary>
    Private Const CATID_SEAddI As String = "{26B1D2D1-2B03-11d2-B589-080036E8B802}" 'Classic
    Private Const CATID_SEAsse As String = "{26618395-09D6-11D1-BA07-080036230602}" 'Classic
    Private Const CATID_SEPart As String = "{26618396-09D6-11D1-BA07-080036230602}" 'Classic
    Private Const CATID_SEShee As String = "{26618398-09D6-11D1-BA07-080036230602}" 'Classic
    Private Const CATID_SEDraf As String = "{08244193-B78D-11D2-9216-00C04F79BE98}" 'Classic
    Private Const CATID_SEWeld As String = "{7313526A-276F-11D4-B64E-00C04F79B2BF}" 'Classic
    Private Const CATID_DMAsse As String = "{2C3C2A72-3A4A-471D-98B5-E3A8CFA4A2BF}"
    Private Const CATID_DMPart As String = "{D9B0BB85-3A6C-4086-A0BB-88A1AAD57A58}"
    Private Const CATID_DMShee As String = "{9CBF2809-FF80-4DBC-98F2-B82DABF3530F}"
    Public Declare Function api_LoadLibrary Lib "kernel32" Alias "LoadLibraryA" (ByVal lpLibFileName As String) As Integer
    Public Sub OnConnectToEnvironment(ByVal EnvCatID As String, ByVal EnvironmentDispatch As Object, ByVal FirstTime As Boolean) Implements ISolidEdgeAddIn.OnConnectToEnvironment
        Try
            theEnvCatID = EnvCatID
            ' Icons.dll must sit beside the add-in assembly; without it no buttons are created and
            ' only a message is shown.
            Dim IconsPath As String = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location) & "\Icons.dll"
            If File.Exists(IconsPath) Then
                ResourceHandle = api_LoadLibrary(IconsPath)
                DEinSEModul.GetDesignFromRegistry()
                ' Design is compared with translated design names, so an unknown or untranslated
                ' value falls back to 101.
                If DEinSEModul.Design.Equals(DEinSEModul.trans.late(72, "Klassisch")) Then
                    iDesign = 101
                ElseIf DEinSEModul.Design.Equals(DEinSEModul.trans.late(73, "AppIcons")) Then
                    iDesign = 201
                Else
                    iDesign = 101
                End If
                ' A Commands member without a Case here gets no button.
                For Each Command As Int32 In [Enum].GetValues(GetType(DEinSEModul.Commands))
                    Select Case Command
                        Case DEinSEModul.Commands.erzeugen
                            AddCommand(Command, DEinSEModul.trans.late(18, "&erzeugen"), DEinSEModul.trans.late(19, "Erzeugen"), DEinSEModul.trans.late(20, "Dateien")).Style = 5
                        Case DEinSEModul.Commands.waehlen
                            AddCommand(Command, DEinSEModul.trans.late(21, "\&auswählen"), DEinSEModul.trans.late(22, "Auswählen"), DEinSEModul.trans.late(20, "Dateien")).Style = 5
                        Case DEinSEModul.Commands.konfigurieren
                            AddCommand(Command, DEinSEModul.trans.late(23, "&einstellen"), DEinSEModul.trans.late(24, "Einstellen"), DEinSEModul.trans.late(20, "Dateien")).Style = 5
                        Case DEinSEModul.Commands.about
                            ' The about button is also kept in DEinSEModul.btn and gets extra
                            ' tooltip and caption text.
                            DEinSEModul.btn = AddCommand(Command, DEinSEModul.trans.late(25, "\&über"), DEinSEModul.trans.late(26, "Version"), DEinSEModul.trans.late(27, "Versionsinfo"))
                            DEinSEModul.btn.Style = 5
                            DEinSEModul.btn.TooltipText = "blabla"
                            DEinSEModul.btn.Caption = "Caption"
                    End Select
                Next
            Else
                MsgBox("No Icons " & IconsPath, MsgBoxStyle.Critical, "DEinSE OnConnectToEnvironment")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical, "DEinSE OnConnectToEnvironment")
        End Try
    End Sub
    Private Function AddCommand(commandId As DEinSEModul.Commands, name As String, info As String, header As String) As CommandBarButton
        ' Builds one bitmap name by joining the prefixed command name, name, info and header with
        ' line feeds; for about with texts A, B and C it is DEinSEabout, A, B, C, each separated
        ' by vbLf.
        Dim bitMapNames() As String = {"DEinSE" & commandId.ToString & vbLf & name & vbLf & info & vbLf & header}
        Dim bitMapIDs() As Integer = {commandId}
        ' Resource id of the button bitmap: with iDesign 201, a command whose value is 3 uses 204
        ' for all four bitmap slots.
        Dim iBtn As Integer = iDesign + commandId
        ' SetAddInInfo is called anew for each command with one-element arrays, before the button
        ' is added to the DEinSE bar of this environment.
        AddIn.SetAddInInfo(ResourceHandle, theEnvCatID, "DEinSE", iBtn, iBtn, iBtn, iBtn, 1, bitMapNames, bitMapIDs)
        Return AddIn.AddCommandBarButton(theEnvCatID, "DEinSE", commandId)
    End Function
    Public Sub OnDisconnection(ByVal DisconnectMode As SolidEdgeFramework.SeDisconnectMode) Implements ISolidEdgeAddIn.OnDisconnection
        Try
            AddInAction.Dispose()
            ' Releases the COM reference to the application and clears it so later code sees
            ' Nothing; any error here is ignored so disconnection completes.
            If DEinSEModul.SEApp IsNot Nothing Then
                Runtime.InteropServices.Marshal.ReleaseComObject(DEinSEModul.SEApp)
                DEinSEModul.SEApp = Nothing
            End If
        Catch ex As Exception ' Ignore any error
        End Try
    End Sub
    ''' <summary>
    ''' Runs after the host saves; generation happens only for paths recorded in BeforeDocumentSave,
    ''' and every other case just writes a log line.
    ''' </summary>
    Private Sub ApplicationEvents_AfterDocumentSave(theDocument As Object)
        If theDocument IsNot Nothing Then
            If theDocument.Type <> DocumentTypeConstants.igUnknownDocument Then
                Dim docPath As String = DirectCast(theDocument, SolidEdgeDocument).FullName
                If handleDocument Is Nothing Then
                    DEinSEModul.Msg(docPath & " not in List (empty/nothing).")
                ElseIf handleDocument.Contains(docPath) Then
                    HandleDocumentSave(theDocument)
                    DEinSEModul.Msg("DocumentSave handled for " & docPath)
                Else
                    DEinSEModul.Msg(docPath & " not in List.")
                End If
            End If
            ' The document's COM reference is released in every case, after HandleDocumentSave has
            ' used it.
            Runtime.InteropServices.Marshal.ReleaseComObject(theDocument)
        End If
    End Sub
    ''' <summary>
    ''' Records the full path before saving so the matching AfterDocumentSave knows the save passed
    ''' through here; Contains keeps the list free of duplicates, and the list is created on first
    ''' use.
    ''' </summary>
    Private Sub ApplicationEvents_BeforeDocumentSave(theDocument As Object)
        If handleDocument Is Nothing Then
            handleDocument = New List(Of String)
        End If
        If theDocument IsNot Nothing Then
            If theDocument.Type <> DocumentTypeConstants.igUnknownDocument Then
                Dim docPath As String = DirectCast(theDocument, SolidEdgeDocument).FullName
                If Not handleDocument.Contains(docPath) Then
                    handleDocument.Add(docPath)
                End If
            End If
            Runtime.InteropServices.Marshal.ReleaseComObject(theDocument)
        End If
    End Sub
    Private Sub HandleDocumentSave(theDocument As Object)
        If theDocument IsNot Nothing Then
            If theDocument.Type <> DocumentTypeConstants.igUnknownDocument Then
                Dim docPath As String = DirectCast(theDocument, SolidEdgeDocument).FullName
                If handleDocument IsNot Nothing AndAlso handleDocument.Contains(docPath) Then
                    Debug.WriteLine("")
                    ' Removing the path before generating means each recorded save triggers at
                    ' most one run; the next save must be recorded again.
                    handleDocument.Remove(docPath)
                    ' A name without a backslash has no folder, as with a document named only
                    ' Draft1, so no files are generated for it.
                    If docPath.IndexOf("\") > -1 Then
                        DEinSEModul.Msg("Calling GenerateFiles for CallTyp.save with " & docPath)
                        Dim Generate As New GenerateFiles
                        Generate.Run(DirectCast(theDocument, SolidEdgeDocument), DEinSEModul.CallTyp.save)
                    Else
                        DEinSEModul.Msg(docPath & "no Filename / not saved.")
                    End If
                Else
                    DEinSEModul.Msg("HandleDocumentSave ignored for " & docPath)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Generates on close when the document has a folder path and is either dirty or found in the
    ''' application's Documents collection; the ElseIf chain only logs which condition failed.
    ''' </summary>
    Private Sub ApplicationEvents_BeforeDocumentClose(theDocument As Object)
        If theDocument IsNot Nothing Then
            If theDocument.Type <> DocumentTypeConstants.igUnknownDocument Then
                Debug.WriteLine("")
                Dim docPath As String = DirectCast(theDocument, SolidEdgeDocument).FullName
                If docPath.IndexOf("\") > -1 AndAlso (IsDirty(theDocument) OrElse IsMainDocument(theDocument)) Then
                    DEinSEModul.Msg("Calling GenerateFiles for CallTyp.close with " & docPath)
                    Dim Generate As New GenerateFiles
                    Generate.Run(DirectCast(theDocument, SolidEdgeDocument), DEinSEModul.CallTyp.close)
                ElseIf docPath.IndexOf("\") <= -1 Then
                    DEinSEModul.Msg("Document has no name " & docPath)
                ElseIf Not IsDirty(theDocument) Then
                    DEinSEModul.Msg("Is not dirty " & docPath)
                ElseIf Not IsMainDocument(theDocument) Then
                    DEinSEModul.Msg("Is not Maindocument (visible) " & docPath)
                Else
                    DEinSEModul.Msg("Generate for close should have been called. " & docPath)
                End If
            End If
            Runtime.InteropServices.Marshal.ReleaseComObject(theDocument)
        End If
    End Sub
    ''' <summary>
    ''' Walks the 1-based Documents collection and compares by object identity, so a document counts
    ''' only if this very COM object is listed.
    ''' </summary>
    Private Function IsMainDocument(Document As SolidEdgeFramework.SolidEdgeDocument) As Boolean
        Dim i As Integer
        For i = 1 To DEinSEModul.SEApp.Documents.Count
            If DEinSEModul.SEApp.Documents.Item(i) Is Document Then
                Return True
            End If
        Next i
        Return False
    End Function
    Private Function IsDirty(Document As SolidEdgeFramework.SolidEdgeDocument) As Boolean
        Return Document.Dirty
    End Function
    <Runtime.InteropServices.ComRegisterFunction()>
    Public Shared Sub RegisterFunction(ByVal t As Type)
        Try
            Dim regkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("CLSID\{" & t.GUID.ToString & "}")
            If regkey IsNot Nothing Then
                ' Addin enable (1) or disable (0)
                regkey.SetValue("AutoConnect", 1)
                ' Title to display in the add-in listbox
                regkey.SetValue("409", "DEinSE")
                ' Addin is a standard addin (needed for Classic)
                regkey.CreateSubKey("Implemented Categories\" & CATID_SEAddI)
                ' One subkey per environment category, eight in all, so the add-in is offered in
                ' each of these environments.
                regkey.CreateSubKey("Environment Categories\" & CATID_SEAsse)
                regkey.CreateSubKey("Environment Categories\" & CATID_SEDraf)
                regkey.CreateSubKey("Environment Categories\" & CATID_SEPart)
                regkey.CreateSubKey("Environment Categories\" & CATID_SEShee)
                regkey.CreateSubKey("Environment Categories\" & CATID_SEWeld)
                regkey.CreateSubKey("Environment Categories\" & CATID_DMAsse)
                regkey.CreateSubKey("Environment Categories\" & CATID_DMPart)
                regkey.CreateSubKey("Environment Categories\" & CATID_DMShee)
                ' Summary info for the addin
                Dim oSubKey As Microsoft.Win32.RegistryKey
                oSubKey = regkey.CreateSubKey("Summary\")
                oSubKey.SetValue("409", "Mit diesem AddIn werden Dateien in beliebigen Formaten (pdf, tif, dxf ...) erzeugt.")
                oSubKey.Close()
                regkey.Close()
            End If
        Catch ex As Exception
            ' Registration errors are shown in a message box instead of being rethrown.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Eintrag der Registrierung")
        End Try
    End Sub
    <Runtime.InteropServices.ComUnregisterFunction()>
    Public Shared Sub UnregisterFunction(ByVal t As Type)
        Try
            ' DeleteSubKeyTree removes the class key together with all category and summary
            ' subkeys.
            Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree("CLSID\{" & t.GUID.ToString & "}")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "DEinSE Löschen der Registrierung")
        End Try
    End Sub

End Class
