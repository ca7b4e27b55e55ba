Imports System.IO

''' <summary>
''' Puts the throwaway certificate of cert/ (serial 1A2B3C4D5E6F708192A3B4C5, password budget) into
''' the current user's store, the way the README says.
''' </summary>
Public Class TestCertificate
    Public Const Serial As String = "1A2B3C4D5E6F708192A3B4C5"

    ''' <summary>
    ''' As a class fixture, this runs once, before the first test of SignatureTests.
    ''' </summary>
    Public Sub New()
        ' The public certificate is added first and its private key imported second, both from the
        ' cert folder; signing needs the key in the store.
        For Each arguments As String In {"-add -c My budget.cer", "-importKey -c -p budget My budget.pfx"}
            Dim start As New ProcessStartInfo("certmgr", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Path.Combine(Here, "cert")}
            Using certmgr As Process = Process.Start(start)
                ' Reading the redirected output to its end before waiting keeps the tool from
                ' blocking on a full output pipe.
                certmgr.StandardOutput.ReadToEnd()
                certmgr.WaitForExit()
                ' A non-zero exit code fails the fixture, so no test in the class runs without the
                ' certificate.
                Assert.Equal(0, certmgr.ExitCode)
            End Using
        Next
    End Sub
End Class

''' <summary>
''' Signing a document and checking its signature.
''' </summary>
Public Class SignatureTests
    Implements IClassFixture(Of TestCertificate)

    ''' <summary>
    ''' Each test gets its own instance and therefore its own folder. File paths are built by plain
    ''' concatenation, so the value must end with a separator.
    ''' </summary>
    Private ReadOnly Folder As String = NewFolder()

    ''' <summary>
    ''' A document whose root carries the Id that the signature covers.
    ''' </summary>
    Private Function Unsigned() As String
        Dim document As New TDocumentBudgetaire With {.VersionSchema = New Base_Version With {.V = "78"}}
        ModUtile.SerializeObject(Folder & "unsigned.xml", document)
        ' The Id is added by text replacement after serialization. This relies on the serializer
        ' writing the root tag followed by a space and its attributes.
        File.WriteAllText(Folder & "unsigned.xml", File.ReadAllText(Folder & "unsigned.xml").Replace("<DocumentBudgetaire ", "<DocumentBudgetaire Id=""BUD1"" "))
        ' The signature takes its Id, city and role from startBud, as the assertions below check.
        ' This shared state must be set before SignXmlFile is called.
        startBud.IdSignature = "BUD1"
        startBud.Ville = "Paris"
        startBud.CodPost = "75001"
        startBud.Role = "Ordonnateur"
        Return Folder & "unsigned.xml"
    End Function

    <Fact>
    Public Sub SignXmlFileAppendsAnEnvelopedXadesSignatureThatTheDocumentKeeps()
        ' The signing time is written in UTC, whatever the zone of the machine.
        Dim zone As String = Environment.GetEnvironmentVariable("TZ")
        Dim signedAt As Date = Date.UtcNow
        ' A zone other than UTC is set so that a local time written as UTC would show up. Clearing
        ' the cache makes TimeZoneInfo reread the zone.
        Environment.SetEnvironmentVariable("TZ", "Europe/Paris")
        TimeZoneInfo.ClearCachedData()
        Try
            Assert.True(Signature.SignXmlFile(Unsigned(), Folder & "signed.xml", TestCertificate.Serial))
        Finally
            ' The zone is restored even when signing throws, so later tests see the machine's own
            ' zone.
            Environment.SetEnvironmentVariable("TZ", zone)
            TimeZoneInfo.ClearCachedData()
        End Try
        Dim signed As New Xml.XmlDocument()
        signed.Load(Folder & "signed.xml")
        Dim names As New Xml.XmlNamespaceManager(signed.NameTable)
        names.AddNamespace("ds", "http://www.w3.org/2000/09/xmldsig#")
        names.AddNamespace("xad", "http://uri.etsi.org/01903/v1.1.1#")
        Dim sig As Xml.XmlElement = signed.DocumentElement.SelectSingleNode("ds:Signature", names)
        Assert.Equal("BUD1_SIG_1", sig.GetAttribute("Id"))
        ' There must be exactly two references, in this order: the root Id and the signed
        ' properties.
        Assert.Equal({"#BUD1", "#BUD1_SIG_1_SP"}, sig.SelectNodes("ds:SignedInfo/ds:Reference/@URI", names).Cast(Of Xml.XmlNode)().Select(Function(n) n.Value))
        Assert.Equal("http://www.w3.org/2000/09/xmldsig#enveloped-signature", sig.SelectSingleNode("ds:SignedInfo/ds:Reference/ds:Transforms/ds:Transform/@Algorithm", names).Value)
        Assert.Equal("#BUD1_SIG_1", sig.SelectSingleNode("ds:Object/xad:QualifyingProperties/@Target", names).Value)
        Dim place As Xml.XmlNode = sig.SelectSingleNode("ds:Object/xad:QualifyingProperties/xad:SignedProperties/xad:SignedSignatureProperties", names)
        ' AdjustToUniversal turns a time that carries an offset into UTC before the comparison.
        Dim signingTime As Date = Date.Parse(place.SelectSingleNode("xad:SigningTime", names).InnerText, Nothing, Globalization.DateTimeStyles.AdjustToUniversal)
        Assert.InRange(signingTime, signedAt.AddSeconds(-1), Date.UtcNow)
        Assert.Equal("Paris", place.SelectSingleNode("xad:SignatureProductionPlace/xad:City", names).InnerText)
        Assert.Equal("Ordonnateur", place.SelectSingleNode("xad:SignerRole/xad:ClaimedRoles/xad:ClaimedRole", names).InnerText)
        Assert.Equal("8098878834791447959498372293", place.SelectSingleNode("xad:SigningCertificate/xad:Cert/xad:IssuerSerial/ds:X509SerialNumber", names).InnerText)
        ' Deserializing into the typed model shows that the signature survives as an untyped
        ' element. Its Id is kept as the only extra attribute, and its children stay in order.
        Dim back As TDocumentBudgetaire = ModUtile.DeSerializeObject(Folder & "signed.xml", GetType(TDocumentBudgetaire))
        Assert.Equal("BUD1_SIG_1", back.Signature.AnyAttr.Single().Value)
        Assert.Equal({"SignedInfo", "SignatureValue", "KeyInfo", "Object"}, back.Signature.Any.Select(Function(n) n.LocalName))
        ' A signature that cannot be computed, here over an Id that the document lacks, gives
        ' its message, False and no file.
        Dim document As String = Unsigned()
        ' Changing the Id after the document is written makes the reference point at an element
        ' that does not exist.
        startBud.IdSignature = "BUD2"
        Dim signedAgain As Boolean = True
        ' Exactly one message must be shown for the failed signing.
        Assert.Single(Answering(Sub() signedAgain = Signature.SignXmlFile(document, Folder & "again.xml", TestCertificate.Serial)))
        Assert.False(signedAgain)
        Assert.False(File.Exists(Folder & "again.xml"))
    End Sub

    <Fact>
    Public Sub VerifyXmlFileHoldsForAnIntactFileOnly()
        Signature.SignXmlFile(Unsigned(), Folder & "signed.xml", TestCertificate.Serial)
        Assert.True(Signature.VerifyXmlFile(Folder & "signed.xml", TestCertificate.Serial))
        ' Changing one signed attribute breaks the digest, so the check must fail.
        File.WriteAllText(Folder & "changed.xml", File.ReadAllText(Folder & "signed.xml").Replace("V=""78""", "V=""79"""))
        Assert.False(Signature.VerifyXmlFile(Folder & "changed.xml", TestCertificate.Serial))
        Dim verified As Boolean = True
        ' A serial missing from the store gives this exact message and False.
        Assert.Equal({"Le certificat est introuvable "}, Answering(Sub() verified = Signature.VerifyXmlFile(Folder & "signed.xml", "0BADCAFE")))
        Assert.False(verified)
    End Sub

    <Fact>
    Public Sub GetCertificateBySerialMatchesTheSerialCaseSensitively()
        Assert.Equal(TestCertificate.Serial, Signature.GetCertificateBySerial(TestCertificate.Serial).GetSerialNumberString())
        ' Lowercase hex finds nothing, so the comparison is case-sensitive.
        Assert.Null(Signature.GetCertificateBySerial(TestCertificate.Serial.ToLower()))
    End Sub
End Class
