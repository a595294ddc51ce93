' Stand-in for the host program (Solid Edge): it creates the add-in by its ProgId, connects it to
' every environment and then plays the host's part on typed commands, one a line.
Imports System.IO
Imports System.Runtime.InteropServices
Imports SolidEdgeFramework

Module Host
    ''' <summary>The environments of the host: name and category id.</summary>
    ReadOnly Environments As String(,) = {
        {"Part", "{26618396-09D6-11D1-BA07-080036230602}"},
        {"SheetMetal", "{26618398-09D6-11D1-BA07-080036230602}"},
        {"Assembly", "{26618395-09D6-11D1-BA07-080036230602}"},
        {"Weldment", "{7313526A-276F-11D4-B64E-00C04F79B2BF}"},
        {"Draft", "{08244193-B78D-11D2-9216-00C04F79BE98}"},
        {"SyncPart", "{D9B0BB85-3A6C-4086-A0BB-88A1AAD57A58}"},
        {"SyncSheetMetal", "{9CBF2809-FF80-4DBC-98F2-B82DABF3530F}"},
        {"SyncAssembly", "{2C3C2A72-3A4A-471D-98B5-E3A8CFA4A2BF}"}}

    ReadOnly ButtonNames As String() = {"erzeugen", "auswaehlen", "einstellen", "ueber"}

    Private App As New Application
    Private AddIn As New AddIn
    Private AddInObject As ISolidEdgeAddIn

    Const Usage As String = "commands: open TYPE PATH [SHEET,SHEET] (TYPE: part sheetmetal assembly weldment draft syncpart syncsheetmetal syncassembly) | " &
        "activate PATH | prop NAME VALUE (Title DocumentNumber RevisionNumber ProjectName PartNumber Status Dirty) | press BUTTON (0-3 or name) | " &
        "help BUTTON | update | save | close | register | unregister | quit"

    <STAThread>
    Sub Main()
        AddInObject = CreateObject("DEinSE")
        AddInObject.OnConnection(App, SeConnectMode.seConnectAtStartup, AddIn)
        For i As Integer = 0 To Environments.GetLength(0) - 1
            Dim before As Integer = AddIn.Buttons.Count
            ' Solid Edge passes an Environment object here, unlike this stub, which passes Nothing
            ' and bFirstTime True for each environment in turn at start.
            AddInObject.OnConnectToEnvironment(Environments(i, 1), Nothing, True)
            For Each b In AddIn.Buttons.GetRange(before, AddIn.Buttons.Count - before)
                Console.WriteLine("{0}: button {1} {2}", Environments(i, 0), b.Value.CommandId, AddIn.ButtonNames(b.Value.CommandId).Replace(vbLf, " | "))
            Next
        Next
        Console.WriteLine(Usage)
        Dim line As String = Console.ReadLine()
        While line IsNot Nothing
            Try
                If Not Command(line.Trim()) Then Exit While
            Catch ex As Exception
                Console.WriteLine("error: " & ex.Message)
            End Try
            line = Console.ReadLine()
        End While
        AddInObject.OnDisconnection(SeDisconnectMode.seDisconnectAtShutdown)
        Console.WriteLine("disconnected")
    End Sub

    ''' <summary>Carries out one command; false ends the session.</summary>
    Function Command(line As String) As Boolean
        If line.Length = 0 OrElse line.StartsWith("#") Then Return True
        Dim words As String() = line.Split(New Char() {" "c}, 3, StringSplitOptions.RemoveEmptyEntries)
        Dim arg1 As String = If(words.Length > 1, words(1), "")
        Dim rest As String = If(words.Length > 2, words(2), "")
        Select Case words(0).ToLower()
            Case "open"
                Dim type As DocumentTypeConstants = [Enum].Parse(GetType(DocumentTypeConstants), "ig" & arg1 & "Document", True)
                Dim doc As SolidEdgeDocument
                Select Case type
                    Case DocumentTypeConstants.igDraftDocument
                        Dim path As String = rest.Split(" "c)(0)
                        Dim sheets As String() = If(rest.Contains(" "), rest.Substring(rest.IndexOf(" ") + 1).Split(","c), New String() {"Sheet1"})
                        doc = New SolidEdgeDraft.DraftDocument(path, sheets)
                    Case DocumentTypeConstants.igSheetMetalDocument, DocumentTypeConstants.igSyncSheetMetalDocument
                        doc = New SolidEdgePart.SheetMetalDocument(rest, type)
                    Case Else
                        doc = New SolidEdgeDocument(rest, type)
                End Select
                App.Documents.Add(doc)
                App.ActiveDocument = doc
                Console.WriteLine("opened " & doc.Type.ToString() & " " & doc.FullName)
            Case "activate"
                For i As Integer = 1 To App.Documents.Count
                    If App.Documents.Item(i).FullName = arg1 Then App.ActiveDocument = App.Documents.Item(i)
                Next
                Console.WriteLine("active: " & App.ActiveDocument.FullName)
            Case "prop"
                If arg1.Equals("Dirty", StringComparison.OrdinalIgnoreCase) Then
                    App.ActiveDocument.Dirty = CBool(rest)
                ElseIf arg1.Equals("Status", StringComparison.OrdinalIgnoreCase) Then
                    App.ActiveDocument.SummaryInfo.Status = [Enum].Parse(GetType(SolidEdgeConstants.DocumentStatus), "igStatus" & rest, True)
                Else
                    CallByName(App.ActiveDocument.SummaryInfo, arg1, CallType.Set, rest)
                End If
                Console.WriteLine("set " & arg1)
            Case "press"
                AddIn.Sink.OnCommand(ButtonId(arg1))
                Console.WriteLine("done " & arg1)
            Case "help"
                AddIn.Sink.OnCommandHelp(0, 0, ButtonId(arg1))
                Console.WriteLine("help shown for " & arg1)
            Case "update"
                For i As Integer = 0 To ButtonNames.Length - 1
                    Dim flags As Integer = 0
                    ' Solid Edge calls this on its own to refresh the buttons; here it runs only
                    ' on the update command, with flags starting at 0 and bit 1 read back as
                    ' enabled.
                    AddIn.Sink.OnCommandUpdateUI(i, flags, "", 0)
                    Console.WriteLine("button {0} {1}", i, If((flags And 1) = 1, "enabled", "disabled"))
                Next
            Case "save"
                Dim doc = App.ActiveDocument
                Raise(Sub() App.RaiseBeforeDocumentSave(doc))
                doc.SaveAs(doc.FullName)
                doc.Dirty = False
                Raise(Sub() App.RaiseAfterDocumentSave(doc))
                Console.WriteLine("saved " & doc.FullName)
            Case "close"
                Dim doc = App.ActiveDocument
                Raise(Sub() App.RaiseBeforeDocumentClose(doc))
                App.Documents.Remove(doc)
                App.ActiveDocument = If(App.Documents.Count > 0, App.Documents.Item(App.Documents.Count), Nothing)
                Console.WriteLine("closed " & doc.FullName)
            Case "register", "unregister"
                Dim attr As Type = If(words(0).ToLower() = "register", GetType(ComRegisterFunctionAttribute), GetType(ComUnregisterFunctionAttribute))
                For Each m In AddInObject.GetType().GetMethods(Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
                    If m.IsDefined(attr, False) Then m.Invoke(Nothing, New Object() {AddInObject.GetType()})
                Next
                Console.WriteLine(words(0) & "ed")
            Case "quit"
                Return False
            Case Else
                Console.WriteLine(Usage)
        End Select
        Return True
    End Function

    Function ButtonId(name As String) As Integer
        Dim id As Integer
        If Integer.TryParse(name, id) Then Return id
        Return Array.IndexOf(ButtonNames, name.ToLower())
    End Function

    ''' <summary>
    ''' Raises a document event. The add-in's handlers release the document with
    ''' Marshal.ReleaseComObject last, which throws here for an object that is no COM object.
    ''' </summary>
    Sub Raise(e As Action)
        Try
            e()
        Catch ex As ArgumentException When ex.StackTrace.Contains("ReleaseComObject")
        End Try
    End Sub
End Module
