Imports Xunit

''' <summary>
''' Round-trip test: Encode must alter each sample, and Decode must return it unchanged.
''' </summary>
Public Class KryptographyTests
    <Fact>
    Public Sub EncodeThenDecodeGivesTheTextBack()
        ' Samples cover short ASCII, non-ASCII letters, and text over sixteen bytes.
        For Each text As String In {"sa", "Pässwörd ünd ẞ", "a text that is longer than one cipher block of sixteen bytes"}
            Dim encoded As String = Kryptography.EncDecPassword.Encode(text)
            Assert.NotEqual(text, encoded)
            Assert.Equal(text, Kryptography.EncDecPassword.Decode(encoded))
        Next
    End Sub
End Class
