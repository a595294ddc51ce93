Option Strict Off
Option Explicit On

Imports DEinSE.DEinSEModul
Imports System.Windows.Forms

Module DEinSE_Print_AdobePDF

    '##############################################################################################################################
    'Datei drucken
    'PDF als Dateiname
    '##############################################################################################################################

    Friend Sub AdobePDF(ByVal SEDftDoc As SolidEdgeDraft.DraftDocument, ByVal Printername As String, ByVal OutputFileName As String, ByVal Orientation As Integer, ByVal PaperSize As Integer, ByVal Black As Boolean)

        ' printing from Solid Edge using Adobe PDF Writer ver. 3.02
        ' uses DEinSE, DraftDocument.PrintOut, Acrobat 5 or higher

        'Bei diesem Druckertreiber in die Dateiendung .ps ausgeben und danach in .pdf konvertieren
        ' A .ps left from an earlier run is removed first, so the wait below sees only the file
        ' this print produces.
        If IO.File.Exists(IO.Path.ChangeExtension(OutputFileName, ".ps")) Then IO.File.Delete(IO.Path.ChangeExtension(OutputFileName, ".ps"))

        ' The driver always writes a .ps beside the target. For a target that is not .pdf, that
        ' .ps is the only output.
        SEDftDoc.PrintOut(Printername, 1, Orientation, FormatKonstante(Printername, PaperSize), 1.0, True, IO.Path.ChangeExtension(OutputFileName, ".ps"), 2, , Black)
        WaitForFile(IO.Path.ChangeExtension(OutputFileName, ".ps"), New TimeSpan(0, 1, 0))

        If IO.Path.GetExtension(OutputFileName).ToLower = ".pdf" Then
            ' PDF Term Commandline 
            Dim AcrobatKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("AcroDist\shell\Open\command", False)
            ' If no handler is registered, the .ps stays and no PDF is made.
            If AcrobatKey Is Nothing Then Exit Sub
            Dim AcrobatCommand As String = AcrobatKey.GetValue("")
            AcrobatKey.Close()

            ' The registered command is split on double quotes, so program and argument must both
            ' be quoted. For "prog" "%1", part 1 is prog and part 3 is the .ps path.
            Dim Befehl() As String = AcrobatCommand.Replace("%1", IO.Path.ChangeExtension(OutputFileName, ".ps")).Split(Chr(34))

            Dim Prozess As Process
            Try
                Prozess = Process.Start(Befehl(1), Befehl(3))
            Catch err As Exception
                MsgBox(String.Format("Fehler beim Erzeugen von ""{0}"" . " & err.Message & ".", OutputFileName), MsgBoxStyle.Information, "DEinSE Fehler beim Öffnen")
                Exit Sub
            End Try

            ' Conversion is awaited for up to one minute. The .ps is deleted only once the PDF
            ' exists, so a failed or slow conversion keeps it.
            Dim Konvertiert As Boolean = WaitForFile(OutputFileName, New TimeSpan(0, 1, 0))

            Prozess.CloseMainWindow()
            Prozess.Dispose()

            If Konvertiert Then IO.File.Delete(IO.Path.ChangeExtension(OutputFileName, ".ps"))

            IO.File.Delete(IO.Path.ChangeExtension(OutputFileName, ".log"))
        End If
    End Sub

End Module
