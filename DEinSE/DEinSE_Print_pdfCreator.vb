''' <summary>
''' Sends a Solid Edge document to a printer whose autosave settings live under the user's
''' Software\PDFCreator\Program registry key, so the file lands at a chosen path. The six settings
''' are saved, overwritten from the output path, kept through printing and waiting, then written
''' back in a Finally block.
''' </summary>
Module DEinSE_Print_pdfCreator

    Friend Sub pdf_Creator(ByVal SEDoc As SolidEdgeFramework.SolidEdgeDocument, ByVal Printername As String, ByVal OutputFileName As String, ByVal Orientation As Integer, ByVal PaperSize As Integer, ByVal Black As Boolean)

        Dim pdfCreatorKey As Microsoft.Win32.RegistryKey

        Dim udfUseAutosave As String
        Dim udfUseAutosaveDirectory As String
        Dim udfDirectory As String
        Dim udfFilename As String
        Dim udfFormat As String
        Dim udfStartStandardProgram As String
        Dim FileType As String


        ' The key is opened writable because values are both read and set here; if the key is
        ' missing, the call ends with nothing printed.
        pdfCreatorKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\PDFCreator\Program", True)

        If pdfCreatorKey Is Nothing Then

            Exit Sub

        Else

            ' Defaults apply when a value is absent, so the restore step later writes these
            ' defaults, and every value is present afterwards.
            udfUseAutosave = pdfCreatorKey.GetValue("UseAutosave", "0")
            udfUseAutosaveDirectory = pdfCreatorKey.GetValue("UseAutosaveDirectory", "0")
            udfDirectory = pdfCreatorKey.GetValue("AutosaveDirectory", "")
            udfFilename = pdfCreatorKey.GetValue("AutosaveFilename", "")
            udfFormat = pdfCreatorKey.GetValue("AutosaveFormat", "0")
            udfStartStandardProgram = pdfCreatorKey.GetValue("AutosaveStartStandardProgram", "0")


            pdfCreatorKey.SetValue("UseAutosave", "1")
            pdfCreatorKey.SetValue("UseAutosaveDirectory", "1")
            ' For out\part.pdf this gives the directory "out\" and the file name "part"; the
            ' extension is used only for the format choice below.
            pdfCreatorKey.SetValue("AutosaveDirectory", IO.Path.GetDirectoryName(OutputFileName) & "\")
            pdfCreatorKey.SetValue("AutosaveFilename", IO.Path.GetFileNameWithoutExtension(OutputFileName))

            FileType = IO.Path.GetExtension(OutputFileName).ToLower
            ' The extension is lower-cased first, so ".PDF" maps to "0"; an extension outside
            ' these eight leaves AutosaveFormat at its earlier value.
            Select Case FileType
                Case ".pdf"
                    pdfCreatorKey.SetValue("AutosaveFormat", "0")
                Case ".png"
                    pdfCreatorKey.SetValue("AutosaveFormat", "1")
                Case ".jpg"
                    pdfCreatorKey.SetValue("AutosaveFormat", "2")
                Case ".bmp"
                    pdfCreatorKey.SetValue("AutosaveFormat", "3")
                Case ".pcx"
                    pdfCreatorKey.SetValue("AutosaveFormat", "4")
                Case ".tif"
                    pdfCreatorKey.SetValue("AutosaveFormat", "5")
                Case ".ps"
                    pdfCreatorKey.SetValue("AutosaveFormat", "6")
                Case ".eps"
                    pdfCreatorKey.SetValue("AutosaveFormat", "7")
            End Select

            pdfCreatorKey.SetValue("AutosaveStartStandardProgram", "0")

            Try
                ' The paper-size code goes through FormatKonstante together with the printer name,
                ' rather than straight to PrintOut.
                SEDoc.PrintOut(Printername, 1, Orientation, FormatKonstante(Printername, PaperSize), 1.0, , , 2, , Black)

                ' The settings stay in place until the file appears or one minute passes, so they
                ' are still set while the driver writes the file. They are written back even when
                ' printing fails.
                WaitForFile(OutputFileName, New TimeSpan(0, 1, 0))
            Finally
                ' Each value goes back as it was read, so a run that throws still leaves the
                ' user's settings as they were.
                pdfCreatorKey.SetValue("UseAutosave", udfUseAutosave)
                pdfCreatorKey.SetValue("UseAutosaveDirectory", udfUseAutosaveDirectory)
                pdfCreatorKey.SetValue("AutosaveDirectory", udfDirectory)
                pdfCreatorKey.SetValue("AutosaveFilename", udfFilename)
                pdfCreatorKey.SetValue("AutosaveFormat", udfFormat)
                pdfCreatorKey.SetValue("AutosaveStartStandardProgram", udfStartStandardProgram)
                pdfCreatorKey.Close()
            End Try

        End If

    End Sub

End Module
