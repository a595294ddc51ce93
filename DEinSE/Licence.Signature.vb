' Builds and checks RSA-signed licence documents. The constructor writes a Licence element holding
' the version, kind and customer, plus begin and end date nodes for evaluation licences. It signs
' that element with the given private key and keeps only the resulting Signature element as
' _XMLDocument. VerifySignature checks that element against the built-in public key, and VerifyNow
' adds the evaluation time window. VerifyLicence loads a licence once into the shared
' CurrentLicence and reuses it on later calls.
Imports System.Xml
Imports System.Security.Cryptography
Imports System.IO
Imports System.Security.Cryptography.Xml

Partial Public Class Licence
    'hard codeded Public-Key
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
    ''' <summary>
    ''' A missing file gives False. A load exception leaves CurrentLicence Nothing, so the next call
    ''' tries loading again. Once a licence is cached, later calls check that cached licence
    ''' whatever file name they pass.
    ''' </summary>
    Public Shared Function VerifyLicence(FileName As String) As Boolean
        If IO.File.Exists(FileName) Then
            If CurrentLicence Is Nothing Then
                Try

                    CurrentLicence = New Licence(FileName)
                Catch ex As Exception
                    'Bei fehler kann Lizenz nicht genutzt werden
                    CurrentLicence = Nothing
                End Try
            End If

            ' AndAlso skips VerifyNow when loading failed, so no call is made on Nothing.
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

    Public Sub New(PrivateKey As RSAParameters, Kind As eKind, EvaluationBegin As Date, EvaluationEnd As Date, Customer As String)
        _Kind = Kind
        _EvaluationBegin = EvaluationBegin
        _EvaluationEnd = EvaluationEnd
        _Customer = Customer

        Dim document As New XmlDocument
        Dim mainElement As XmlElement = CType(document.CreateNode(XmlNodeType.Element, "Licence", XmlNamespace), XmlElement)
        mainElement.SetAttribute("Version", LicenceVersion)
        ' Only Evaluation licences get date nodes, so a Full licence's begin and end are kept in
        ' fields but not signed. Any other kind gets no kind attribute.
        Select Case Kind
            Case eKind.Full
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
        ' The document's content becomes the object's data, which puts the Licence element inside
        ' the signed output.
        dataObject.Data = document.ChildNodes
        dataObject.Id = ObjectXmlID

        signer.AddObject(dataObject)
        Dim reference As New Reference()
        reference.Uri = "#" & ProgID
        signer.AddReference(reference)

        signer.ComputeSignature()

        ' GetXml returns the Signature element with the embedded object. Importing it into a new
        ' document makes that element the root, which is what VerifySignature loads.
        Dim xmlDigitalSignature As XmlElement = signer.GetXml()
        _XMLDocument = New XmlDocument
        _XMLDocument.AppendChild(_XMLDocument.ImportNode(xmlDigitalSignature, True))
    End Sub

    Public Function VerifySignature() As Boolean
        Dim signer As SignedXml = New SignedXml
        ' LoadXml expects the root to be the Signature element the constructor produced.
        signer.LoadXml(_XMLDocument.DocumentElement)
        Dim rsaProvider As RSA = RSA.Create()
        rsaProvider.ImportParameters(GetLicencePublicKey())
        signer.KeyInfo = New KeyInfo()
        ' Setting KeyInfo here replaces any key info loaded from the document, so CheckSignature
        ' uses the built-in public key.
        signer.KeyInfo.AddClause(New RSAKeyValue(rsaProvider))
        Return signer.CheckSignature()
    End Function

    Public Function VerifyNow() As Boolean

        If VerifySignature() = False Then Return False
        Select Case Kind
            Case eKind.Evaluation
                ' Both bounds are exclusive and use local time, so the exact begin or end instant
                ' fails.
                Return Me.EvaluationBegin < Now And Now < Me.EvaluationEnd
            Case eKind.Full
                Return True
        End Select
        ' Kinds other than Evaluation and Full never verify.
        Return False
    End Function

End Class
