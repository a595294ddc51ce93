''' <summary>
''' Writes a Config as XML, replacing any existing file; the stream is closed even if serializing
''' fails.
''' </summary>
Public Class ConfigWriter

	Public Sub Write(filename As String, o As Config)
		Dim writer As New System.Xml.Serialization.XmlSerializer(GetType(Config))
		Dim file As New System.IO.FileStream(filename, IO.FileMode.Create, IO.FileAccess.Write)
		Try
			writer.Serialize(file, o)
		Finally
			file.Close()
		End Try
	End Sub

End Class
