' Stand-in for the host's (Solid Edge's) constants library: only the members the add-in uses.
Namespace SolidEdgeConstants

    ''' <summary>
    ''' Document types. No type that the add-in handles has the value 5, which its event
    ''' handlers skip.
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

    ''' <summary>
    ''' The status of a document in its life cycle.
    ''' </summary>
    Public Enum DocumentStatus
        igStatusAvailable = 0
        igStatusInWork = 1
        igStatusInReview = 2
        igStatusReleased = 3
        igStatusBaselined = 4
        igStatusObsolete = 5
    End Enum

End Namespace
