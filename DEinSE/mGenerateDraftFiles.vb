''' <summary>
''' Exports a Solid Edge draft document in three passes, each driven by a list from the
''' configuration that ReadConfig returns: saving the drawing as a file, saving sheets as images,
''' and printing sheets to a file. Every configured entry first goes through Verwendet and DoIt,
''' which are given the current selection and call type, and then through DFTRaus, which decides
''' whether the drawing may be exported. The passes change the document's active sheet and set it
''' back afterwards. Each target path comes from Ziel and is cleared by
''' ZielLoeschenUndVerzeichnisAnlegen. Each file that is written is then registered with
''' zusDokuEintragen.
''' </summary>
Module mGenerateDraftFiles
    ''' <summary>
    ''' Die Zeichnung des übergebenen Blatts und die im XML angegebenen Zusatzblätter
    ''' wird als DXF, DWG oder PDF exportiert 
    ''' </summary>
    Friend Sub GenerateDraftFiles(ByVal SEDFTDoc As SolidEdgeDraft.DraftDocument,
                                  ByVal CT As DEinSEModul.CallTyp, ByVal Auswahl As String)
        ' The licence file is looked for in the folder of the running assembly.
        Dim LicencePath As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location) & "\DEinSELic.xml"
        ' A failed check only shows a message, and the export goes on in any case.
        If Not Licence.VerifyLicence(LicencePath, SEVersion) Then
            MsgBox("Sie besitzen keine gültige Lizenz für DEinSE.", MsgBoxStyle.Information, LicencePath & " Lizenzproblem")
        End If

        ' Without a configuration or a Draft section the routine ends without any message.
        Dim GC As Config = ReadConfig()
        If GC Is Nothing Then
            Exit Sub
        End If
        If GC.Draft Is Nothing Then
            Exit Sub
        End If

#Region "Dateiexport"
        If Not GC.Draft.SaveAsFile2D Is Nothing Then
            For Each EO As SaveAsFile2D In GC.Draft.SaveAsFile2D
                Dim ThisDraft As Boolean = True
                ' Verwendet decides whether the entry applies to this selection. DoIt combines
                ' that with the OnSave and OnClose triggers and the FFreleased and FFfixed flags
                ' for this call type. A false result skips to the next entry.
                If Not DoIt(Verwendet(EO.Usage, EO.Active, Auswahl), EO.AutoGenerate.OnSave, EO.AutoGenerate.OnClose, SEDFTDoc, EO.AutoGenerate.FFreleased, EO.AutoGenerate.FFfixed, CT) Then GoTo nächstes_export_objekt
                ' DFTRaus gets the OnlyIfUptodate option and the configured sheet name, and only a
                ' true result lets this entry be saved.
                Dim savedraftneu As Boolean = DFTRaus(SEDFTDoc, EO.DraftOptions.OnlyIfUptodate, EO.DraftOptions.Blatt)
                If savedraftneu Then
                    ' The active sheet is kept here so that it can be activated again after a
                    ' named sheet was exported.
                    Dim saved As SolidEdgeDraft.Sheet = SEDFTDoc.ActiveSheet
                    ' The extension check is case-sensitive. A value such as ".DXF" therefore
                    ' takes the else branch and saves whatever sheet is active.
                    If EO.Extension.Equals(".dxf") Or EO.Extension.Equals(".pdf") Or EO.Extension.Equals(".dwg") Then
                        ' A named sheet is searched for without regard to case, so "Blatt2"
                        ' matches "blatt2". If no sheet matches, ThisDraft stays False and nothing
                        ' is saved for this entry.
                        If Not EO.DraftOptions.Blatt.Equals("") Then
                            ThisDraft = False
                            For sheet As Integer = 1 To SEDFTDoc.Sheets.Count
                                Dim findesheet As SolidEdgeDraft.Sheet = SEDFTDoc.Sheets.Item(sheet)
                                If findesheet.Name.ToLower.Equals(EO.DraftOptions.Blatt.ToLower) Then
                                    ThisDraft = True
                                    findesheet.Activate()
                                    Exit For
                                End If
                            Next
                        Else
                            ThisDraft = True
                        End If
                    Else
                        ThisDraft = True
                    End If

                    If ThisDraft Then
                        ' With SaveWithBlattName, the name of the now active sheet becomes part of
                        ' the file name; otherwise Ziel gets an empty string.
                        Dim target_complete_path As String = Ziel(SEDFTDoc, EO.Target, If(EO.DraftOptions.SaveWithBlattName, SEDFTDoc.ActiveSheet.Name, ""), EO.Extension)
                        ' The SaveAs only runs if the old target could be removed and the folder
                        ' exists.
                        Dim success As Boolean = ZielLoeschenUndVerzeichnisAnlegen(target_complete_path)
                        If success Then
                            SEDFTDoc.SaveAs(target_complete_path)
                            zusDokuEintragen(target_complete_path, SEDFTDoc, CT)
                        End If
                        ' The saved sheet is activated again only when a sheet was named and the
                        ' active sheet has actually changed.
                        If Not EO.DraftOptions.Blatt.Equals("") And Not saved.Name.ToLower.Equals(SEDFTDoc.ActiveSheet.Name.ToLower) Then saved.Activate()
                    End If
                End If
