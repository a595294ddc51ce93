' Stand-in for the host's (Solid Edge's) draft library: only the members the add-in calls. The
' sheet window's image is really written.
Imports SolidEdgeFramework

Namespace SolidEdgeDraft

    Public Enum SheetSectionTypeConstants
        igWorkingSection = 0
        igBackgroundSection = 1
        ig2dModelSection = 2
    End Enum

    Public Class DrawingView
        Public Property IsUpToDate As Boolean = True
    End Class

    Public Class DrawingViews
        Public ReadOnly Property List As New List(Of DrawingView) From {New DrawingView}
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        Public Function Item(index As Object) As DrawingView
            Return List(CInt(index) - 1)
        End Function
    End Class

    ''' <summary>Sheet size in meters.</summary>
    Public Class SheetSetup
        Public Property SheetWidth As Double = 0.42
        Public Property SheetHeight As Double = 0.297
    End Class

    Public Class Sheet
        Private ReadOnly _document As DraftDocument
        Public Property Name As String
        Public Property SectionType As SheetSectionTypeConstants = SheetSectionTypeConstants.igWorkingSection
        Public ReadOnly Property SheetSetup As New SheetSetup
        Public ReadOnly Property DrawingViews As New DrawingViews

        Public Sub New(document As DraftDocument, name As String)
            _document = document
            Me.Name = name
        End Sub

        Public Sub Activate()
            _document.ActiveSheet = Me
        End Sub
    End Class

    Public Class Sheets
        Public ReadOnly Property List As New List(Of Sheet)
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        ''' <summary>Indexed from 1.</summary>
        Public Function Item(index As Object) As Sheet
            Return List(CInt(index) - 1)
        End Function
    End Class

    ''' <summary>The window of a draft: it shows the active sheet at a zoom.</summary>
    Public Class SheetWindow
        Private ReadOnly _document As DraftDocument
        Public Property ZoomLevel As Double = 1.0

        Public Sub New(document As DraftDocument)
            _document = document
        End Sub

        Public Property ActiveSheet As Sheet
            Get
                Return _document.ActiveSheet
            End Get
            Set(value As Sheet)
                _document.ActiveSheet = value
            End Set
        End Property

        Public Sub Fit()
            ' Fit sets a fixed zoom of 0.5 in this stub, whatever the sheet holds, unlike Solid
            ' Edge, which zooms to the sheet's contents.
            ZoomLevel = 0.5
        End Sub

        Public Sub SaveAsImage(FileName As String, Optional Width As Object = Nothing, Optional Height As Object = Nothing, Optional Resolution As Object = Nothing,
                               Optional ColorDepth As Object = Nothing, Optional ImageQuality As Object = Nothing, Optional Invert As Object = Nothing)
            ' ColorDepth, ImageQuality and Invert are ignored in this stub, unlike Solid Edge,
            ' which applies them to the image.
            ImageWriter.WriteImage(FileName, CDbl(Width), CDbl(Height), CInt(Resolution))
        End Sub
    End Class

    Public Class DraftDocument
        Inherits SolidEdgeDocument
        Public ReadOnly Property Sheets As New Sheets
        Public Property ActiveSheet As Sheet

        Public Sub New(fullName As String, ParamArray sheetNames As String())
            MyBase.New(fullName, DocumentTypeConstants.igDraftDocument)
            For Each n As String In sheetNames
                Sheets.List.Add(New Sheet(Me, n))
            Next
            If Sheets.Count > 0 Then ActiveSheet = Sheets.List(0)
            Window = New SheetWindow(Me)
        End Sub

        ''' <summary>Writes the draft to the named file, with the sheet that was active.</summary>
        Public Overrides Sub SaveAs(NewName As String, Optional ReplaceExisting As Object = Nothing, Optional AsCopy As Object = Nothing)
            ' Writes one text line naming the draft and its active sheet in place of a Solid Edge
            ' file, and ignores ReplaceExisting and AsCopy.
            System.IO.File.WriteAllText(NewName, "stand-in draft " & FullName & " sheet " & ActiveSheet.Name & " as " & System.IO.Path.GetExtension(NewName) & Environment.NewLine)
        End Sub
    End Class

End Namespace
