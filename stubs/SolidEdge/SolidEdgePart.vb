' Stand-in for the host's (Solid Edge's) part library: only the members the add-in calls. The
' flat-pattern DXF is really written.
Imports System.IO
Imports SolidEdgeFramework

Namespace SolidEdgePart

    Public Class FlatPatternModel
        Public Property IsUpToDate As Boolean = True
        Public Sub Update()
            IsUpToDate = True
        End Sub
    End Class

    Public Class FlatPatternModels
        Public ReadOnly Property List As New List(Of FlatPatternModel) From {New FlatPatternModel}
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        Public Function Item(index As Object) As FlatPatternModel
            Return List(CInt(index) - 1)
        End Function
    End Class

    Public Class Models
        Private ReadOnly _document As SheetMetalDocument
        Public Sub New(document As SheetMetalDocument)
            _document = document
        End Sub
        ''' <summary>Writes the flat pattern as a DXF file.</summary>
        Public Sub SaveAsFlatDXFEx(Filename As String, FaceToBeUp As Object, EdgeToBeAlongX As Object, VertexToBeAtOrigin As Object, UseFlatPattern As Boolean)
            ' This stub writes a minimal DXF whose ENTITIES section is empty, and it ignores
            ' FaceToBeUp, EdgeToBeAlongX, VertexToBeAtOrigin and UseFlatPattern; the host writes
            ' the flattened geometry.
            File.WriteAllText(Filename, String.Join(vbLf, "0", "SECTION", "2", "HEADER", "999", "stand-in flat pattern of " & _document.FullName,
                                                    "0", "ENDSEC", "0", "SECTION", "2", "ENTITIES", "0", "ENDSEC", "0", "EOF") & vbLf)
        End Sub
    End Class

    Public Class SheetMetalDocument
        Inherits SolidEdgeDocument
        Public ReadOnly Property FlatPatternModels As New FlatPatternModels
        Public ReadOnly Property Models As Models

        Public Sub New(fullName As String, Optional type As DocumentTypeConstants = DocumentTypeConstants.igSheetMetalDocument)
            MyBase.New(fullName, type)
            Models = New Models(Me)
        End Sub
    End Class

End Namespace
