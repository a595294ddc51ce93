''' <summary>
''' Runs the same save, override, print, wait and restore sequence for a draft document, using five
''' values in the user's pdfMachine registry key to preset the output folder and file name.
''' </summary>
Module DEinSE_Print_pdfMachine

  Friend Sub pdfMachine(ByVal SEDftDoc As SolidEdgeDraft.DraftDocument, ByVal Printername As String, ByVal OutputFileName As String, ByVal Orientation As Integer, ByVal PaperSize As Integer, ByVal Black As Boolean)

    Dim pdfMachineKey As Microsoft.Win32.RegistryKey

    Dim NextAction As Integer
    Dim showPrintStatusWin As Integer
    Dim SaveFilenameAction As Integer
    Dim DefaultSaveDir As String
    Dim DefaultSaveFilename As String


    ' Without this key the routine returns without printing.
    pdfMachineKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\pdfMachine\BroadGun pdfMachine", True)

    If pdfMachineKey Is Nothing Then

      Exit Sub

    Else

      NextAction = pdfMachineKey.GetValue("NextAction", 1)
      showPrintStatusWin = pdfMachineKey.GetValue("showPrintStatusWin", 1)
      SaveFilenameAction = pdfMachineKey.GetValue("SaveFilenameAction", 1)
      ' These defaults come from the output path itself, so when the values are missing, the
      ' restore step writes the current target folder and name back.
      DefaultSaveDir = pdfMachineKey.GetValue("DefaultSaveDir", IO.Path.GetDirectoryName(OutputFileName))
      DefaultSaveFilename = pdfMachineKey.GetValue("DefaultSaveFilename", IO.Path.GetFileName(OutputFileName))

      ' Integer values are written here, while the folder and file name are strings; the file name
      ' keeps its extension, for example part.pdf.
      pdfMachineKey.SetValue("NextAction", 1)
      pdfMachineKey.SetValue("showPrintStatusWin", 0)
      pdfMachineKey.SetValue("SaveFilenameAction", 1)
      pdfMachineKey.SetValue("DefaultSaveDir", IO.Path.GetDirectoryName(OutputFileName))
      pdfMachineKey.SetValue("DefaultSaveFilename", IO.Path.GetFileName(OutputFileName))

      Try
        SEDftDoc.PrintOut(Printername, 1, Orientation, FormatKonstante(Printername, PaperSize), 1.0, , , 2, , Black)

        WaitForFile(OutputFileName, New TimeSpan(0, 1, 0))
      Finally
        ' This runs even if PrintOut or WaitForFile throws.
        pdfMachineKey.SetValue("NextAction", NextAction)
        pdfMachineKey.SetValue("showPrintStatusWin", showPrintStatusWin)
        pdfMachineKey.SetValue("SaveFilenameAction", SaveFilenameAction)
        pdfMachineKey.SetValue("DefaultSaveDir", DefaultSaveDir)
        pdfMachineKey.SetValue("DefaultSaveFilename", DefaultSaveFilename)
        pdfMachineKey.Close()
      End Try

    End If

  End Sub

End Module
