''' <summary>
''' Prints a draft document after writing page size, orientation and target file name into the
''' user's Adobe Acrobat PDFWriter registry key; nothing is saved beforehand or put back afterwards.
''' </summary>
Module DEinSE_Print_pdfWriter

    Friend Sub pdfWriter(ByVal SEDftDoc As SolidEdgeDraft.DraftDocument, ByVal Printername As String, ByVal OutputFileName As String, ByVal Orientation As Integer, ByVal PaperSize As Integer, ByVal Black As Boolean)

        ' The values descend, so Laenge(PaperSize + 1) is the shorter side; PaperSize must lie
        ' between 0 and 4, or the indexing throws.
        Dim Laenge() As String = {"3240", "2383", "1683", "1190", "841", "595"}
        Dim pdfWriterKey As Microsoft.Win32.RegistryKey

        pdfWriterKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Adobe\Acrobat PDFWriter", True)

        If pdfWriterKey Is Nothing Then

            Exit Sub

        Else

            pdfWriterKey.SetValue("bExecViewer", "0")
            pdfWriterKey.SetValue("res", "3")
            pdfWriterKey.SetValue("orient", CStr(Orientation))
            pdfWriterKey.SetValue("custom", "1")

            If Orientation = vbPRORPortrait Then

                ' For PaperSize 2 in portrait, the width is Laenge(3) = "1190" and the height is
                ' Laenge(2) = "1683"; any other orientation swaps them.
                pdfWriterKey.SetValue("cpwidewhole", Laenge(PaperSize + 1))
                pdfWriterKey.SetValue("cpheightwhole", Laenge(PaperSize))

            Else

                pdfWriterKey.SetValue("cpwidewhole", Laenge(PaperSize))
                pdfWriterKey.SetValue("cpheightwhole", Laenge(PaperSize + 1))

            End If

            pdfWriterKey.SetValue("cpmarginwhole", "0")
            pdfWriterKey.SetValue("cpwidepart", "0")
            pdfWriterKey.SetValue("cpheightpart", "0")
            pdfWriterKey.SetValue("cpmarginpart", "0")

            pdfWriterKey.SetValue("bDocInfo", "0")

            pdfWriterKey.SetValue("PDFFileName", OutputFileName)
            ' The key is closed before printing, and this routine does not wait for the file to
            ' appear.
            pdfWriterKey.Close()

            SEDftDoc.PrintOut(Printername, 1, Orientation, FormatKonstante(Printername, PaperSize), 1.0, , , 2, , Black)

        End If

    End Sub

End Module
