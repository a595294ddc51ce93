' Stand-in for the host's (Solid Edge's) framework library: a plain replacement with only the
' members the add-in calls. Where the add-in asks for a file, the file is really written.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices.ComTypes

Namespace SolidEdgeFramework

    ''' <summary>
    ''' The same document types as SolidEdgeConstants.DocumentTypeConstants, as the host offers
    ''' them in both libraries.
    ''' </summary>
    Public Enum DocumentTypeConstants
        igPartDocument = 1
        igDraftDocument = 2
        igAssemblyDocument = 3
        igSheetMetalDocument = 4
        igUnknownDocument = 5
        igWeldmentDocument = 6
        igWeldmentAssemblyDocument = 7
        igSyncPartDocument = 8
        igSyncAssemblyDocument = 9
        igSyncSheetMetalDocument = 10
    End Enum

    Public Enum SeConnectMode
        seConnectAtStartup = 0
        seConnectByUser = 1
    End Enum

    Public Enum SeDisconnectMode
        seDisconnectAtShutdown = 0
        seDisconnectByUser = 1
    End Enum

    Public Enum SeImageQualityType
        seImageQualityLow = 1
        seImageQualityMedium = 2
        seImageQualityHigh = 3
    End Enum

    Public Delegate Sub DocumentEventHandler(theDocument As Object)

    Public Interface ISEApplicationEvents_Event
        Event BeforeDocumentSave As DocumentEventHandler
        Event AfterDocumentSave As DocumentEventHandler
        Event BeforeDocumentClose As DocumentEventHandler
    End Interface

    Public Interface ISolidEdgeAddIn
        Sub OnConnection(Application As Object, ConnectMode As SeConnectMode, AddInInstance As AddIn)
        Sub OnConnectToEnvironment(EnvCatID As String, EnvironmentDispatch As Object, FirstTime As Boolean)
        Sub OnDisconnection(DisconnectMode As SeDisconnectMode)
    End Interface

    Public Interface ISEAddInEvents
        Sub OnCommand(CommandID As Integer)
        Sub OnCommandHelp(hFrameWnd As Integer, HelpCommandID As Integer, CommandID As Integer)
        Sub OnCommandUpdateUI(CommandID As Integer, ByRef CommandFlags As Integer, ByRef MenuItemText As String, ByRef BitmapID As Integer)
    End Interface

    ''' <summary>
    ''' The running host: its documents, its active window and its document events.
    ''' </summary>
    Public Class Application
        Implements ISEApplicationEvents_Event

        Public Event BeforeDocumentSave As DocumentEventHandler Implements ISEApplicationEvents_Event.BeforeDocumentSave
        Public Event AfterDocumentSave As DocumentEventHandler Implements ISEApplicationEvents_Event.AfterDocumentSave
        Public Event BeforeDocumentClose As DocumentEventHandler Implements ISEApplicationEvents_Event.BeforeDocumentClose

        ''' <summary>
        ''' Version is a fixed string in this stub, whereas the host reports the version that is
        ''' actually installed.
        ''' </summary>
        Public Property Version As String = "220.00.00.104"
        Public ReadOnly Property Documents As New Documents
        Public Property ActiveDocument As SolidEdgeDocument

        Public ReadOnly Property ApplicationEvents As Object
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ActiveDocumentType As DocumentTypeConstants
            Get
                If ActiveDocument Is Nothing Then Return DocumentTypeConstants.igUnknownDocument
                Return ActiveDocument.Type
            End Get
        End Property

        ''' <summary>
        ''' The window of the active document: a SheetWindow for a draft, else a Window.
        ''' </summary>
        Public ReadOnly Property ActiveWindow As Object
            Get
                If ActiveDocument Is Nothing Then Return Nothing
                Return ActiveDocument.Window
            End Get
        End Property

        Public Sub RaiseBeforeDocumentSave(theDocument As Object)
            RaiseEvent BeforeDocumentSave(theDocument)
        End Sub
        Public Sub RaiseAfterDocumentSave(theDocument As Object)
            RaiseEvent AfterDocumentSave(theDocument)
        End Sub
        Public Sub RaiseBeforeDocumentClose(theDocument As Object)
            RaiseEvent BeforeDocumentClose(theDocument)
        End Sub
    End Class

    Public Class Documents
        Private ReadOnly _list As New List(Of SolidEdgeDocument)
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        ''' <summary>Indexed from 1.</summary>
        Public Function Item(index As Object) As SolidEdgeDocument
            Return _list(CInt(index) - 1)
        End Function
        Public Sub Add(document As SolidEdgeDocument)
            _list.Add(document)
        End Sub
        Public Sub Remove(document As SolidEdgeDocument)
            _list.Remove(document)
        End Sub
    End Class

    ''' <summary>
    ''' The properties of a document that the add-in reads for file names and the status flags.
    ''' </summary>
    Public Class SummaryInfo
        Public Property Title As String = ""
        Public Property DocumentNumber As String = ""
        Public Property RevisionNumber As String = ""
        Public Property ProjectName As String = ""
        Public Property PartNumber As String = ""
        Public Property Status As SolidEdgeConstants.DocumentStatus = SolidEdgeConstants.DocumentStatus.igStatusAvailable
    End Class

    Public Class RefPlane
        Public Property Visible As Boolean = True
    End Class

    Public Class RefPlanes
        Private ReadOnly _planes As New List(Of RefPlane) From {New RefPlane, New RefPlane, New RefPlane}
        Public ReadOnly Property Count As Integer
            Get
                Return _planes.Count
            End Get
        End Property
        Public Function Item(index As Object) As RefPlane
            Return _planes(CInt(index) - 1)
        End Function
    End Class

    ''' <summary>
    ''' A document of the host. FullName is the path it was opened or saved under; a name without a
    ''' backslash stands for a document not yet saved.
    ''' </summary>
    Public Class SolidEdgeDocument
        Public Property FullName As String
        Public Property Type As DocumentTypeConstants
        Public Property Dirty As Boolean
        Public ReadOnly Property SummaryInfo As New SummaryInfo
        Public ReadOnly Property RefPlanes As New RefPlanes
        ''' <summary>The files the add-in recorded for this document (name, path).</summary>
        Public ReadOnly Property CustomProperties As New Dictionary(Of String, String)
        Public Property Window As Object

        Public Sub New(fullName As String, type As DocumentTypeConstants)
            Me.FullName = fullName
            Me.Type = type
            Me.Window = New Window()
        End Sub

        ''' <summary>Writes the document to the named file.</summary>
        Public Overridable Sub SaveAs(NewName As String, Optional ReplaceExisting As Object = Nothing, Optional AsCopy As Object = Nothing)
            ' This stub writes a single line of text whatever the extension: the type, the source
            ' name, the target extension and " (3d)" when AsCopy is true. The host writes the
            ' document in the format the extension names. ReplaceExisting is ignored here, and an
            ' existing file is always overwritten.
            File.WriteAllText(NewName, "stand-in " & Type.ToString() & " " & FullName & " as " & Path.GetExtension(NewName) & If(CBool(If(AsCopy, False)), " (3d)", "") & Environment.NewLine)
        End Sub

        ''' <summary>Prints the document; to a file only when PrintToFile is set with a file name.</summary>
        Public Sub PrintOut(Optional Printer As Object = Nothing, Optional NumCopies As Object = Nothing, Optional Orientation As Object = Nothing,
                            Optional PaperSize As Object = Nothing, Optional Scaling As Object = Nothing, Optional PrintToFile As Object = Nothing,
                            Optional OutputFileName As Object = Nothing, Optional PrintRange As Object = Nothing, Optional Sheets As Object = Nothing,
                            Optional ColorAsBlack As Object = Nothing)
            ' Without both PrintToFile and a file name this stub does nothing, whereas the host
            ' sends the document to the printer. NumCopies, Scaling, PrintRange and Sheets are
            ' ignored, and the file holds a line of text, not print output.
            If CBool(If(PrintToFile, False)) AndAlso CStr(If(OutputFileName, "")).Length > 0 Then
                File.WriteAllText(CStr(OutputFileName), String.Format("stand-in print of {0} on {1}, orientation {2}, paper {3}, black {4}{5}",
                                  FullName, Printer, Orientation, PaperSize, ColorAsBlack, Environment.NewLine))
            End If
        End Sub
    End Class

    ''' <summary>Writes a blank picture of the asked size in the format of the file's extension.</summary>
    Public Module ImageWriter
        Public Sub WriteImage(fileName As String, widthInch As Double, heightInch As Double, dpi As Integer)
            Dim w As Integer = Math.Max(1, CInt(Math.Round(widthInch * dpi)))
            Dim h As Integer = Math.Max(1, CInt(Math.Round(heightInch * dpi)))
            Dim format As ImageFormat
            Select Case Path.GetExtension(fileName).ToLower()
                Case ".jpg", ".jpeg" : format = ImageFormat.Jpeg
                Case ".tif", ".tiff" : format = ImageFormat.Tiff
                Case ".png" : format = ImageFormat.Png
                Case ".gif" : format = ImageFormat.Gif
                Case ".emf" : format = ImageFormat.Png ' no encoder writes a metafile: its picture as PNG
                Case Else : format = ImageFormat.Bmp
            End Select
            Using bmp As New Bitmap(w, h)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                End Using
                bmp.SetResolution(dpi, dpi)
                ' Through a managed stream, so the file name's backslashes are taken as folders.
                Using f As FileStream = File.Create(fileName)
                    bmp.Save(f, format)
                End Using
            End Using
        End Sub
    End Module

    Public Class View
        Public Property FitCount As Integer
        Public Sub Fit()
            FitCount += 1
        End Sub
        Public Sub SaveAsImage(Filename As String, Optional Width As Object = Nothing, Optional Height As Object = Nothing, Optional AltViewStyle As Object = Nothing,
                               Optional Resolution As Object = Nothing, Optional ColorDepth As Object = Nothing, Optional ImageQuality As Object = Nothing,
                               Optional Invert As Object = Nothing)
            ' This stub writes a blank white picture where the host renders the view.
            ' AltViewStyle, ColorDepth, ImageQuality and Invert are ignored.
            ImageWriter.WriteImage(Filename, CDbl(Width), CDbl(Height), CInt(Resolution))
        End Sub
    End Class

    ''' <summary>The window of a 3D document; Width and Height in pixels.</summary>
    Public Class Window
        Public ReadOnly Property View As New View
        Public Property Width As Integer = 800
        Public Property Height As Integer = 600
    End Class

    Public Class CommandBarButton
        Public Property Style As Integer
        Public Property TooltipText As String
        Public Property Caption As String
        Public Property CommandId As Integer
    End Class

    ''' <summary>
    ''' The host's handle on the add-in: it registers the buttons and, as a connection point
    ''' container, keeps the add-in's command sink and calls it.
    ''' </summary>
    Public Class AddIn
        Implements IConnectionPointContainer, IConnectionPoint

        Public Shared ReadOnly AddInEventsId As New Guid("0F539244-4816-11D2-B5AC-080036E8B802")
        Public ReadOnly Property Buttons As New List(Of KeyValuePair(Of String, CommandBarButton))
        Public ReadOnly Property ButtonNames As New Dictionary(Of Integer, String)
        Private _sink As ISEAddInEvents

        Public ReadOnly Property Sink As ISEAddInEvents
            Get
                Return _sink
            End Get
        End Property

        Public Sub SetAddInInfo(InstanceHandle As Integer, EnvironmentCatID As String, CategoryName As String, IDColorBitmapMedium As Integer,
                                IDColorBitmapLarge As Integer, IDMonochromeBitmapMedium As Integer, IDMonochromeBitmapLarge As Integer,
                                NumberOfCommands As Integer, ByRef CommandNames As String(), ByRef CommandIDs As Integer())
            For i As Integer = 0 To NumberOfCommands - 1
                ButtonNames(CommandIDs(i)) = CommandNames(i)
            Next
        End Sub

        Public Function AddCommandBarButton(EnvCatID As String, CommandBarName As String, CommandID As Integer) As CommandBarButton
            Dim b As New CommandBarButton With {.CommandId = CommandID}
            Buttons.Add(New KeyValuePair(Of String, CommandBarButton)(EnvCatID, b))
            Return b
        End Function

        Public Sub EnumConnectionPoints(ByRef ppEnum As IEnumConnectionPoints) Implements IConnectionPointContainer.EnumConnectionPoints
            Throw New NotImplementedException()
        End Sub

        Public Sub FindConnectionPoint(ByRef riid As Guid, ByRef ppCP As IConnectionPoint) Implements IConnectionPointContainer.FindConnectionPoint
            ppCP = If(riid = AddInEventsId, Me, Nothing)
        End Sub

        Public Sub GetConnectionInterface(ByRef pIID As Guid) Implements IConnectionPoint.GetConnectionInterface
            pIID = AddInEventsId
        End Sub

        Public Sub GetConnectionPointContainer(ByRef ppCPC As IConnectionPointContainer) Implements IConnectionPoint.GetConnectionPointContainer
            ppCPC = Me
        End Sub

        ''' <summary>
        ''' This stub holds a single sink and always hands back cookie 1, so a second Advise
        ''' replaces the first. A COM connection point keeps each advised sink under its own cookie.
        ''' </summary>
        Public Sub Advise(pUnkSink As Object, ByRef pdwCookie As Integer) Implements IConnectionPoint.Advise
            _sink = DirectCast(pUnkSink, ISEAddInEvents)
            pdwCookie = 1
        End Sub

        Public Sub Unadvise(dwCookie As Integer) Implements IConnectionPoint.Unadvise
            ' The cookie is ignored, and whichever sink is held is dropped.
            _sink = Nothing
        End Sub

        Public Sub EnumConnections(ByRef ppEnum As IEnumConnections) Implements IConnectionPoint.EnumConnections
            Throw New NotImplementedException()
        End Sub
    End Class

End Namespace
