' Prints a draft to a file through a converter printer that takes its output settings from the
' current user's registry key instead of from a print dialog. The routine first saves eight of
' those values. It then writes values that select file output without a dialog, turn PDF output on
' or off by extension, and name the target directory and file. Next it prints and waits for the
' file. The saved values are written back in Finally. If the key is absent, nothing is printed.
Option Explicit On
Option Strict On
Imports DEinSE.DEinSEModul
Imports Microsoft.Win32

Module DEinSE_Print_HSM35

    Friend Sub HSM35(ByVal SEDftDoc As SolidEdgeDraft.DraftDocument, ByVal Printername As String, ByVal OutputFileName As String, ByVal Orientation As Integer, ByVal PaperSize As Integer, ByVal Black As Boolean)

        ' printing from Solid Edge using converter by HSM Computersysteme GmbH (www.hsm.eu) version 3.50
        ' Redirect printing to a file output
        Dim RegKeyHSMCNV As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\HSM\35\Settings", True)
        ' The key is opened for writing because the same handle is used both to change and to
        ' restore the settings.
        If RegKeyHSMCNV Is Nothing Then Exit Sub

        ' A value that is missing is read as the default given here, and that default is what the
        ' Finally block writes back; a missing "PDF Output", for example, ends up stored as 0.
        Dim OldOutputMode As Integer = CType(RegKeyHSMCNV.GetValue("Output Mode", 1), Integer)
        Dim OldDisableDialog As Integer = CType(RegKeyHSMCNV.GetValue("Disable Dialog", 1), Integer)
        Dim OldPdfOutput As Integer = CType(RegKeyHSMCNV.GetValue("PDF Output", 0), Integer)
        Dim OldUseSourceName As Integer = CType(RegKeyHSMCNV.GetValue("Use Source Name", 0), Integer)
        Dim OldAutoGenerate As Integer = CType(RegKeyHSMCNV.GetValue("AutoGenerate", 0), Integer)
        Dim OldOutputDirectory As String = CType(RegKeyHSMCNV.GetValue("Output Directory", ""), String)
        Dim OldOutputFile As String = CType(RegKeyHSMCNV.GetValue("Output File", ""), String)
        Dim OldOutputApplication As String = CType(RegKeyHSMCNV.GetValue("Output Application", ""), String)

        RegKeyHSMCNV.SetValue("Output Mode", 1)
        RegKeyHSMCNV.SetValue("Disable Dialog", 1)
        ' Only ".pdf" and ".tif" set "PDF Output"; any other extension leaves the user's current
        ' value in force for this job.
        Select Case IO.Path.GetExtension(OutputFileName).ToLower

            Case ".pdf"
                RegKeyHSMCNV.SetValue("PDF Output", 1)
            Case ".tif"
                RegKeyHSMCNV.SetValue("PDF Output", 0)

        End Select
        RegKeyHSMCNV.SetValue("Use Source Name", 0)
        RegKeyHSMCNV.SetValue("AutoGenerate", 0)
        ' The target is split into a folder and a name, so a target of D:\out\a.pdf gives D:\out
        ' and a.pdf.
        RegKeyHSMCNV.SetValue("Output Directory", IO.Path.GetDirectoryName(OutputFileName))
        RegKeyHSMCNV.SetValue("Output File", IO.Path.GetFileName(OutputFileName))
        RegKeyHSMCNV.SetValue("Output Application", "")

        Try
            ' The print-to-file flag is False and the file name is empty, so where the file goes
            ' depends only on the registry values written above.
            SEDftDoc.PrintOut(Printername, 1, Orientation, FormatKonstante(Printername, PaperSize), 1.0, False, "", 2, , Black)
            ' The settings are only written back after this wait of up to one minute, so the job
            ' still uses the values set above. They are written back even when printing fails.
            Call WaitForFile(OutputFileName, New TimeSpan(0, 1, 0))
        Finally
            RegKeyHSMCNV.SetValue("Output Mode", OldOutputMode)
            RegKeyHSMCNV.SetValue("Disable Dialog", OldDisableDialog)
            RegKeyHSMCNV.SetValue("PDF Output", OldPdfOutput)
            RegKeyHSMCNV.SetValue("Use Source Name", OldUseSourceName)
            RegKeyHSMCNV.SetValue("AutoGenerate", OldAutoGenerate)
            RegKeyHSMCNV.SetValue("Output Directory", OldOutputDirectory)
            RegKeyHSMCNV.SetValue("Output File", OldOutputFile)
            RegKeyHSMCNV.SetValue("Output Application", OldOutputApplication)
            RegKeyHSMCNV.Close()
        End Try

    End Sub

End Module
