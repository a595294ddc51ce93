' Creates, stores and checks RSA-signed licence files. One constructor builds a Licence element,
' wraps it as a signed XML object with a fixed Id, and keeps the resulting Signature element. The
' other constructor loads such a file, finds that object by Id, and reads kind, evaluation dates,
' customer and SEVersion from it without checking the signature. Verify does the check through
' isSignatureOK, using the key from PublicKey, and then maps the licence to a numeric result.
' VerifyLicence caches one loaded licence in shared state, and later calls reuse it unless reRead
' is set.
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Xml
Imports System.Xml

Partial Public Class Licence
    Public Const ProgID = "DEinSE"

    ''' <summary>
    ''' Stored in the file as its integer value, so Evaluation is 0 and Full is 1; reordering the
    ''' members would change the meaning of existing files.
    ''' </summary>
    Enum EKind
        Evaluation
        Full
    End Enum

    ''' <summary>
    ''' Must equal the Version attribute of a file being read, or the reading constructor throws.
    ''' </summary>
    Private Const LicenceVersion = "2"

    ''' <summary>
    ''' Evaluation window; for a full licence read from a file, both begin and end are
    ''' DateTime.MinValue.
    ''' </summary>
    Dim _EvaluationBegin As Date

    Dim _EvaluationEnd As Date

    Dim _Kind As EKind

    Dim _Customer As String

    ''' <summary>
    ''' Highest caller version the licence covers; a missing or non-numeric attribute is read as 0.
    ''' </summary>
    Dim _SEVersion As Integer

    ''' <summary>
    ''' Holds only the Signature element, which contains the signed object; this is what gets
    ''' written to file and what isSignatureOK checks.
    ''' </summary>
    Dim _XMLDocument As XmlDocument

    ''' <summary>
    ''' Loads the file on the first call or when reRead is set. A load that throws clears the cache,
    ''' while a missing file keeps whatever was cached before. Returns True only when Verify returns
    ''' 0.
    ''' </summary>
    Public Shared Function VerifyLicence(ByVal FileName As String, ByVal SEVersion As Integer, Optional ByVal reRead As Boolean = False) As Boolean
        If _currentLicence Is Nothing OrElse reRead Then
            Try
                If IO.File.Exists(FileName) Then
                    _currentLicence = New Licence(FileName)
                End If
            Catch ex As Exception
                _currentLicence = Nothing
            End Try
        End If

        If _currentLicence Is Nothing Then
            Return False
        Else
            Return _currentLicence.Verify(SEVersion) = 0
        End If

    End Function

    ''' <summary>
    ''' Shared by all callers of VerifyLicence, so one licence is cached per process.
    ''' </summary>
    Private Shared _currentLicence As Licence = Nothing

    Public Sub New(Filename As String)


        Dim doc As New XmlDocument
        ' Read the file into an XmlDocument
        doc.PreserveWhitespace = True
        ' Prohibiting DTD processing makes the reader reject documents that contain a DTD, and
        ' preserving whitespace keeps the loaded signature content as it was signed.
        doc.Load(New XmlTextReader(Filename) With {.DtdProcessing = DtdProcessing.Prohibit})

        ' Extract the signed SignedXml element.  This example 
        ' assumes there is only one SignedXml element in the document.
        Dim signatureElement As XmlNodeList = doc.GetElementsByTagName("Signature")

        Dim sign As New SignedXml()
        ' Only the first Signature element is used; a file without one throws here, and
        ' VerifyLicence turns that exception into a missing licence.
        sign.LoadXml(CType(signatureElement(0), XmlElement))
        ' GetIdElement finds the signed DataObject by the same Id the signing constructor used,
        ' and its first child must be the Licence element.
        Dim el As XmlElement = sign.GetIdElement(doc, ObjectXmlID)

        Dim Licence As XmlElement = CType(el.FirstChild, XmlElement)
        If Not Licence.GetAttribute("Version").Equals(LicenceVersion) _
            Then Throw New Exception("Ungültige Version der Lizenz-Datei.")

        ' Kind is stored as a number, and only an Evaluation licence reads its window from the
        ' first begin and end child elements.
        _Kind = CType(Byte.Parse(Licence.GetAttribute("kind")), EKind)
        If _Kind = EKind.Evaluation Then
            _EvaluationBegin = ReadDateNode(CType(Licence.GetElementsByTagName("begin")(0), XmlElement))
            _EvaluationEnd = ReadDateNode(CType(Licence.GetElementsByTagName("end")(0), XmlElement))
        Else
            _EvaluationBegin = DateTime.MinValue
            _EvaluationEnd = DateTime.MinValue
        End If

        _Customer = Licence.GetAttribute("customer")

        Try
            ' A failed parse, including a missing attribute, gives 0, which fails Verify for any
            ' positive requested version.
            If Not Int32.TryParse(Licence.GetAttribute("SEVersion"), _SEVersion) Then
                _SEVersion = 0
            End If
        Catch ex As Exception
            _SEVersion = 0
        End Try

        _XMLDocument = New XmlDocument
        ' Keeps a copy of the Signature element as loaded, so the fields above and the signed
        ' content come from the same file.
        _XMLDocument.AppendChild(_XMLDocument.ImportNode(sign.GetXml(), True))

    End Sub


    Const ObjectXmlID = "DEinSE"
    Const XmlNamespace = "DEinSE"

    ''' <summary>
    ''' Builds and signs a new licence with the given RSA private key; the result is available
    ''' through GetXMLRepresentation or writeToFile.
    ''' </summary>
    Public Sub New(PrivateKey As RSAParameters, _
                   Kind As EKind, _
                   EvaluationBegin As Date, _
                   EvaluationEnd As Date, _
                   Customer As String, _
                   SEVersion As Integer _
                   )

        _Kind = Kind
        _EvaluationBegin = EvaluationBegin
        _EvaluationEnd = EvaluationEnd
        _Customer = Customer
        _SEVersion = SEVersion

        Dim Doc As New XmlDocument
        Dim Licence As XmlElement = CType(Doc.CreateNode(XmlNodeType.Element, "Licence", XmlNamespace), XmlElement)
        Licence.SetAttribute("Version", LicenceVersion)
        ' Both kinds store the numeric kind, and only Evaluation adds the begin and end elements,
        ' matching what the reading constructor expects.
        Select Case Kind
            Case EKind.Full
                Licence.SetAttribute("kind", CStr(CInt(_Kind)))
            Case EKind.Evaluation
                Licence.SetAttribute("kind", CStr(CInt(_Kind)))
                Licence.AppendChild(CreateDateNode(Doc, "begin", _EvaluationBegin))
                Licence.AppendChild(CreateDateNode(Doc, "end", _EvaluationEnd))
        End Select
        Licence.SetAttribute("customer", _Customer)
        Licence.SetAttribute("SEVersion", CStr(_SEVersion))
        Doc.AppendChild(Licence)

        Dim Sign As New SignedXml()
        Dim Key As RSA = RSA.Create
        Key.ImportParameters(PrivateKey)
        Sign.SigningKey = Key
        ' The licence is embedded as a DataObject with Id ObjectXmlID and referenced as "#" plus
        ' that Id, which produces an enveloping signature that the reader finds again through
        ' GetIdElement.
        Dim ObjectToSign As New DataObject()
        ObjectToSign.Data = Doc.ChildNodes
        ObjectToSign.Id = ObjectXmlID
        Sign.AddObject(ObjectToSign)
        Dim Reference As New Reference()
        Reference.Uri = "#" & ObjectXmlID
        Sign.AddReference(Reference)
        Sign.ComputeSignature()
        Dim XmlDigitalSignature As XmlElement = Sign.GetXml
        _XMLDocument = New XmlDocument
        _XMLDocument.AppendChild(_XMLDocument.ImportNode(XmlDigitalSignature, True))
    End Sub


    ''' <summary>
    ''' Rebuilds a date from the year, month and day attributes; a missing or non-numeric attribute,
    ''' or an impossible date such as day 30 of month 2, throws and makes the whole load fail.
    ''' </summary>
    Private Shared Function ReadDateNode(ByVal element As XmlElement) As Date
        Dim WA As Integer
        Dim MO As Integer
        Dim TA As Integer
        WA = Integer.Parse(element.GetAttribute("year"))
        MO = Integer.Parse(element.GetAttribute("month"))
        TA = Integer.Parse(element.GetAttribute("day"))

        Dim ergebnis As DateTime = New DateTime(WA, MO, TA)
        Return ergebnis
    End Function
    ''' <summary>
    ''' Writes only the date part, so the time of Value is dropped and a licence read back starts
    ''' and ends at midnight.
    ''' </summary>
    Private Shared Function CreateDateNode(document As XmlDocument, Name As String, Value As DateTime) As XmlNode
        Dim ergebnis As XmlElement = CType(document.CreateNode(XmlNodeType.Element, Name, XmlNamespace), XmlElement)
        ergebnis.SetAttribute("year", Value.Year.ToString)
        ergebnis.SetAttribute("month", Value.Month.ToString)
        ergebnis.SetAttribute("day", Value.Day.ToString)
        Return ergebnis
    End Function

    Public Function GetXMLRepresentation() As String
        Return _XMLDocument.OuterXml
    End Function

    ''' <summary>
    ''' Replaces any key information loaded from the file with the built-in public key before
    ''' checking, so only that key can make the check pass.
    ''' </summary>
    Private Function isSignatureOK() As Boolean
        Dim Sign As New SignedXml
        Sign.LoadXml(_XMLDocument.DocumentElement)
        Dim Key As RSA = RSA.Create
        Key.ImportParameters(PublicKey.GetLicencePublicKey)
        Sign.KeyInfo = New KeyInfo
        Sign.KeyInfo.AddClause(New RSAKeyValue(Key))
        Return Sign.CheckSignature
    End Function

    ''' <summary>
    ''' Returns 0 when valid, 1 when the signature check fails, 2 when an evaluation has ended or
    ''' SEVersion is below the requested version, and 3 when an evaluation has not started. The
    ''' version check runs last and overrides the earlier result: a full licence with SEVersion 3
    ''' asked about version 4 yields 2.
    ''' </summary>
    Public Function Verify(SEVersion As Integer) As Integer
        Dim ergebnis As Integer = 0
        If isSignatureOK() Then

            Select Case _Kind
                Case EKind.Full
                Case EKind.Evaluation
                    ' Both bounds are strict comparisons with the current local time, so a licence
                    ' whose end date is today is already expired after midnight.
                    If _EvaluationBegin < Now() Then
                        If Now() < _EvaluationEnd Then
                            If (_EvaluationEnd - Now()).Days < 30 Then ergebnis = 0 Else ergebnis = 0
                        Else
                            ergebnis = 2
                        End If
                    Else
                        ergebnis = 3
                    End If

            End Select
            If _SEVersion < SEVersion Then
                ergebnis = 2
            End If
        Else
            ergebnis = 1
        End If
        Return ergebnis
    End Function

    ''' <summary>
    ''' Writes the Signature XML as UTF-8 without a byte order mark, replacing any existing file;
    ''' any exception gives False.
    ''' </summary>
    Public Function writeToFile(PathAndName As String) As Boolean
        Dim encoding As System.Text.Encoding = New System.Text.UTF8Encoding(False)
        Try
            Dim sw As New IO.StreamWriter(PathAndName, False, encoding)
            sw.Write(GetXMLRepresentation())
            sw.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class

''' <summary>
''' Supplies the public RSA parameters for isSignatureOK; only Exponent and Modulus are set, so this
''' key can verify signatures but cannot sign.
''' </summary>
Module PublicKey
    ' Hier ist der öffentliche Key hinterlegt, mit dem die DeinSE-Lizenzschlüssel geprüft werden.
    Friend Function GetLicencePublicKey() As System.Security.Cryptography.RSAParameters
        Return New RSAParameters() With {.D = Nothing,
                                         .DP = Nothing,
                                         .DQ = Nothing,
                                         .Exponent = New Byte() {1, 0, 1},
                                         .InverseQ = Nothing,
                                         .Modulus = New Byte() {0}, ' Platzhalter für den Modulus des öffentlichen Schlüssels
                                         .P = Nothing,
                                         .Q = Nothing
                                         }

    End Function

End Module
