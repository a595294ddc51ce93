Imports System.Xml
Imports System.Security.Cryptography
Imports System.IO
Imports System.Security.Cryptography.Xml

Public Class Licence
    Const ProgID As String = "DEinSE"
    Private _EvaluationBegin As Date
    Private _EvaluationEnd As Date
    Private _Kind As eKind
    Private _Customer As String

    Public Enum eKind As Integer
        Evaluation = 0
        Full = 1
    End Enum

    'hard codeded Public-Key
    Private Shared ObjectXmlID As String = ProgID
    Private Shared XmlNamespace As String = ProgID
    ''' <summary>
    ''' Exponent {1,0,1} is 65537. No private parts are set, so this key can only verify.
    ''' </summary>
    Private Shared Function GetLicencePublicKey() As RSAParameters
        Return New RSAParameters() With {
            .D = Nothing,
            .DP = Nothing,
            .DQ = Nothing,
            .Exponent = New Byte() {1, 0, 1},
            .InverseQ = Nothing,
            .Modulus = New Byte() {}, 'placeholder: 128-byte modulus of the licence public key
            .P = Nothing,
            .Q = Nothing
        }
    End Function

    Public Shared CurrentLicence As Licence = Nothing
    Public Shared Function VerifyLicence(FileName As String) As Boolean
        If IO.File.Exists(FileName) Then
            ' The first licence loaded is cached. Later calls check that licence even if given
            ' another file name.
            If CurrentLicence Is Nothing Then
                Try

                    CurrentLicence = New Licence(FileName)
                Catch ex As Exception
                    'Bei fehler kann Lizenz nicht genutzt werden
                    CurrentLicence = Nothing
                End Try
            End If

            Return (CurrentLicence IsNot Nothing AndAlso CurrentLicence.VerifyNow)
        End If
        Return False
    End Function


    Public ReadOnly Property EvaluationBegin As Date
        Get
            Return _EvaluationBegin
        End Get
    End Property
    Public ReadOnly Property EvaluationEnd As Date
        Get
            Return _EvaluationEnd
        End Get
    End Property
    Public ReadOnly Property Kind As eKind
        Get
            Return _Kind
        End Get
    End Property
    Public ReadOnly Property Customer As String
        Get
            Return _Customer
        End Get
    End Property

    Public Sub New(Filename As String)
        Dim signer As New SignedXml()
        Dim xmlDocument As New XmlDocument()
        ' Whitespace must be kept because the signed digest covers it, and dropping whitespace
        ' nodes would make CheckSignature fail.
        xmlDocument.PreserveWhitespace = True
        ' A file containing a DTD throws here instead of being processed.
        xmlDocument.Load(New XmlTextReader(Filename) With {.DtdProcessing = DtdProcessing.Prohibit})
        Dim nodeList As XmlNodeList = xmlDocument.GetElementsByTagName("Signature")
        ' Only the first Signature element is used. If there is none, LoadXml throws and
        ' VerifyLicence returns False.
        signer.LoadXml(nodeList(0))
        ' The Id looked up must equal the DataObject Id and reference URI used when signing.
        ' FirstChild is the Licence element.
        Dim nodeCustomer As XmlElement = signer.GetIdElement(xmlDocument, ObjectXmlID).FirstChild

        If nodeCustomer.GetAttribute("version") <> "2" Then Throw New Exception("Unbekannte Version der Lizenz-Datei.")
        ' This must be numeric, or it throws. Values other than 0 or 1 still load, but VerifyNow
        ' then returns False.
        _Kind = CType(Byte.Parse(nodeCustomer.GetAttribute("kind")), eKind)
        If _Kind = eKind.Evaluation Then
            _EvaluationBegin = ReadDateNode(nodeCustomer.GetElementsByTagName("begin")(0))
            _EvaluationEnd = ReadDateNode(nodeCustomer.GetElementsByTagName("end")(0))
        Else
            ' Nothing is Date.MinValue, so Full licences carry no period.
            _EvaluationBegin = Nothing
            _EvaluationEnd = Nothing
        End If
        _Customer = nodeCustomer.GetAttribute("customer")

        ' Only the Signature element is kept, and VerifySignature reloads it from this copy.
        ' Fields are parsed above, but the signature is checked only later.
        SignedXML = New XmlDocument
        SignedXML.AppendChild(SignedXML.ImportNode(signer.GetXml(), True))
    End Sub

    Public Function GetXMLRepresentation() As String
        Return SignedXML.OuterXml
    End Function

    ''' <summary>
    ''' Only year, month and day are written, so the time of day is lost and reads back as midnight.
    ''' </summary>
    Private Shared Function CreateDateNode(document As XmlDocument, Name As String, Value As Date) As XmlNode
        Dim dateN As XmlElement = CType(document.CreateNode(XmlNodeType.Element, Name, XmlNamespace), XmlElement)
        dateN.SetAttribute("year", Value.Year.ToString)
        dateN.SetAttribute("month", Value.Month.ToString)
        dateN.SetAttribute("day", Value.Day.ToString)
        Return dateN
    End Function
    Private Shared Function ReadDateNode(element As XmlElement) As Date
        Dim y As Integer = Integer.Parse(element.GetAttribute("year"))
        Dim m As Integer = Integer.Parse(element.GetAttribute("month"))
        Dim d As Integer = Integer.Parse(element.GetAttribute("day"))
        Return New Date(y, m, d)
    End Function

    Public Sub New(PrivateKey As RSAParameters, Kind As eKind, EvaluationBegin As Date, EvaluationEnd As Date, Customer As String)
        _Kind = Kind
        _EvaluationBegin = EvaluationBegin
        _EvaluationEnd = EvaluationEnd
        _Customer = Customer

        Dim document As New XmlDocument
        Dim mainElement As XmlElement = CType(document.CreateNode(XmlNodeType.Element, "Licence", XmlNamespace), XmlElement)
        mainElement.SetAttribute("version", "2")
        Select Case Kind
            Case eKind.Full
                ' The enum is written as its number ("0" or "1"), which Byte.Parse reads back.
                mainElement.SetAttribute("kind", Me.Kind)
            Case eKind.Evaluation
                mainElement.SetAttribute("kind", Me.Kind)
                mainElement.AppendChild(CreateDateNode(document, "begin", Me.EvaluationBegin))
                mainElement.AppendChild(CreateDateNode(document, "end", Me.EvaluationEnd))
        End Select
        mainElement.SetAttribute("customer", Me.Customer)
        document.AppendChild(mainElement)

        'set Signature
        Dim signer As New SignedXml
        Dim rsaProvider As RSA = RSA.Create()
        rsaProvider.ImportParameters(PrivateKey)
        signer.SigningKey = rsaProvider

        Dim dataObject As New DataObject()
        dataObject.Data = document.ChildNodes
        dataObject.Id = ObjectXmlID

        signer.AddObject(dataObject)
        Dim reference As New Reference()
        ' This must match ObjectXmlID. Both come from ProgID.
        reference.Uri = "#" & ProgID
        signer.AddReference(reference)

        signer.ComputeSignature()

        Dim xmlDigitalSignature As XmlElement = signer.GetXml()
        SignedXML = New XmlDocument
        SignedXML.AppendChild(SignedXML.ImportNode(xmlDigitalSignature, True))
    End Sub

    Private SignedXML As XmlDocument
    Public Function VerifySignature() As Boolean
        Dim signer As SignedXml = New SignedXml
        signer.LoadXml(SignedXML.DocumentElement)
        Dim rsaProvider As RSA = RSA.Create()
        rsaProvider.ImportParameters(GetLicencePublicKey())
        ' This replaces any KeyInfo loaded from the file, so only the built-in key is used.
        signer.KeyInfo = New KeyInfo()
        signer.KeyInfo.AddClause(New RSAKeyValue(rsaProvider))
        Return signer.CheckSignature()
    End Function

    Public Function VerifyNow() As Boolean

        If VerifySignature() = False Then Return False
        Select Case Kind
            Case eKind.Evaluation
                ' Both bounds are strict and compared with the current time. With end day=10, the
                ' licence stops at 00:00 on day 10.
                Return Me.EvaluationBegin < Now And Now < Me.EvaluationEnd
            Case eKind.Full
                Return True
        End Select
        Return False
    End Function

End Class