nächstes_export_objekt:
            Next
        End If
#End Region

#Region "Bilddateien"
        If Not GC.Draft.SaveAsPicture2D Is Nothing Then
            ' The active sheet is stored once for all picture entries and restored after the loop.
            Dim saved As SolidEdgeDraft.Sheet = SEDFTDoc.ActiveSheet
            For Each SP As SaveAsPicture2D In GC.Draft.SaveAsPicture2D
                If Not DoIt(Verwendet(SP.Usage, SP.Active, Auswahl), SP.AutoGenerate.OnSave, SP.AutoGenerate.OnClose, SEDFTDoc, SP.AutoGenerate.FFreleased, SP.AutoGenerate.FFfixed, CT) Then GoTo nächstes_bild_objekt
                For Blatt As Integer = 1 To SEDFTDoc.Sheets.Count
                    Dim zeichenblatt As SolidEdgeDraft.Sheet = SEDFTDoc.Sheets.Item(Blatt)
                    ' Only sheets in the working section are exported, and sheets of every other
                    ' section type are skipped.
                    If zeichenblatt.SectionType = SolidEdgeDraft.SheetSectionTypeConstants.igWorkingSection Then
                        ' Unlike the file export, this sheet name comparison is case-sensitive.
                        If Not SP.DraftOptions.Blatt = "" And Not zeichenblatt.Name = SP.DraftOptions.Blatt Then
                            GoTo nächstes_bildblatt
                        End If
                        zeichenblatt.Activate()
                        Dim savedraftneu As Boolean = DEinSEModul.DFTRaus(SEDFTDoc, SP.DraftOptions.OnlyIfUptodate, SP.DraftOptions.Blatt)
                        If Not savedraftneu Then
                            ' This jump happens before the window is prepared, so no
                            ' ResetSheetWindow is needed on this path.
                            GoTo nächstes_bildblatt
                        End If
                        Dim BlattDaten As DEinSEModul.Blatt = DEinSEModul.DasBlatt(SEDFTDoc, SP.DraftOptions.Blatt, SP.Format)
                        ' DasBlatt supplies the sheet size in inches, and the same width and
                        ' height size the window and the image.
                        Dim DraftWindow As DEinSEModul.MySheetWindow = DEinSEModul.PrepareSheetWindow(SEDFTDoc, zeichenblatt, BlattDaten.inchWidth, BlattDaten.inchHeight)

                        Dim target_complete_path As String = Ziel(SEDFTDoc, SP.Target, BlattDaten.Blattname, SP.Extension)
                        Dim success As Boolean = ZielLoeschenUndVerzeichnisAnlegen(target_complete_path)
                        If success Then
                            Dim bitsperpixel As Integer
                            ' Black selects a 1-bit monochrome image; otherwise the image is
                            ' written in 24-bit colour.
                            If SP.Black Then
                                bitsperpixel = 1
                            Else
                                bitsperpixel = 24
                            End If
                            DraftWindow.Window.SaveAsImage(target_complete_path, BlattDaten.inchWidth, BlattDaten.inchHeight, SP.DPI, bitsperpixel, SolidEdgeFramework.SeImageQualityType.seImageQualityHigh, False)
                            DEinSEModul.zusDokuEintragen(target_complete_path, SEDFTDoc, CT)
                        End If
                        ' The window is reset even when the target could not be prepared, because
                        ' it was set up before that check.
                        DEinSEModul.ResetSheetWindow(DraftWindow)
nächstes_bildblatt:
                    End If
                Next
nächstes_bild_objekt:
            Next
            saved.Activate()
        End If
#End Region

