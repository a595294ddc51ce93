''' <summary>
''' Makes the outputs of one document: drafts through mGenerateDraftFiles, every other type through
''' mGenerateFiles. On the button the user picks the selection name; after a save or before a
''' close it is Startwert.
''' </summary>
Friend Class GenerateFiles
    Friend Sub Run(ByVal SEDoc As SolidEdgeFramework.SolidEdgeDocument, ByVal CT As DEinSEModul.CallTyp)
        Dim Auswahl As String = DEinSEModul.Startwert
        If CT = DEinSEModul.CallTyp.button Then
            ' SelectConfig answers by itself when only one name exists; no answer makes nothing.
            Dim Auswahldialog As New SelectConfig With {.thisSEDocType = SEDoc.Type, .config = DEinSEModul.ReadConfig()}
            If Auswahldialog.ShowDialog() <> DialogResult.OK Then Exit Sub
            Auswahl = Auswahldialog.getSelectionName
        End If
        If SEDoc.Type = SolidEdgeFramework.DocumentTypeConstants.igDraftDocument Then
            mGenerateDraftFiles.GenerateDraftFiles(SEDoc, CT, Auswahl)
        Else
            mGenerateFiles.GenerateFiles(SEDoc, CT, Auswahl)
        End If
    End Sub
End Class
