' Extends SignedXml so that a reference Id can also resolve to an xad:SignedProperties element
' held in the signature's own data objects.
Imports System.Xml
Imports System.Security.Cryptography.Xml

Public Class MonSignedXml
    Inherits SignedXml

    Public Sub New(ByVal doc As XmlDocument)
        MyBase.New(doc)
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Recherche aussi l'élément référencé dans les objets de la signature
    '(propriétés signées XADES)
    '''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Overrides Function GetIdElement(ByVal document As XmlDocument, ByVal idValue As String) As XmlElement
        Dim elementTrouve As XmlElement = MyBase.GetIdElement(document, idValue)

        ' Each node of each DataObject is searched only when the base lookup finds nothing, and
        ' the first match is returned.
        If elementTrouve Is Nothing Then
            For Each objetDonnees As DataObject In Me.Signature.ObjectList
                For Each noeud As XmlNode In objetDonnees.Data
                    Dim noeudTrouve As XmlNode
                    Dim nsManager As New XmlNamespaceManager(document.NameTable)
                    nsManager.AddNamespace("xad", "http://uri.etsi.org/01903/v1.1.1#")
                    ' The leading // searches the whole document that owns the node, not just its
                    ' subtree, for a SignedProperties element in the XAdES 1.1.1 namespace
                    ' carrying that Id.
                    noeudTrouve = noeud.SelectSingleNode("//xad:SignedProperties[@Id='" + idValue + "']", nsManager)
                    If noeudTrouve IsNot Nothing Then
                        Return CType(noeudTrouve, XmlElement)
                    End If
                Next
            Next
        End If

        Return elementTrouve
    End Function
End Class