#Region "Plotten"
        If Not GC.Draft.PrintToFile2D Is Nothing Then
            For Each Prt As PrintToFile2D In GC.Draft.PrintToFile2D
                If Not DoIt(Verwendet(Prt.Usage, Prt.Active, Auswahl), Prt.AutoGenerate.OnSave, Prt.AutoGenerate.OnClose, SEDFTDoc, Prt.AutoGenerate.FFreleased, Prt.AutoGenerate.FFfixed, CT) Then GoTo nächstes_druck_objekt
                ' The sheet is stored per print entry and restored at blatt_zuruecksetzen, which
                ' the PDFCreator jump also reaches.
                Dim saved As SolidEdgeDraft.Sheet = SEDFTDoc.ActiveSheet
                Dim w32 As New Win32PrinterSettings
                ' The printer name from the configuration is turned into a driver name. The
                ' branches below compare that driver name exactly.
                Dim DeviceName As String = w32.DeviceName(Prt.Printername)
                ' For this combination the sheet loop is skipped entirely, and no file is written
                ' or registered here.
                If DeviceName = "PDFCreator" And Prt.DraftOptions.Blatt = "" And Prt.Extension.ToLower = ".pdf" Then
                    'Es wird versucht, das komplette Dokument zu drucken, dann ist der DateiName egal, die Wertnicht vorhanden. 
                    GoTo blatt_zuruecksetzen
                End If
                For Blatt As Integer = 1 To SEDFTDoc.Sheets.Count
                    Dim zeichenblatt As SolidEdgeDraft.Sheet = SEDFTDoc.Sheets.Item(Blatt)
                    If zeichenblatt.SectionType = SolidEdgeDraft.SheetSectionTypeConstants.igWorkingSection Then
                        ' An empty sheet name means every working sheet is printed. Otherwise only
                        ' the sheet with exactly that name is printed.
                        If Not Prt.DraftOptions.Blatt = "" And Not zeichenblatt.Name = Prt.DraftOptions.Blatt Then
                            GoTo nächstes_druckblatt
                        End If
                        zeichenblatt.Activate()
                        Dim savedraftneu As Boolean = DEinSEModul.DFTRaus(SEDFTDoc, Prt.DraftOptions.OnlyIfUptodate, Prt.DraftOptions.Blatt)
                        If Not savedraftneu Then
                            GoTo nächstes_druckblatt
                        End If
                        Dim BlattDaten As DEinSEModul.Blatt = DEinSEModul.DasBlatt(SEDFTDoc, Prt.DraftOptions.Blatt, Prt.Format)
                        Dim target_complete_path As String = Ziel(SEDFTDoc, Prt.Target, BlattDaten.Blattname, Prt.Extension)
                        Dim success As Boolean = ZielLoeschenUndVerzeichnisAnlegen(target_complete_path)
                        If success Then
                            ' Known PDF or image drivers are passed to their own print routines
                            ' with the sheet orientation, the size and the Black option.
                            If DeviceName = "Acrobat PDFWriter" Then
                                Call DEinSE_Print_pdfWriter.pdfWriter(SEDFTDoc, Prt.Printername, target_complete_path,
                                BlattDaten.Orientation, BlattDaten.BlattSize, Prt.Black)
                            ElseIf DeviceName = "Adobe PDF Converter" Then
                                Call DEinSE_Print_AdobePDF.AdobePDF(SEDFTDoc, Prt.Printername, target_complete_path,
                                BlattDaten.Orientation, BlattDaten.BlattSize, Prt.Black)
                            ElseIf DeviceName = "BroadGun pdfMachine" Then
                                Call DEinSE_Print_pdfMachine.pdfMachine(SEDFTDoc, Prt.Printername, target_complete_path,
                                 BlattDaten.Orientation, BlattDaten.BlattSize, Prt.Black)
                            ElseIf DeviceName = "PDFCreator" Then
                                Call DEinSE_Print_pdfCreator.pdf_Creator(SEDFTDoc, Prt.Printername, target_complete_path,
                                 BlattDaten.Orientation, BlattDaten.BlattSize, Prt.Black)
                            ElseIf DeviceName = "Informatik Image Driver 3.50" Then
                                Call DEinSE_Print_HSM35.HSM35(SEDFTDoc, Prt.Printername, target_complete_path,
                                BlattDaten.Orientation, BlattDaten.BlattSize, Prt.Black)
                            Else
                                ' Any other driver gets one copy at scale 1.0, printed into the
                                ' target path. The paper size constant is looked up for this
                                ' printer by FormatKonstante.
                                SEDFTDoc.PrintOut(Prt.Printername, 1, BlattDaten.Orientation,
                                  DEinSEModul.FormatKonstante(Prt.Printername, BlattDaten.BlattSize), 1.0, True, target_complete_path, 2, ,
                                  Prt.Black)
                            End If
                            ' Registration follows every print branch, but only for targets that
                            ' could be prepared.
                            Call DEinSEModul.zusDokuEintragen(target_complete_path, SEDFTDoc, CT)
                        End If
nächstes_druckblatt:
                    End If
                Next
blatt_zuruecksetzen:
                saved.Activate()
nächstes_druck_objekt:
            Next
        End If
#End Region

    End Sub

End Module
