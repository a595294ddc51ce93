' Produces the configured output files for a 3D document: exports, pictures of the active view,
' and prints to file. The routine reads the config, picks the part, weldment, sheet-metal or
' assembly section by document type, and then works through its three entry lists in that order.
' Each entry must pass DoIt and get a prepared target from Ziel and
' ZielLoeschenUndVerzeichnisAnlegen before zusDokuEintragen records the written file. Picture and
' print entries hide every reference plane while they output, then restore the saved visibility.
' Printing is routed by driver name to routines such as AdobePDF and HSM35, or to a plain
' PrintOut.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports DEinSE.DEinSEModul

Module mGenerateFiles
    ''' <summary>
    ''' Pictures and prints are taken from SEApp.ActiveWindow and not from a window belonging to
    ''' SEDoc, so SEDoc needs to be the document shown in the active window.
    ''' </summary>
    Friend Sub GenerateFiles(ByVal SEDoc As SolidEdgeFramework.SolidEdgeDocument, ByVal CT As DEinSEModul.CallTyp, ByVal Auswahl As String)
        Dim SESMtDoc As SolidEdgePart.SheetMetalDocument
        Dim Ziel As String
        Dim EX As SaveAsFile3D
        Dim IMG As SaveAsPicture3D
        Dim PRT As PrintToFile3D

        Debug.WriteLine("Generate startetd for " & SEDoc.FullName & " by " & CT.ToString)
        'check if there is a license file
        If Licence.VerifyLicence(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location) & "\DEinSELic.xml", SEVersion) = False Then
            MsgBox("Sie besitzen keine gültige Lizenz für DEinSE.", MsgBoxStyle.Information, "DEinSE Lizenzproblem")
            Debug.WriteLine("No License")
        End If

        ' If no config is returned, the run ends without producing any output.
        Dim DEC As Config = DEinSEModul.ReadConfig()
        If DEC Is Nothing Then Exit Sub

        ' get document type config to generate
        Dim DocConfig As Object = Nothing
        ' The ordered and synchronous variants share one config section. Any document type not
        ' listed leaves DocConfig Nothing, which ends the run at the check below.
        Select Case SEDoc.Type
            Case SolidEdgeFramework.DocumentTypeConstants.igPartDocument
                DocConfig = DEC.Part
            Case SolidEdgeFramework.DocumentTypeConstants.igSyncPartDocument
                DocConfig = DEC.Part
            Case SolidEdgeFramework.DocumentTypeConstants.igWeldmentDocument
                DocConfig = DEC.Weldment
            Case SolidEdgeFramework.DocumentTypeConstants.igWeldmentAssemblyDocument
                DocConfig = DEC.Weldment
            Case SolidEdgeFramework.DocumentTypeConstants.igSheetMetalDocument
                DocConfig = DEC.Sheetmetal
            Case SolidEdgeFramework.DocumentTypeConstants.igSyncSheetMetalDocument
                DocConfig = DEC.Sheetmetal
            Case SolidEdgeFramework.DocumentTypeConstants.igAssemblyDocument
                DocConfig = DEC.Assembly
            Case SolidEdgeFramework.DocumentTypeConstants.igSyncAssemblyDocument
                DocConfig = DEC.Assembly
        End Select

        'does export config exist?
        Debug.WriteLine("Checking Config")
        If DocConfig Is Nothing Then Exit Sub
        Debug.WriteLine("Checking Export")
        ' DocConfig is late-bound, so SaveAsFile3D, SaveAsPicture3D and PrintToFile3D are only resolved at run time.
        If DocConfig.SaveAsFile3D IsNot Nothing Then
            Debug.WriteLine("Checking ExportOutput")
            ' Each entry is handled on its own; when DoIt is false or target preparation fails,
            ' only that entry is skipped.
            For Each EX In DocConfig.SaveAsFile3D
                Debug.WriteLine("Checking DoIt Parameters")
                ' Verwendet combines the entry's Usage and Active settings with Auswahl; DoIt then
                ' weighs that result together with the save/close triggers, the document, the
                ' released/fixed flags and the call type CT.
                If DEinSEModul.DoIt(Verwendet(EX.Usage, EX.Active, Auswahl), EX.AutoGenerate.OnSave, EX.AutoGenerate.OnClose, SEDoc, EX.AutoGenerate.FFreleased, EX.AutoGenerate.FFfixed, CT) Then
                    Debug.WriteLine("Checking Target")
                    ' The same Extension string also chooses how the file is written below:
                    ' anything starting with ".dxf" takes the flat-pattern branch, and ".pdf (3d)"
                    ' gets its own SaveAs flag.
                    Ziel = DEinSEModul.Ziel(SEDoc, EX.Target, "", EX.Extension)
                    Debug.WriteLine("Preparing Target")
                    ' If preparation returns False, the entry is skipped here without a message.
                    If DEinSEModul.ZielLoeschenUndVerzeichnisAnlegen(Ziel) Then
                        Debug.WriteLine("Doing save to " & Ziel)
                        Try
                            'Export durchführen
                            If EX.Extension.StartsWith(".dxf") Then
                                'Sondersaves
                                If SEDoc.Type = SolidEdgeFramework.DocumentTypeConstants.igSheetMetalDocument Or _
                                  SEDoc.Type = SolidEdgeFramework.DocumentTypeConstants.igSyncSheetMetalDocument Then
                                    'Wenn dxfs verlangt sind
                                    SESMtDoc = SEDoc
                                    ' For ".dxf" (the flat pattern), only sheet-metal documents write a file here;
                                    ' other document types write no DXF.
                                    With SESMtDoc.FlatPatternModels
                                        ' When there is no flat pattern model, no DXF is written,
                                        ' but the code still goes on to zusDokuEintragen for Ziel.
                                        If .Count > 0 Then
                                            'Sicherstellen das ein aktuelles FlatPattern vorliegt
                                            With .Item(1)
                                                ' Only the first flat pattern model is checked and
                                                ' brought up to date before the DXF is saved.
                                                If Not .IsUpToDate Then .Update()
                                            End With
                                            'DXF schreiben
                                            'Variante eins
                                            With SESMtDoc.Models
                                                .SaveAsFlatDXFEx(Ziel, Nothing, Nothing, Nothing, True)
                                            End With
                                        End If
                                    End With
                                End If
                            Else
                                ' An exact match on ".pdf (3d)" passes True as the third SaveAs
                                ' argument; every other extension passes False.
                                If EX.Extension.Equals(".pdf (3d)") Then
                                    SEDoc.SaveAs(Ziel, , True)
                                Else
                                    SEDoc.SaveAs(Ziel, , False)
                                End If
                            End If
                            ' An export that throws is logged and not recorded.
                            Debug.WriteLine("write additional documents properties")
                            DEinSEModul.zusDokuEintragen(Ziel, SEDoc, CT)
                        Catch exc As Exception
                            ' The Try covers both the write and zusDokuEintragen, so a failure in
                            ' either one is logged against this target.
                            DEinSEModul.Err("Export failed " & Ziel & ": " & exc.Message)
                        End Try
                    End If
                End If
            Next
        End If

        'Abspeichern als Bild -----------------------------------------------------------------------------------------------------------------------------------------------------
        If DocConfig.SaveAsPicture3D IsNot Nothing Then
            ' Picture entries go through the same DoIt, Ziel and target-preparation steps as the
            ' exports.
            For Each IMG In DocConfig.SaveAsPicture3D
                If DEinSEModul.DoIt(Verwendet(IMG.Usage, IMG.Active, Auswahl), IMG.AutoGenerate.OnSave, IMG.AutoGenerate.OnClose, SEDoc, IMG.AutoGenerate.FFreleased, IMG.AutoGenerate.FFfixed, CT) Then
                    Ziel = DEinSEModul.Ziel(SEDoc, IMG.Target, "", IMG.Extension)
                    If DEinSEModul.ZielLoeschenUndVerzeichnisAnlegen(Ziel) Then
                        'Ansichtsparameter
                        ' Sichtbarkeit der Flächen
                        'Coplanar face = false ' 24
                        'Reference Plane = alle aus ' 200 bit

                        Dim mask As Integer
                        ' The array runs from 0 to Count so it can be indexed 1..Count like the
                        ' 1-based RefPlanes collection; element 0 is never used. With three
                        ' planes, only Flag(1) to Flag(3) are filled.
                        Dim Flag(0 To CObj(SEDoc).RefPlanes.Count) As Boolean
                        Dim i As Integer
                        ' Visibility is saved before the planes are hidden, so the later loop can
                        ' put each plane back as it was.
                        For i = 1 To CObj(SEDoc).RefPlanes.Count
                            Flag(i) = CObj(SEDoc).RefPlanes.Item(i).Visible
                        Next i

                        ' This mask is passed to SaveAsImage as its display-option argument.
                        mask = 24

                        'alle Bezugsebenen aus
                        Dim j As Integer
                        For j = 1 To CObj(SEDoc).RefPlanes.Count
                            CObj(SEDoc).RefPlanes.Item(j).Visible = False
                        Next j

                        Dim SEWindow As SolidEdgeFramework.Window = SEApp.ActiveWindow
                        Dim SEView As SolidEdgeFramework.View = SEWindow.View
                        ' The view is fitted before saving, so the picture shows the whole model.
                        SEView.Fit()
                        ' Size in inches is pixels divided by DPI; for example, a Width of 1200 at
                        ' 300 DPI gives 4 inches.
                        Dim BildBreiteInch As Double = IMG.Width / IMG.DPI
                        Dim BildHoeheInch As Double = IMG.Height / IMG.DPI
                        ' A Width or Height of -1 takes the window's value instead; a window Width
                        ' of 1600 at 200 DPI gives 8 inches.
                        If IMG.Width = -1 Then BildBreiteInch = SEWindow.Width / IMG.DPI
                        If IMG.Height = -1 Then BildHoeheInch = SEWindow.Height / IMG.DPI

                        SEView.SaveAsImage(Ziel, BildBreiteInch, BildHoeheInch, , IMG.DPI, mask, 3, False)
                        DEinSEModul.zusDokuEintragen(Ziel, SEDoc, CT)

                        ' Sichtbarkeit der Ebenen wieder herstellen -------
                        For j = 1 To CObj(SEDoc).RefPlanes.Count
                            ' Visibility is restored from Flag after the picture and after
                            ' zusDokuEintragen.
                            CObj(SEDoc).RefPlanes.Item(j).Visible = Flag(j)
                        Next j

                    End If
                End If
            Next
        End If
        'Ausdrucken ---------------------------------------------------------------------------------------------------------------------------------------------------------------------
        If DocConfig.PrintToFile3D IsNot Nothing Then
            ' Print entries use the same gating and target preparation as the other two lists.
            For Each PRT In DocConfig.PrintToFile3D
                If DoIt(Verwendet(PRT.Usage, PRT.Active, Auswahl), PRT.AutoGenerate.OnSave, PRT.AutoGenerate.OnClose, SEDoc, PRT.AutoGenerate.FFreleased, PRT.AutoGenerate.FFfixed, CT) Then
                    Ziel = DEinSEModul.Ziel(SEDoc, PRT.Target, "", PRT.Extension)
                    If DEinSEModul.ZielLoeschenUndVerzeichnisAnlegen(Ziel) Then
                        'Papierdaten gesetzt durch Comboboxauswahl Orientation / Size
                        'Hat oberste Priorität, ist für Bogenkarton unbedingt erforderlich
                        Dim Printersettings As Win32PrinterSettings = New Win32PrinterSettings
                        ' The driver name of the configured printer, not the printer name itself,
                        ' chooses the print routine below.
                        Dim ActPrinterDriver As String = Printersettings.DeviceName(PRT.Printername)
                        Dim Blatt As DEinSEModul.Blatt
                        ' Orientation is preset to landscape before DINFormatNachInch fills Blatt
                        ' from PRT.Format. The resulting Orientation and BlattSize are passed to
                        ' whichever routine prints.
                        Blatt.Orientation = vbPRORLandscape
                        Blatt = DEinSEModul.DINFormatNachInch(Blatt, PRT.Format)
                        'Sichtbarkeit der Flächen
                        'Coplanar face = false ' 24
                        'Reference Plane = alle aus ' 200 bit

                        Dim Flag(0 To CObj(SEDoc).RefPlanes.Count) As Boolean
                        Dim i As Integer
                        For i = 1 To CObj(SEDoc).RefPlanes.Count
                            Flag(i) = CObj(SEDoc).RefPlanes.Item(i).Visible
                        Next i

                        'alle Bezugsebenen aus
                        Dim j As Integer
                        For j = 1 To CObj(SEDoc).RefPlanes.Count
                            CObj(SEDoc).RefPlanes.Item(j).Visible = False
                        Next j

                        ' The view is fitted and the planes are hidden before printing, in the
                        ' same way as for pictures.
                        Dim SEWindow As SolidEdgeFramework.Window = SEApp.ActiveWindow
                        Dim SEView As SolidEdgeFramework.View = SEWindow.View
                        SEView.Fit()

                        ' The driver names are compared exactly, and any driver that doesn't match
                        ' falls through to the plain PrintOut in the Else branch.
                        If ActPrinterDriver = "Acrobat PDFWriter" Then

                            pdfWriter(SEDoc, PRT.Printername, Ziel, Blatt.Orientation, Blatt.BlattSize, PRT.Black)

                        ElseIf ActPrinterDriver = "Adobe PDF Converter" Then

                            AdobePDF(SEDoc, PRT.Printername, Ziel, Blatt.Orientation, Blatt.BlattSize, PRT.Black)

                        ElseIf ActPrinterDriver = "BroadGun pdfMachine" Then

                            pdfMachine(SEDoc, PRT.Printername, Ziel, Blatt.Orientation, Blatt.BlattSize, PRT.Black)

                        ElseIf ActPrinterDriver = "PDFCreator" Then

                            pdf_Creator(SEDoc, PRT.Printername, Ziel, Blatt.Orientation, Blatt.BlattSize, PRT.Black)

                        ElseIf ActPrinterDriver = "Informatik Image Driver 3.50" Then

                            HSM35(SEDoc, PRT.Printername, Ziel, Blatt.Orientation, Blatt.BlattSize, PRT.Black)

                        Else
                            ' The default branch prints straight to Ziel with print-to-file set to
                            ' True.
                            SEDoc.PrintOut(PRT.Printername, 1, Blatt.Orientation, DEinSEModul.FormatKonstante(PRT.Printername, Blatt.BlattSize), 1.0, True, Ziel, 2, , PRT.Black)
                        End If

                        ' This runs once the chosen routine returns; the file waits inside
                        ' AdobePDF and HSM35 happen before this point.
                        DEinSEModul.zusDokuEintragen(Ziel, SEDoc, CT)

                        ' Sichtbarkeit der Ebenen wieder herstellen -------
                        For j = 1 To CObj(SEDoc).RefPlanes.Count
                            CObj(SEDoc).RefPlanes.Item(j).Visible = Flag(j)
                        Next j

                        ' The view is fitted again after the planes are restored, so the window
                        ' again shows the whole model with its planes.
                        SEView.Fit()

                    End If
                End If
            Next
        End If
    End Sub

End Module
