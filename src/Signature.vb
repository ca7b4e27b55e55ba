Imports System.Xml
Imports System.Security.Cryptography.Xml
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' Signs budget files with an enveloped XAdES signature and checks them. State is shared through
''' startBud: certificat is set here, and IdSignature, Ville, CodPost and Role must be filled before
''' signing.
''' </summary>
Module Signature


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Effectue la signature électronique sur le document XML passé en paramètre
    '   <FileName>        : Chemin d'accès au document XML non signé
    '   <SignedFileName>  : Chemin d'accès au fichier XML résultant
    '   <CertificateSerie> : Numéro de série du certificat ayant la clé privée utilisée pour la signature
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function SignXmlFile(ByVal FileName As String, _
       ByVal SignedFileName As String, _
       ByVal CertificateSerie As String) As Boolean
        ' Contrôle des paramètres
        'certificat est une variable globale
        SignXmlFile = True
        ' In VB, comparing a String to Nothing with = is also true for an empty string, so ""
        ' throws here too.
        If (Nothing = FileName) Then
            Throw New ArgumentNullException("FileName")
        End If
        If (Nothing = SignedFileName) Then
            Throw New ArgumentNullException("SignedFileName")
        End If
        If (Nothing = CertificateSerie) Then
            Throw New ArgumentNullException("CertificateSerie")
        End If

        ' The lookup is by serial number. The result is stored in the shared certificat, which
        ' QualifyingProperties later reads for the digest, issuer and serial.
        certificat = GetCertificateBySerial(CertificateSerie)
        ' When no certificate matches, the user is told, no file is written and False is returned.
        If (certificat Is Nothing) Then
            MessageBox.Show("Le certificat est introuvable ", _
               "Erreur lecture certificat", _
               MessageBoxButtons.OK, _
               MessageBoxIcon.Error)
            SignXmlFile = False
            Exit Function
        End If

        ' Charger le document XML
        Dim doc As New XmlDocument()
        ' Whitespace between elements is dropped on load. The digest covers this normalized form,
        ' which is also the form saved below.
        doc.PreserveWhitespace = False
        Dim lecteur As New XmlTextReader(FileName)
        ' With no resolver, external DTDs and entities named in the input are not fetched.
        lecteur.XmlResolver = Nothing
        doc.Load(lecteur)
        lecteur.Close()

        ' Créer un objet SignedXml
        Dim xmlSigne As New MonSignedXml(doc)

        ' Ajout de l'ID à la signature
        xmlSigne.Signature.Id = IdSignature & "_SIG_1"

        ' définir CanonicalizationMethod
        xmlSigne.SignedInfo.CanonicalizationMethod = "http://www.w3.org/2001/10/xml-exc-c14n#"

        ' Attribuer la clé de signature
        ' Ici on utilise le certificat qui contient à la fois la clé privée et la clé publique.
        xmlSigne.SigningKey = certificat.PrivateKey


        ' Préparation de la première référence XMLDSIG
        Dim reference1 As New Reference()
        ' The first reference covers the element whose Id equals IdSignature, and the budget file
        ' must already carry that Id. For example, IdSignature "BUD1" gives the URIs "#BUD1" and
        ' "#BUD1_SIG_1_SP".
        reference1.Uri = "#" & IdSignature

        ' The enveloped transform leaves the Signature out of what is digested. Appending the
        ' Signature inside the document afterwards therefore does not change the digest.
        Dim env As New XmlDsigEnvelopedSignatureTransform()
        reference1.AddTransform(env)

        ' Canonicalisation du format
        Dim canonTrans As New XmlDsigExcC14NTransform()
        ' Exclusive canonicalization, as in SignedInfo, keeps namespace declarations inherited
        ' from ancestors out of the digest unless they are used.
        reference1.AddTransform(canonTrans)

        ' Ajout de la "Reference" à la signature
        xmlSigne.AddReference(reference1)


        ' Préparation de la seconde référence XMLDSIG
        Dim reference2 As New Reference()
        ' The second reference signs the XAdES SignedProperties built in QualifyingProperties. It
        ' is found through MonSignedXml.GetIdElement, because it lives inside ds:Object.
        reference2.Uri = "#" + IdSignature + "_SIG_1_SP"

        Dim env2 As New XmlDsigEnvelopedSignatureTransform()
        reference2.AddTransform(env2)

        ' Canonicalisation du format
        Dim canonTrans2 As New XmlDsigExcC14NTransform()
        reference2.AddTransform(canonTrans2)

        ' Ajout de la "Reference" à la signature
        xmlSigne.AddReference(reference2)

        'On remplit la balise X509Data du certificat à renvoyer
        Dim infoCle As New KeyInfo()
        ' KeyInfo carries the whole certificate, so the public key can be read from the signed
        ' file.
        infoCle.AddClause(New KeyInfoX509Data(certificat))
        xmlSigne.KeyInfo = infoCle

        ' Définir la signature
        ' CreateDataObject reads certificat, Ville, CodPost and Role. It must therefore run after
        ' the certificate lookup above.
        Dim objetDonnees As DataObject = CreateDataObject()
        objetDonnees.Id = "objectID"

        ' Add the data object to the signature.

        xmlSigne.AddObject(objetDonnees)

        Try
            'Calcule de la signature
            xmlSigne.ComputeSignature()
        Catch ex As Exception
            ' A failed computation shows its message, writes no file and returns False.
            MsgBox(ex.Message)
            SignXmlFile = False
            Exit Function
        End Try
        '-------------------------------------------------------------------------------


        ' Récupérer la signature sous forme d'un objet Signature
        Dim xmlDigitalSignature As XmlElement = xmlSigne.GetXml()
        ' On ajoute le noeud signature à la fin du XMLDoc

        doc.DocumentElement.AppendChild(doc.ImportNode(xmlDigitalSignature, True))


        ' The signed file is written only when the document starts with an XML declaration.
        ' Otherwise no file is written and the result is False.
        If TypeOf doc.FirstChild Is XmlDeclaration Then
            ' Written as UTF-8 without a byte-order mark.
            Dim fnxml As New XmlTextWriter(SignedFileName, New System.Text.UTF8Encoding(False))
            Try
                doc.WriteTo(fnxml)
            Catch
                ' Any write error turns into a False result, and Finally closes the writer in
                ' every case.
                SignXmlFile = False
            Finally
                fnxml.Close()
            End Try
        Else
            doc.RemoveChild(doc.FirstChild)
            SignXmlFile = False
        End If

    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Vérifie la signature du document XML passé fourni en paramètre
    '''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function VerifyXmlFile(ByVal FileName As String, _
                              ByVal CertificateSerie As String) As Boolean
        ' Contrôle des paramètres
        If Nothing = FileName Then
            ' An empty string also counts as Nothing here.
            Throw New ArgumentNullException("FileName")
        End If
        If Nothing = CertificateSerie Then
            Throw New ArgumentNullException("CertificateSerie")
        End If
        ' The signature is checked against the certificate found in the user's store, not the one
        ' embedded in KeyInfo.
        certificat = GetCertificateBySerial(CertificateSerie)
        If (certificat Is Nothing) Then
            MessageBox.Show("Le certificat est introuvable ", _
               "Erreur lecture certificat", _
               MessageBoxButtons.OK, _
               MessageBoxIcon.Error)
            Return False
        End If

        Dim document As New XmlDocument()
        ' With no resolver, external DTDs and entities are not fetched.
        document.XmlResolver = Nothing
        document.Load(FileName)

        ' After signing, ds:Object is part of the document, so the base Id lookup reaches
        ' SignedProperties. Only the first element whose qualified name is Signature is checked,
        ' and a file without one is not verified. Passing True to CheckSignature checks the
        ' signature only, not the certificate chain.
        Dim xmlSigne As New SignedXml(document)

        ' Find the "Signature" node and create a new XmlNodeList object.
        Dim nodeList As XmlNodeList = document.GetElementsByTagName("Signature")
        If nodeList.Count = 0 Then
            Return False
        End If
        ' Load the first  element into the SignedXml object.
        xmlSigne.LoadXml(CType(nodeList(0), XmlElement))

        ' Check the signature and return the result.
        Return xmlSigne.CheckSignature(certificat, True)

    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Fonction qui retourne un certificat à partir du numéro de série du certificat
    'Input
    '   <CertificateSerie>     : Numéro de série du certificat à rechercher
    '''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function GetCertificateBySerial(ByVal CertificateSerie As String) As X509Certificate2
        ' Matches the hexadecimal text from GetSerialNumberString using =, which is case-sensitive
        ' here. For example, "1A2B" matches but "1a2b" does not.
        Dim CertList As X509Certificate2Collection

        If (Nothing = CertificateSerie) Then
            Throw New ArgumentNullException("CertificateSerie")
        End If

        Dim cert As X509Certificate2 = Nothing
        ' Only the current user's personal store is searched.
        Dim store As New X509Store("My", StoreLocation.CurrentUser)

        Try
            ' ouverture du magasin
            store.Open(OpenFlags.OpenExistingOnly)

            CertList = store.Certificates
            ' An empty store only shows a message. The loop then finds nothing and Nothing is
            ' returned.
            If (CertList.Count = 0) Then
                MessageBox.Show("Il n'y a pas de certificat enregistré", _
                                "Certificat", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
            End If

            Dim enumerator As X509Certificate2Enumerator = CertList.GetEnumerator()
            While enumerator.MoveNext()
                cert = enumerator.Current
                'Retourne le premier certificat ayant le numéro de série spécifié
                If cert.GetSerialNumberString() = CertificateSerie Then
                    Return cert
                End If
            End While
        Finally
            ' Also runs on the early Return, so the store is always closed.
            store.Close()
        End Try

        ' renvoyer NOTHING si aucun certificat approprié 
        ' n'a été trouvé dans le magasin pour ce numéro de série
        Return Nothing
    End Function

    ''' <summary>
    ''' The root element is only a container. Data takes its child list, so the object holds
    ''' QualifyingProperties without the root wrapper.
    ''' </summary>
    Public Function CreateDataObject() As DataObject
        Dim root As XmlElement
        Dim xmlDoc As XmlDocument
        Dim xmlDsigUrl As String

        ' Create a data object to hold 
        ' the Qualifying elements for XADES standard compatibility.
        xmlDsigUrl = "http://www.w3.org/2000/09/xmldsig#"
        xmlDoc = New XmlDocument
        root = xmlDoc.CreateElement("root", xmlDsigUrl)

        ' Add the nodes in here.
        root.AppendChild(QualifyingProperties(xmlDoc, xmlDsigUrl))

        ' Create a data object to hold the file to sign.
        Dim objetDonnees As New DataObject()
        objetDonnees.Data = root.ChildNodes

        Return objetDonnees
    End Function


    ''' <summary>
    ''' Builds the XAdES QualifyingProperties block. It reads the shared certificat, IdSignature,
    ''' Ville, CodPost and Role, so all of these must be set first.
    ''' </summary>
    Public Function QualifyingProperties(ByVal xmlDoc As XmlDocument, ByVal xmlDsigUrl As String) As XmlNode
        ' document namespaces
        Dim xadesUrl As String = "http://uri.etsi.org/01903/v1.1.1#"


        Dim xadesQualifyingProperties As XmlElement = xmlDoc.CreateElement("xad", "QualifyingProperties", xadesUrl)
        ' A same-document reference. For IdSignature "BUD1" the Target is "#BUD1_SIG_1", the
        ' Signature Id set in SignXmlFile.
        xadesQualifyingProperties.SetAttribute("Target", "#" & startBud.IdSignature & "_SIG_1")

        ' Create the Signed Properties:
        '---------------------------------------------------------------------------------------------------------------------------------
        Dim xadesSignedProperties As XmlElement = xmlDoc.CreateElement("xad", "SignedProperties", xadesUrl)
        ' Must equal the second reference URI in SignXmlFile without the #. Otherwise computing
        ' the signature cannot resolve it.
        xadesSignedProperties.SetAttribute("Id", startBud.IdSignature & "_SIG_1_SP")
        Dim xadesSignedSignatureProperties As XmlElement = xmlDoc.CreateElement("xad", "SignedSignatureProperties", xadesUrl)
        '
        ' Here is the Signature Time Stamp stuff

        Dim xadesSigningTime As XmlElement = xmlDoc.CreateElement("xad", "SigningTime", xadesUrl)
        xadesSigningTime.InnerText = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ssZ")
        '
        ' Here is the Signing certificate information (ideally the full cert chain)
        Dim xadesSigningCertificate As XmlElement = xmlDoc.CreateElement("xad", "SigningCertificate", xadesUrl)
        Dim xadesCert As XmlElement = xmlDoc.CreateElement("xad", "Cert", xadesUrl)

        Dim xadesCertDigest As XmlElement = xmlDoc.CreateElement("xad", "CertDigest", xadesUrl)
        Dim xadesDigestMethod = xmlDoc.CreateElement("xad", "DigestMethod", xadesUrl)
        Dim Algorithm As XmlAttribute = xmlDoc.CreateAttribute("Algorithm")
        Algorithm.Value = "http://www.w3.org/2000/09/xmldsig#sha1"
        xadesDigestMethod.Attributes.Append(Algorithm)
        xadesCertDigest.AppendChild(xadesDigestMethod)

        Dim xadesDigestValue As XmlElement = xmlDoc.CreateElement("xad", "DigestValue", xadesUrl)
        ' GetCertHash returns the SHA-1 hash of the certificate, which is why the method above
        ' names sha1.
        xadesDigestValue.InnerText = Convert.ToBase64String(certificat.GetCertHash())

        xadesCertDigest.AppendChild(xadesDigestValue)
        xadesCert.AppendChild(xadesCertDigest)

        Dim xadesIssuerSerial As XmlElement = xmlDoc.CreateElement("xad", "IssuerSerial", xadesUrl)


        ' here we are using the full certificate name - you could use "extended/simple name" 
        Dim ds As XmlElement = xmlDoc.CreateElement("ds", "X509IssuerName", "http://www.w3.org/2000/09/xmldsig#")
        ds.InnerText = certificat.Issuer
        xadesIssuerSerial.AppendChild(ds)
        ' certificate serial numbers are handled as decimal integers
        ds = xmlDoc.CreateElement("ds", "X509SerialNumber", "http://www.w3.org/2000/09/xmldsig#")
        ' Reads the hexadecimal serial, of any length, as a positive integer; "01A2" gives 418.
        ' The leading "0" keeps a first digit from 8 up from reading as a sign.
        Dim xadesSerialNumber As System.Numerics.BigInteger = System.Numerics.BigInteger.Parse("0" & certificat.SerialNumber, System.Globalization.NumberStyles.AllowHexSpecifier)
        ds.InnerText = xadesSerialNumber.ToString
        xadesIssuerSerial.AppendChild(ds)

        xadesCert.AppendChild(xadesIssuerSerial)
        xadesSigningCertificate.AppendChild(xadesCert)
        '
        ' Here is the Signature Policy Identifier stuff
        Dim xadesSignaturePolicyIdentifier As XmlElement = xmlDoc.CreateElement("xad", "SignaturePolicyIdentifier", xadesUrl)
        Dim xadesSignaturePolicyId As XmlElement = xmlDoc.CreateElement("ds", "SignaturePolicyId", xadesUrl)

        Dim xadesSigPolicyId As XmlElement = xmlDoc.CreateElement("xad", "SigPolicyId", xadesUrl)
        Dim xadesIdentifier As XmlElement = xmlDoc.CreateElement("xad", "Identifier", xadesUrl)
        xadesIdentifier.InnerText = "urn:urn:oid:1.2.250.1.5.3.1.1.10"
        xadesSigPolicyId.AppendChild(xadesIdentifier)
        Dim xadesDescription As XmlElement = xmlDoc.CreateElement("xad", "Description", xadesUrl)
        xadesDescription.InnerText = "Politique de signature Helios de la DGFiP"
        xadesSigPolicyId.AppendChild(xadesDescription)

        xadesSignaturePolicyId.AppendChild(xadesSigPolicyId)

        Dim xadesSignaturePolicyHash = xmlDoc.CreateElement("xad", "SigPolicyHash", xadesUrl)
        Dim xadesDigestMethodPH As XmlElement = xmlDoc.CreateElement("xad", "DigestMethod", xadesUrl)
        Dim algorithmPH As XmlAttribute = xmlDoc.CreateAttribute("Algorithm")
        algorithmPH.Value = "http://www.w3.org/2000/09/xmldsig#sha1"
        xadesDigestMethodPH.Attributes.Append(algorithmPH)

        xadesSignaturePolicyHash.AppendChild(xadesDigestMethodPH)
        ' This stuff would normally be calculated...
        Dim xadesDigestValuePH As XmlElement = xmlDoc.CreateElement("xad", "DigestValue", xadesUrl)
        xadesDigestValuePH.InnerText = "Jkdb+aba0Hz6+ZPKmKNhPByzQ+Q="
        xadesSignaturePolicyHash.AppendChild(xadesDigestValuePH)

        xadesSignaturePolicyId.AppendChild(xadesSignaturePolicyHash)


        Dim xadesSigPolicyQualifiers As XmlElement = xmlDoc.CreateElement("xad", "SigPolicyQualifiers", xadesUrl)
        Dim xadesSigPolicyQualifier As XmlElement = xmlDoc.CreateElement("ds", "SigPolicyQualifier", xadesUrl)
        Dim xadesSPURI As XmlElement = xmlDoc.CreateElement("xad", "SPURI", xadesUrl)
        xadesSPURI.InnerText = "http://portail.dgfip.finances.gouv.fr/documents/PS_Helios_DGFiP.pdf"
        xadesSigPolicyQualifier.AppendChild(xadesSPURI)
        xadesSigPolicyQualifiers.AppendChild(xadesSigPolicyQualifier)
        xadesSignaturePolicyId.AppendChild(xadesSigPolicyQualifiers)

        xadesSignaturePolicyIdentifier.AppendChild(xadesSignaturePolicyId)

        '
        ' here is the signature place 
        Dim xadesSignatureProdPlace As XmlElement = xmlDoc.CreateElement("xad", "SignatureProductionPlace", xadesUrl)
        Dim xadesCity As XmlElement = xmlDoc.CreateElement("xad", "City", xadesUrl)
        ' Ville, CodPost and Role are read from startBud at signing time, so they must be filled
        ' before SignXmlFile is called.
        xadesCity.InnerText = Ville
        xadesSignatureProdPlace.AppendChild(xadesCity)

        Dim xadesPostalCode As XmlElement = xmlDoc.CreateElement("xad", "PostalCode", xadesUrl)
        xadesPostalCode.InnerText = CodPost
        xadesSignatureProdPlace.AppendChild(xadesPostalCode)

        Dim xadesCountryName As XmlElement = xmlDoc.CreateElement("xad", "CountryName", xadesUrl)
        xadesCountryName.InnerText = "France"
        xadesSignatureProdPlace.AppendChild(xadesCountryName)

        '
        ' and finally - the signer role....
        Dim xadesSignerRole As XmlElement = xmlDoc.CreateElement("xad", "SignerRole", xadesUrl)
        Dim xadesClaimedRoles As XmlElement = xmlDoc.CreateElement("xad", "ClaimedRoles", xadesUrl)
        Dim xadesClaimedRole As XmlElement = xmlDoc.CreateElement("xad", "ClaimedRole", xadesUrl)
        xadesClaimedRole.InnerText = Role

        xadesClaimedRoles.AppendChild(xadesClaimedRole)
        xadesSignerRole.AppendChild(xadesClaimedRoles)
        '-----------------------------------------------------------------------------------------------------------------------------------


        ' End with setting the parent/child tree

        xadesSignedSignatureProperties.AppendChild(xadesSigningTime)
        ' The children follow the XAdES sequence: SigningTime, SigningCertificate,
        ' SignaturePolicyIdentifier, SignatureProductionPlace, SignerRole. Reordering them makes
        ' the block invalid against that schema.
        xadesSignedSignatureProperties.AppendChild(xadesSigningCertificate)
        xadesSignedSignatureProperties.AppendChild(xadesSignaturePolicyIdentifier)
        xadesSignedSignatureProperties.AppendChild(xadesSignatureProdPlace)
        xadesSignedSignatureProperties.AppendChild(xadesSignerRole)
        xadesSignedProperties.AppendChild(xadesSignedSignatureProperties)
        xadesQualifyingProperties.AppendChild(xadesSignedProperties)

        Return xadesQualifyingProperties

    End Function

End Module
