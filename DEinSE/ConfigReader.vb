''' <summary>
''' Loads the XML configuration into a Config, and falls back in two stages when the file does not
''' match the current schema. Read first tries the current format. If that fails and the inner error
''' message mentions the old root element DEinSEGlobalConfig, it reopens the file, reads it with the
''' OldConfig types and rebuilds each section through the private To... converters. Those converters
''' all share the same AutoGenerate and Target copying and ConvertTargetFilenameFrom. Any other
''' failure, or a failure during conversion, yields an empty Config whose sections are all Nothing.
''' The converted result is only returned; nothing is written back to the file.
''' </summary>
Public Class ConfigReader

	''' <summary>
	''' The stream is opened before the Try, so a missing or locked file raises out of Read instead
	''' of producing a default Config.
	''' </summary>
	Public Function Read(filename As String) As Config


		Dim reader As New System.Xml.Serialization.XmlSerializer(GetType(Config))
		Dim file As New System.IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)

		Dim o As Config
		Try
			' Deserialize returns Object, and the assignment relies on an implicit conversion to
			' Config.
			o = reader.Deserialize(file)
			file.Close()
			Return o
		Catch ex As Exception
			file.Close()


			' The first stream was closed and partly consumed, so a fresh stream is needed to read
			' the same file from the start with the old serializer.
			file = New System.IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)

			' XmlSerializer reports a wrong root element through the inner exception, so its
			' message is searched for the old root name to tell the old format apart from a plain
			' broken file.
			If ex.InnerException.Message.Contains("DEinSEGlobalConfig") Then
				' Alte Config , konvertieren:

				Dim oldreader As New System.Xml.Serialization.XmlSerializer(GetType(OldConfig.DEinSEGlobalConfig))
				Try
					Dim oldconfig As OldConfig.DEinSEGlobalConfig = oldreader.Deserialize(file)
					file.Close()
					' Konvertieren Sie jetzt oldconfig in neue Config:

					o = New Config
					' Each of the five sections is converted only if the old file had it, so a
					' missing old section stays Nothing in the new Config, just as in a freshly
					' read file.
					If (oldconfig.Assembly IsNot Nothing) Then
						o.Assembly = New ConfigAssembly
						If (oldconfig.Assembly.Export IsNot Nothing) Then
							Dim neuexport As New List(Of SaveAsFile3D)
							' Old Export entries become SaveAsFile3D. Assembly, Part, Sheetmetal
							' and Weldment all use the same three part converters, and only Draft
							' uses the 2D ones.
							For Each ex1 As OldConfig.ExportOutput In oldconfig.Assembly.Export
								neuexport.Add(ToSaveAsFilePart(ex1))
							Next
							' An old list that is present but empty becomes an empty array here,
							' while a missing list leaves the property Nothing.
							o.Assembly.SaveAsFile3D = neuexport.ToArray
						End If
						If (oldconfig.Assembly.SaveAsPicture IsNot Nothing) Then
							Dim neuSaveAsPicture As New List(Of SaveAsPicture3D)
							For Each ex1 As OldConfig.SaveAsPicturePart In oldconfig.Assembly.SaveAsPicture
								neuSaveAsPicture.Add(ToSaveAsPicturePart(ex1))
							Next
							o.Assembly.SaveAsPicture3D = neuSaveAsPicture.ToArray
						End If
						If (oldconfig.Assembly.Printer IsNot Nothing) Then
							Dim neuprinter As New List(Of PrintToFile3D)
							For Each ex1 As OldConfig.PrinterOutput In oldconfig.Assembly.Printer
								neuprinter.Add(ToPrintToFilePart(ex1))
							Next
							o.Assembly.PrintToFile3D = neuprinter.ToArray
						End If
					End If
					' Draft is the only section mapped to the 2D types, which carry DraftOptions.
					If (oldconfig.Draft IsNot Nothing) Then
						o.Draft = New ConfigDraft
						If (oldconfig.Draft.Export IsNot Nothing) Then
							Dim neuexport As New List(Of SaveAsFile2D)
							For Each ex1 As OldConfig.ExportOutput In oldconfig.Draft.Export
								neuexport.Add(ToSaveAsFileDraft(ex1))
							Next
							o.Draft.SaveAsFile2D = neuexport.ToArray
						End If
						If (oldconfig.Draft.SaveAsPicture IsNot Nothing) Then
							Dim neuSaveAsPicture As New List(Of SaveAsPicture2D)
							For Each ex1 As OldConfig.SaveAsPictureDraft In oldconfig.Draft.SaveAsPicture
								neuSaveAsPicture.Add(ToSaveAsPictureDraft(ex1))
							Next
							o.Draft.SaveAsPicture2D = neuSaveAsPicture.ToArray
						End If

						If (oldconfig.Draft.Printer IsNot Nothing) Then
							Dim neuprinter As New List(Of PrintToFile2D)
							For Each ex1 As OldConfig.PrinterOutput In oldconfig.Draft.Printer
								neuprinter.Add(ToPrintToFileDraft(ex1))
							Next
							o.Draft.PrintToFile2D = neuprinter.ToArray
						End If
					End If
					If (oldconfig.Part IsNot Nothing) Then
						o.Part = New ConfigPart
						If (oldconfig.Part.Export IsNot Nothing) Then
							Dim neuexport As New List(Of SaveAsFile3D)
							For Each ex1 As OldConfig.ExportOutput In oldconfig.Part.Export
								neuexport.Add(ToSaveAsFilePart(ex1))
							Next
							o.Part.SaveAsFile3D = neuexport.ToArray
						End If
						If (oldconfig.Part.SaveAsPicture IsNot Nothing) Then
							Dim neuSaveAsPicture As New List(Of SaveAsPicture3D)
							For Each ex1 As OldConfig.SaveAsPicturePart In oldconfig.Part.SaveAsPicture
								neuSaveAsPicture.Add(ToSaveAsPicturePart(ex1))
							Next
							o.Part.SaveAsPicture3D = neuSaveAsPicture.ToArray
						End If
						If (oldconfig.Part.Printer IsNot Nothing) Then
							Dim neuprinter As New List(Of PrintToFile3D)
							For Each ex1 As OldConfig.PrinterOutput In oldconfig.Part.Printer
								neuprinter.Add(ToPrintToFilePart(ex1))
							Next
							o.Part.PrintToFile3D = neuprinter.ToArray
						End If
					End If
					If (oldconfig.Sheetmetal IsNot Nothing) Then
						o.Sheetmetal = New ConfigSheetmetal
						If (oldconfig.Sheetmetal.Export IsNot Nothing) Then
							Dim neuexport As New List(Of SaveAsFile3D)
							For Each ex1 As OldConfig.ExportOutput In oldconfig.Sheetmetal.Export
								neuexport.Add(ToSaveAsFilePart(ex1))
							Next
							o.Sheetmetal.SaveAsFile3D = neuexport.ToArray
						End If
						If (oldconfig.Sheetmetal.SaveAsPicture IsNot Nothing) Then
							Dim neuSaveAsPicture As New List(Of SaveAsPicture3D)
							For Each ex1 As OldConfig.SaveAsPicturePart In oldconfig.Sheetmetal.SaveAsPicture
								neuSaveAsPicture.Add(ToSaveAsPicturePart(ex1))
							Next
							o.Sheetmetal.SaveAsPicture3D = neuSaveAsPicture.ToArray
						End If
						If (oldconfig.Sheetmetal.Printer IsNot Nothing) Then
							Dim neuprinter As New List(Of PrintToFile3D)
							For Each ex1 As OldConfig.PrinterOutput In oldconfig.Sheetmetal.Printer
								neuprinter.Add(ToPrintToFilePart(ex1))
							Next
							o.Sheetmetal.PrintToFile3D = neuprinter.ToArray
						End If
					End If
					If (oldconfig.Weldment IsNot Nothing) Then
						o.Weldment = New ConfigWeldment
						If (oldconfig.Weldment.Export IsNot Nothing) Then
							Dim neuexport As New List(Of SaveAsFile3D)
							For Each ex1 As OldConfig.ExportOutput In oldconfig.Weldment.Export
								neuexport.Add(ToSaveAsFilePart(ex1))
							Next
							o.Weldment.SaveAsFile3D = neuexport.ToArray
						End If
						If (oldconfig.Weldment.SaveAsPicture IsNot Nothing) Then
							Dim neuSaveAsPicture As New List(Of SaveAsPicture3D)
							For Each ex1 As OldConfig.SaveAsPicturePart In oldconfig.Weldment.SaveAsPicture
								neuSaveAsPicture.Add(ToSaveAsPicturePart(ex1))
							Next
							o.Weldment.SaveAsPicture3D = neuSaveAsPicture.ToArray
						End If
						If (oldconfig.Weldment.Printer IsNot Nothing) Then
							Dim neuprinter As New List(Of PrintToFile3D)
							For Each ex1 As OldConfig.PrinterOutput In oldconfig.Weldment.Printer
								neuprinter.Add(ToPrintToFilePart(ex1))
							Next
							o.Weldment.PrintToFile3D = neuprinter.ToArray
						End If
					End If


					' Returns the converted Config even though the old file stays in the old
					' format; it is rewritten only if the caller later saves through ConfigWriter.
					Return o
				Catch ex2 As Exception
					' Any exception while reading or converting the old file ends here. This
					' includes an entry without AutoGenerate, Target or DraftOptions, which the
					' converters dereference unchecked, and it discards every section converted so
					' far.
					file.Close()

					Return New Config

				End Try

			End If

			' Reached when the error did not name the old root element; the caller then gets a
			' Config with every section Nothing.
			file.Close()
			Return New Config ' Defaultconfig
		End Try

	End Function

	''' <summary>
	''' Copies one old export entry into the new 3D file-output type field by field. The old type
	''' uses lowercase names such as extension and subdir.
	''' </summary>
	Private Function ToSaveAsFilePart(e As OldConfig.ExportOutput) As SaveAsFile3D

		Dim n As New SaveAsFile3D
		n.Active = e.Active
		n.AutoGenerate = New AutoGenerate
		n.AutoGenerate.FFfixed = e.AutoGenerate.FFfixed
		n.AutoGenerate.FFreleased = e.AutoGenerate.FFreleased
		n.AutoGenerate.OnClose = e.AutoGenerate.OnClose
		n.AutoGenerate.OnSave = e.AutoGenerate.OnSave
		' The old format has no configuration file setting, so it starts out empty.
		n.ConfigurationFile = ""
		n.Extension = e.extension
		n.Ident = e.Ident
		n.Target = New Target

		' Each of the three folder kinds is created only when the old entry had it. An absent kind
		' stays Nothing, so its presence shows which kinds were configured. Several can be present
		' at once, and all of them are copied.
		If (e.Target.Current IsNot Nothing) Then : n.Target.Current = New TargetCurrent
			n.Target.Current.Subdir = e.Target.Current.subdir
		End If
		' The old fixed option name is turned into a placeholder template; for example
		' "Dateiname-Revision" becomes "<Dateiname>-<Revision>".
		n.Target.FilenameFrom = ConvertTargetFilenameFrom(e.Target.FilenameFrom)

		If (e.Target.Fixed IsNot Nothing) Then : n.Target.Fixed = New TargetFixed
			n.Target.Fixed.Directory = e.Target.Fixed.directory
		End If
		If (e.Target.Structured IsNot Nothing) Then : n.Target.Structured = New TargetStructured
			n.Target.Structured.Sourceroot = e.Target.Structured.sourceroot
			n.Target.Structured.Targetroot = e.Target.Structured.targetroot
		End If

		Return n
	End Function

	''' <summary>
	''' Does the same as ToSaveAsFilePart, plus the picture settings black, dpi, height and width,
	''' and without a ConfigurationFile.
	''' </summary>
	Private Function ToSaveAsPicturePart(e As OldConfig.SaveAsPicturePart) As SaveAsPicture3D

		Dim n As New SaveAsPicture3D
		n.Active = e.Active
		n.AutoGenerate = New AutoGenerate
		n.AutoGenerate.FFfixed = e.AutoGenerate.FFfixed
		n.AutoGenerate.FFreleased = e.AutoGenerate.FFreleased
		n.AutoGenerate.OnClose = e.AutoGenerate.OnClose
		n.AutoGenerate.OnSave = e.AutoGenerate.OnSave

		n.Black = e.black
		n.DPI = e.dpi
		n.Extension = e.extension
		n.Height = e.height
		n.Ident = e.Ident
		n.Width = e.width

		n.Target = New Target

		If (e.Target.Current IsNot Nothing) Then : n.Target.Current = New TargetCurrent
			n.Target.Current.Subdir = e.Target.Current.subdir
		End If
		n.Target.FilenameFrom = ConvertTargetFilenameFrom(e.Target.FilenameFrom)

		If (e.Target.Fixed IsNot Nothing) Then : n.Target.Fixed = New TargetFixed
			n.Target.Fixed.Directory = e.Target.Fixed.directory
		End If
		If (e.Target.Structured IsNot Nothing) Then : n.Target.Structured = New TargetStructured
			n.Target.Structured.Sourceroot = e.Target.Structured.sourceroot
			n.Target.Structured.Targetroot = e.Target.Structured.targetroot
		End If

		Return n
	End Function


	''' <summary>
	''' Printer entries additionally carry format and printername. Part sections and Draft sections
	''' both read the old PrinterOutput type and differ only in the target class.
	''' </summary>
	Private Function ToPrintToFilePart(e As OldConfig.PrinterOutput) As PrintToFile3D
		Dim n As New PrintToFile3D
		n.Active = e.Active
		n.AutoGenerate = New AutoGenerate
		n.AutoGenerate.FFfixed = e.AutoGenerate.FFfixed
		n.AutoGenerate.FFreleased = e.AutoGenerate.FFreleased
		n.AutoGenerate.OnClose = e.AutoGenerate.OnClose
		n.AutoGenerate.OnSave = e.AutoGenerate.OnSave
		n.Black = e.black
		n.Extension = e.extension
		n.Format = e.format
		n.Ident = e.Ident
		n.Printername = e.printername
		n.Target = New Target

		If (e.Target.Current IsNot Nothing) Then : n.Target.Current = New TargetCurrent
			n.Target.Current.Subdir = e.Target.Current.subdir
		End If
		n.Target.FilenameFrom = ConvertTargetFilenameFrom(e.Target.FilenameFrom)

		If (e.Target.Fixed IsNot Nothing) Then : n.Target.Fixed = New TargetFixed
			n.Target.Fixed.Directory = e.Target.Fixed.directory
		End If
		If (e.Target.Structured IsNot Nothing) Then : n.Target.Structured = New TargetStructured
			n.Target.Structured.Sourceroot = e.Target.Structured.sourceroot
			n.Target.Structured.Targetroot = e.Target.Structured.targetroot
		End If
		Return n
	End Function

	''' <summary>
	''' Drawing variant of ToSaveAsFilePart. It also copies Blatt and OnlyIfUptodate into a new
	''' DraftOptions.
	''' </summary>
	Private Function ToSaveAsFileDraft(e As OldConfig.ExportOutput) As SaveAsFile2D
		Dim n As New SaveAsFile2D
		n.Active = e.Active
		n.AutoGenerate = New AutoGenerate
		n.AutoGenerate.FFfixed = e.AutoGenerate.FFfixed
		n.AutoGenerate.FFreleased = e.AutoGenerate.FFreleased
		n.AutoGenerate.OnClose = e.AutoGenerate.OnClose
		n.AutoGenerate.OnSave = e.AutoGenerate.OnSave
		n.ConfigurationFile = ""
		n.DraftOptions = New DraftOptions
		n.DraftOptions.Blatt = e.DraftOptions.Blatt
		n.DraftOptions.OnlyIfUptodate = e.DraftOptions.OnlyIfUptodate
		' The old format has no setting for naming the output after the sheet, so converted
		' entries default to off.
		n.DraftOptions.SaveWithBlattName = False
		n.Extension = e.extension
		n.Ident = e.Ident
		n.Target = New Target

		If (e.Target.Current IsNot Nothing) Then : n.Target.Current = New TargetCurrent
			n.Target.Current.Subdir = e.Target.Current.subdir
		End If
		n.Target.FilenameFrom = ConvertTargetFilenameFrom(e.Target.FilenameFrom)


		If (e.Target.Fixed IsNot Nothing) Then : n.Target.Fixed = New TargetFixed
			n.Target.Fixed.Directory = e.Target.Fixed.directory
		End If
		If (e.Target.Structured IsNot Nothing) Then : n.Target.Structured = New TargetStructured
			n.Target.Structured.Sourceroot = e.Target.Structured.sourceroot
			n.Target.Structured.Targetroot = e.Target.Structured.targetroot
		End If

		Return n
	End Function

	''' <summary>
	''' Drawing picture output. Unlike the 3D picture converter, it copies format but no width or
	''' height.
	''' </summary>
	Private Function ToSaveAsPictureDraft(e As OldConfig.SaveAsPictureDraft) As SaveAsPicture2D

		Dim n As New SaveAsPicture2D
		n.Active = e.Active
		n.AutoGenerate = New AutoGenerate
		n.AutoGenerate.FFfixed = e.AutoGenerate.FFfixed
		n.AutoGenerate.FFreleased = e.AutoGenerate.FFreleased
		n.AutoGenerate.OnClose = e.AutoGenerate.OnClose
		n.AutoGenerate.OnSave = e.AutoGenerate.OnSave
		n.Black = e.black
		n.DPI = e.dpi
		n.DraftOptions = New DraftOptions
		n.DraftOptions.Blatt = e.DraftOptions.Blatt
		n.DraftOptions.OnlyIfUptodate = e.DraftOptions.OnlyIfUptodate
		n.DraftOptions.SaveWithBlattName = False
		n.Extension = e.extension
		n.Format = e.format
		n.Ident = e.Ident
		n.Target = New Target

		If (e.Target.Current IsNot Nothing) Then : n.Target.Current = New TargetCurrent
			n.Target.Current.Subdir = e.Target.Current.subdir
		End If
		n.Target.FilenameFrom = ConvertTargetFilenameFrom(e.Target.FilenameFrom)


		If (e.Target.Fixed IsNot Nothing) Then : n.Target.Fixed = New TargetFixed
			n.Target.Fixed.Directory = e.Target.Fixed.directory
		End If
		If (e.Target.Structured IsNot Nothing) Then : n.Target.Structured = New TargetStructured
			n.Target.Structured.Sourceroot = e.Target.Structured.sourceroot
			n.Target.Structured.Targetroot = e.Target.Structured.targetroot
		End If

		Return n
	End Function

	''' <summary>
	''' Drawing printer output, with DraftOptions handled the same way as in the other two Draft
	''' converters.
	''' </summary>
	Private Function ToPrintToFileDraft(e As OldConfig.PrinterOutput) As PrintToFile2D

		Dim n As New PrintToFile2D
		n.Active = e.Active
		n.AutoGenerate = New AutoGenerate
		n.AutoGenerate.FFfixed = e.AutoGenerate.FFfixed
		n.AutoGenerate.FFreleased = e.AutoGenerate.FFreleased
		n.AutoGenerate.OnClose = e.AutoGenerate.OnClose
		n.AutoGenerate.OnSave = e.AutoGenerate.OnSave
		n.Black = e.black
		n.DraftOptions = New DraftOptions
		n.DraftOptions.Blatt = e.DraftOptions.Blatt
		n.DraftOptions.OnlyIfUptodate = e.DraftOptions.OnlyIfUptodate
		n.DraftOptions.SaveWithBlattName = False
		n.Extension = e.extension
		n.Format = e.format
		n.Ident = e.Ident
		n.Printername = e.printername
		n.Target = New Target

		If (e.Target.Current IsNot Nothing) Then : n.Target.Current = New TargetCurrent
			n.Target.Current.Subdir = e.Target.Current.subdir
		End If
		n.Target.FilenameFrom = ConvertTargetFilenameFrom(e.Target.FilenameFrom)

		If (e.Target.Fixed IsNot Nothing) Then : n.Target.Fixed = New TargetFixed
			n.Target.Fixed.Directory = e.Target.Fixed.directory
		End If
		If (e.Target.Structured IsNot Nothing) Then : n.Target.Structured = New TargetStructured
			n.Target.Structured.Sourceroot = e.Target.Structured.sourceroot
			n.Target.Structured.Targetroot = e.Target.Structured.targetroot
		End If
		Return n
	End Function

	''' <summary>
	''' Maps the fixed list of old filename choices to the new template strings, in which each
	''' property sits in angle brackets.
	''' </summary>
	Private Function ConvertTargetFilenameFrom(filenameFrom As String) As String
		'		Dateiname
		'		Dateiname-Revision
		'		Dateiname-Titel
		'		Dateiname-Revision-Titel

		Select Case filenameFrom
			Case "Dateiname"
				Return "<Dateiname>"
			Case "Dateiname-Revision"
				Return "<Dateiname>-<Revision>"
			Case "Dateiname-Titel"
				Return "<Dateiname>-<Titel>"
			Case "Dateiname-Revision-Titel"
				Return "<Dateiname>-<Revision>-<Titel>"
			Case "Artikelnummer"
				Return "<Artikelnummer>"
			Case "Artikelnr-Revision"
				Return "<Artikelnummer>-<Revision>"
			' Abbreviated old names expand to the full placeholder, so "Artikelnr-Titel" becomes
			' "<Artikelnummer>-<Titel>".
			Case "Artikelnr-Titel"
				Return "<Artikelnummer>-<Titel>"
			Case "Artikelnr-Revision-Titel"
				Return "<Artikelnummer>-<Revision>-<Titel>"
			Case "Dokumentnummer"
				Return "<Dokumentnummer>"
			Case "Dokumentnr-Revision"
				Return "<Dokumentnummer>-<Revision>"
			Case "Dokumentnr-Titel"
				Return "<Dokumentnummer>-<Titel>"
			Case "Dokumentnr-Revision-Titel"
				Return "<Dokumentnummer>-<Revision>-<Titel>"
			Case "Dokumentnummer-Artikelnr"
				Return "<Dokumentnummer>-<Artikelnummer>"
			Case "Dokumentnr-Artikelnr-Revision"
				Return "<Dokumentnummer>-<Artikelnummer>-<Revision>"
			Case "Dokumentnr-Artikelnr-Titel"
				Return "<Dokumentnummer>-<Artikelnummer>-<Titel>"
			Case "Dokumentnr-Artikelnr-Revision-Titel"
				Return "<Dokumentnummer>-<Artikelnummer>-<Revision>-<Titel>"
			' This is the only choice joined by underscores, and "Projekt" becomes the placeholder
			' "<Projektname>".
			Case "Dateiname_Artikelnr._Projekt_Titel"
				Return "<Dateiname>_<Artikelnummer>_<Projektname>_<Titel>"
			' Any name not listed above, including Nothing or an empty value, yields an empty
			' template rather than an error.
			Case Else
				Return ""
		End Select
	End Function

End Class
