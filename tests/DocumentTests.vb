Imports System.IO

''' <summary>
''' The ModUtile writers and readers.
''' </summary>
Public Class DocumentTests

    ''' <summary>
    ''' Each of the three ModUtile writers saves the same document, and each file must read back
    ''' through DeSerializeObject with its label and version unchanged.
    ''' </summary>
    <Fact>
    Public Sub DocumentsAreWrittenInLatin1AndReadBackWithTheirValues()
        ' Accents, double quotes and an apostrophe make the round trip test both the character
        ' encoding and the XML escaping of text.
        Const Label As String = "Régie ""de l'eau"" à Sète"
        Dim folder As String = NewFolder()
        Dim document As New TDocumentBudgetaire With {
            .VersionSchema = New Base_Version With {.V = "78"},
            .EnTeteDocBudgetaire = New TEnTeteDocBudgetaire With {.LibelleColl = New Base_Texte100 With {.V = Label}}}
        Dim writers As New Dictionary(Of String, Action(Of String, Object)) From {
            {"SerializeObject", AddressOf ModUtile.SerializeObject},
            {"SerializeObjectUtf8", AddressOf ModUtile.SerializeObjectUtf8},
            {"SerializeObjectUtf8AndReplace", AddressOf ModUtile.SerializeObjectUtf8AndReplace}}
        For Each writer In writers
            Dim file As String = folder & writer.Key & ".xml"
            writer.Value.Invoke(file, document)
            ' In ISO-8859-1 é is the single byte E9, while UTF-8 writes it as C3 A9, so finding E9
            ' shows that each writer, whatever its name, wrote Latin-1.
            Assert.Contains(CByte(&HE9), IO.File.ReadAllBytes(file))
            Dim back As TDocumentBudgetaire = ModUtile.DeSerializeObject(file, GetType(TDocumentBudgetaire))
            Assert.Equal(Label, back.EnTeteDocBudgetaire.LibelleColl.V)
            Assert.Equal("78", back.VersionSchema.V)
        Next
        ' Code page 28591 is ISO-8859-1, so the file is decoded to a string before
        ' DeSerializeStrUtf8 parses it.
        Dim text As String = IO.File.ReadAllText(folder & "SerializeObject.xml", System.Text.Encoding.GetEncoding(28591))
        Assert.Equal(Label, CType(ModUtile.DeSerializeStrUtf8(text, GetType(TDocumentBudgetaire)), TDocumentBudgetaire).EnTeteDocBudgetaire.LibelleColl.V)
        Assert.Equal("78", CType(ModUtile.DeSerializeObjectUtf8(folder & "SerializeObject.xml", GetType(TDocumentBudgetaire)), TDocumentBudgetaire).VersionSchema.V)
        ' A document that cannot be written gives False, its one message and no file.
        Dim wrong As New TDocumentBudgetaire With {.Budget = New TBudget With {.BlocBudget = New TBlocBudget With {.NatDec = New TNatDec With {.V = CType(99, TNatDecV)}}}}
        ' Only these two writers are checked here, as each returns a Boolean; the NatDec of 99 is
        ' what makes the document unwritable.
        For Each writer In New Func(Of String, Object, Boolean)() {AddressOf ModUtile.SerializeObjectUtf8, AddressOf ModUtile.SerializeObjectUtf8AndReplace}
            Dim written As Boolean = True
            ' written starts True, so the next assert proves that the writer returned False;
            ' Answering collects each message box raised, and exactly one is expected.
            Assert.Single(Answering(Sub() written = writer(folder & "wrong.xml", wrong)))
            Assert.False(written)
            Assert.False(IO.File.Exists(folder & "wrong.xml"))
        Next
    End Sub
End Class
