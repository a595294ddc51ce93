Imports System.IO
Imports SolidEdgeFramework
Partial Public Class DEinSEAddin
    ''' <summary>
    ''' Called first by the host. Keeps the host's Application, the add-in's folder, the host's
    ''' major version and the translation, creates DEinSEAction (which subscribes to the button
    ''' commands) and hands the document events to the handlers.
    ''' </summary>
    Public Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As SolidEdgeFramework.SeConnectMode, ByVal AddInInstance As SolidEdgeFramework.AddIn) Implements ISolidEdgeAddIn.OnConnection
        Try
            DEinSEModul.SEApp = DirectCast(Application, SolidEdgeFramework.Application)
            DEinSEModul.AppPath = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location)
            ' The version reads like "220.00.00.104"; the dialogs compare its major number.
            DEinSEModul.SEVersion = CInt(DEinSEModul.SEApp.Version.Split("."c)(0))
            DEinSEModul.trans = New TranslationClass(DEinSEModul.AppPath, DEinSEModul.AppName)
            AddIn = AddInInstance
            AddInAction = New DEinSEAction(AddIn)
            ApplicationEvents = DEinSEModul.SEApp.ApplicationEvents
            AddHandler ApplicationEvents.BeforeDocumentSave, AddressOf ApplicationEvents_BeforeDocumentSave
            AddHandler ApplicationEvents.AfterDocumentSave, AddressOf ApplicationEvents_AfterDocumentSave
            AddHandler ApplicationEvents.BeforeDocumentClose, AddressOf ApplicationEvents_BeforeDocumentClose
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical, "DEinSE OnConnection")
        End Try
    End Sub
End Class
