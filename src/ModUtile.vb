Imports System.Text
Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Serialization helpers shared by the program. Each method builds an XmlSerializer for the runtime
''' or given type, so every such type needs a public parameterless constructor.
''' </summary>
Module ModUtile

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Fonction qui sérialise l'objet de type BudgetDem, DecisionModifBud, BudgetInit ou DelibBud
    'dans le fichier spécifié
    '
    'Input
    ' <aXml> : le fichier xml dans lequel on serialiser le BudgetDem
    '
    'Comment : ObservableCollection ne peut etre sérialisé
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub SerializeObject(ByVal filename As String, _
        ByVal aObject As Object)

        'Create instance of xml serializer
        Dim objSerializer As New XmlSerializer(aObject.GetType)

        'Create streamwriter to write the xml file
        Dim objWriter As New StreamWriter(filename, False, System.Text.Encoding.GetEncoding(28591))
        Try
            'serialize the object to the xml file
            objSerializer.Serialize(objWriter, aObject)
        Finally
            'close the writer
            objWriter.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Serializes into a string first, because a StringWriter always declares utf-16. The
    ''' declaration is then relabelled before the text is saved in ISO-8859-1. False when the
    ''' object cannot be serialized: the message is shown and no file is written.
    ''' </summary>
    Public Function SerializeObjectUtf8AndReplace(ByVal filename As String, _
       ByVal aObject As Object) As Boolean

        Dim objXmlStr As String

        'Create instance of xml serializer
        Dim objSerializer As New XmlSerializer(aObject.GetType)

        Dim myEncodingMS28591 As Encoding = Encoding.GetEncoding("ISO-8859-1")
        Dim sw As New StringWriter

        Try

            Dim xmlns As New XmlSerializerNamespaces

            'serialize the object to the xml file
            objSerializer.Serialize(sw, aObject, xmlns)

            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            ' On a serialization error the message is shown and nothing is written.
            MessageBox.Show(ex.Message)
            Return False
        End Try


        objXmlStr = sw.ToString()
        sw.Close()
        ' The declaration must name the encoding the writer below actually uses. Otherwise a
        ' reader decodes the Latin-1 bytes as UTF-16.
        objXmlStr = objXmlStr.Replace("utf-16", "ISO-8859-1")

        ' Code page 28591 holds only Latin-1. Characters outside it are written as question marks
        ' by the default encoder fallback.
        Dim objWriter As New StreamWriter(filename, False, myEncodingMS28591)
        objWriter.Write(objXmlStr)
        objWriter.Close()
        Return True

    End Function

    ''' <summary>
    ''' The file is written in ISO-8859-1 (code page 28591). The serializer takes the encoding named
    ''' in the declaration from this writer. False when the object cannot be serialized: the
    ''' message is shown and no file is left.
    ''' </summary>
    Public Function SerializeObjectUtf8(ByVal filename As String, _
       ByVal aObject As Object) As Boolean

        'Create instance of xml serializer
        Dim objSerializer As New XmlSerializer(aObject.GetType)


        Dim myEncodingMS28591 As Encoding = Encoding.GetEncoding("ISO-8859-1")

        'Create streamwriter to write the xml file
        Dim objWriter As New StreamWriter(filename, False, myEncodingMS28591)

        Try


            ' Each prefix and namespace pair is declared once on the root element, so elements in
            ' these namespaces carry the short prefix instead of repeated xmlns attributes.
            Dim xmlns As New XmlSerializerNamespaces


            xmlns.Add("p", "")
            xmlns.Add("p", "http://www.minefi.gouv.fr/cp/helios/pes_v2/Rev0/aller")
            xmlns.Add("acta", "http://www.minefi.gouv.fr/cp/helios/pes/etatactif/r0/aller")
            xmlns.Add("buda", "http://www.minefi.gouv.fr/cp/helios/pes/budget/r0/aller")
            xmlns.Add("cm", "http://www.minefi.gouv.fr/cp/helios/pes/commun")
            xmlns.Add("depa", "http://www.minefi.gouv.fr/cp/helios/pes/depense/r0/aller")
            xmlns.Add("ds", "http://www.w3.org/2000/09/xmldsig#")
            xmlns.Add("empa", "http://www.minefi.gouv.fr/cp/helios/pes/emprunt/r0/aller")
            xmlns.Add("mara", "http://www.minefi.gouv.fr/cp/helios/pes/marche/r0/aller")
            xmlns.Add("reca", "http://www.minefi.gouv.fr/cp/helios/pes/recette/r0/aller")
            xmlns.Add("rola", "http://www.minefi.gouv.fr/cp/helios/pes/role/r0/aller")
            xmlns.Add("xad", "http://uri.etsi.org/01903/v1.3.2#")
            xmlns.Add("xenc", "http://www.w3.org/2001/04/xmlenc#")
            xmlns.Add("xsi", "http://www.w3.org/2001/XMLSchema-instance")

            'serialize the object to the xml file
            objSerializer.Serialize(objWriter, aObject, xmlns)

        Catch ex As Exception
            ' On failure a message box appears, and the partial file is removed.
            MsgBox(ex.Message)
            objWriter.Close()
            File.Delete(filename)
            Return False
        End Try

        'close the writer
        objWriter.Close()
        Return True

    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Fonction génerique qui deserialise un xml en Budget ou objet construit par Budget
    '
    'Input
    ' <aXml> : le chemin du fichier xml à deserialiser
    '
    ' Output
    ' <object> de type BudgetDem, DecisionModifBud, BudgetInit ou DelibBud
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function DeSerializeStrUtf8(ByVal aStr As String, ByVal aType As Type) As Object


        'Deserialize from Xml to string
        Dim objSerializer As New XmlSerializer(aType)

        'Create an Xml reader for the string
        Dim objReader As New StringReader(aStr)

        'Deserialize the string to the object
        Return objSerializer.Deserialize(objReader)

    End Function
    ''' <summary>
    ''' The reader decodes as UTF-8 unless a byte-order mark says otherwise, whatever the XML
    ''' declaration states. Accented bytes from the Latin-1 writers above come back as replacement
    ''' characters.
    ''' </summary>
    Public Function DeSerializeObjectUtf8(ByVal filename As String, ByVal aType As Type) As Object

        'Create instance of xml serializer
        Dim objSerializer As New XmlSerializer(aType)

        'Create streamreader to read the xml file
        Dim objReader As New StreamReader(filename, System.Text.Encoding.UTF8)

        Dim objObject As Object
        Try
            objObject = objSerializer.Deserialize(objReader)
        Finally
            'close the reader
            objReader.Close()
        End Try
        Return objObject

    End Function
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Fonction génerique qui deserialise un xml en Budget ou objet construit par Budget
    '
    'Input
    ' <aXml> : le chemin du fichier xml à deserialiser
    '
    ' Output
    ' <object> de type BudgetDem, DecisionModifBud, BudgetInit ou DelibBud
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function DeSerializeObject(ByVal filename As String, ByVal aType As Type) As Object

        'Create instance of xml serializer
        Dim objSerializer As New XmlSerializer(aType)

        'Create streamreader to read the xml file
        Dim objReader As New StreamReader(filename, System.Text.Encoding.GetEncoding(28591))

        ' Pairs with SerializeObject and the other Latin-1 writers: both sides use code page
        ' 28591, so accented characters round-trip.
        Dim objObject As Object
        Try
            objObject = objSerializer.Deserialize(objReader)
        Finally
            'close the reader
            objReader.Close()
        End Try
        Return objObject

    End Function
End Module
