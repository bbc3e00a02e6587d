Imports System.Text
Imports System.IO
Imports System.Security.Cryptography

Module Kryptography
    Public Class EncDecPassword

        Public Shared Function Encode(plainText As String) As String
            ' Generate a Base64 encoded string that represents the encrypted binary data
            ' Make sure to import the "System.IO" and "System.Text" namespaces into your project
            ' Use the following variables:
            ' [string] $InitialVector   : Can be any combination of alphanumeric values on your keyboard
            '                             Must be exactly 16 bytes in length
            '                             MUST match value supplied into Decrypt function
            ' [string] $SaltValue       : Can be any combination of alphanumeric values on your keyboard
            ' [int]    $PasswordIterations : Can be any whole number (ie: 1,2,300,1000, etc)
            '                              : It is recommended to use a value of at least 1000
            '                              : MUST match value supplied into Decrypt function

            ' [int]    $KeySize         : Can be one of the following values: 128, 192, 256
            '                           : This is the most important variable as the greater the KeySize, the more
            '                           : secure the encryption. MUST match value supplied into Decrypt function

            Dim PasswordIterations As Integer = 2
            Dim HashAlgorithm As String = "SHA1"
            Dim SaltValue As String = "s@1tValue"
            Dim Passphrase As String = "Pas5pr@se"
            Dim KeySize As Integer = 256
            Dim InitialVector As String = "@1B2c3D4e5F6g7H8"

            ' Create a byte array out of $InitialVector value
            Dim InitialVectorBytes As Byte()
            InitialVectorBytes = Encoding.ASCII.GetBytes(InitialVector)

            ' Create a byte array out of $SaltValue
            Dim SaltValueBytes As Byte()
            SaltValueBytes = Encoding.ASCII.GetBytes(SaltValue)

            ' Convert [string] $text into a byte array.
            Dim PlainTextBytes As Byte()
            PlainTextBytes = Encoding.UTF8.GetBytes(plainText)

            ' Generate password, which will be used to Encrypt the data
            Dim Password As New Rfc2898DeriveBytes(Passphrase, SaltValueBytes, PasswordIterations)

            ' Use [Password] to create the encryption key
            Dim KeyBytes As Byte()
            ' Convert $KeySize to bytes
            KeyBytes = Password.GetBytes(CInt(KeySize / 8))

            ' Create a new instance of a .NET RijndaelManaged cipher object
            Dim SymmetricKey As New RijndaelManaged
            SymmetricKey.Mode = CipherMode.CBC

            ' Generate Encyptor based on Key bytes and Initial Vector (IV)
            Dim Encryptor As ICryptoTransform
            Encryptor = SymmetricKey.CreateEncryptor(KeyBytes, InitialVectorBytes)

            ' Define memory stream which will be used to hold encrypted data
            Dim MemStream As New MemoryStream()

            ' Define cryptographic stream which writes encrypted data to the memory stream
            Dim CryptoStream As New CryptoStream(MemStream, Encryptor, CryptoStreamMode.Write)

            ' Write encrypted data to the memory stream
            CryptoStream.Write(PlainTextBytes, 0, PlainTextBytes.Length)
            CryptoStream.FlushFinalBlock()

            ' Copy encrypted data from memory stream to byte array
            Dim CipherTextBytes As Byte()
            CipherTextBytes = MemStream.ToArray()
            MemStream.Close()
            CryptoStream.Close()

            ' Convert encrypted data from a byte array to base64 encoded string
            Dim CipherText As String = Convert.ToBase64String(CipherTextBytes)

            ' Return encrypted string
            Return CipherText

        End Function

        Public Shared Function Decode(cipherText As String) As String

            ' Decode a Base64 encoded string that represents the encrypted binary data
            ' Make sure to import the "System.IO" and "System.Text" namespaces into your project
            ' Use the following variables:
            ' [string] $InitialVector   : Can be any combination of alphanumeric values on your keyboard
            '                             Must be exactly 16 bytes in length
            '                             MUST match value supplied into Encrypt function
            ' [string] $SaltValue       : Can be any combination of alphanumeric values on your keyboard
            ' [int]    $PasswordIterations : Can be any whole number (ie: 1,2,300,1000, etc)
            '                              : It is recommended to use a value of at least 1000
            '                              : MUST match value supplied into Encrypt function

            ' [int]    $KeySize         : Can be one of the following values: 128, 192, 256
            '                           : This is the most important variable as the greater the KeySize, the more
            '                           : secure the encryption. MUST match value supplied into Encrypt function

            Dim PasswordIterations As Integer = 2
            Dim HashAlgorithm As String = "SHA1"
            Dim SaltValue As String = "s@1tValue"
            Dim Passphrase As String = "Pas5pr@se"
            Dim KeySize As Integer = 256
            Dim InitialVector As String = "@1B2c3D4e5F6g7H8"

            ' Create a byte array out of $InitialVector value
            Dim InitialVectorBytes As Byte()
            InitialVectorBytes = Encoding.ASCII.GetBytes(InitialVector)

            ' Create a byte array out of $SaltValue
            Dim SaltValueBytes As Byte()
            SaltValueBytes = Encoding.ASCII.GetBytes(SaltValue)

            ' Generate password, which will be used to Decrypt the data
            Dim Password As New Rfc2898DeriveBytes(Passphrase, SaltValueBytes, PasswordIterations)

            ' Convert base64 $cipherText into a byte array.
            Dim CipherTextBytes As Byte()
            CipherTextBytes = Convert.FromBase64String(cipherText)

            ' Use [Password] to create the encryption key
            Dim KeyBytes As Byte()
            ' Convert $KeySize to bytes
            KeyBytes = Password.GetBytes(CInt(KeySize / 8))

            ' Create a new instance of a .NET RijndaelManaged cipher object
            Dim SymmetricKey As New RijndaelManaged
            SymmetricKey.Mode = CipherMode.CBC

            ' Generate Decryptor based on Key bytes and Initial Vector (IV)
            Dim Decryptor As ICryptoTransform
            Decryptor = SymmetricKey.CreateDecryptor(KeyBytes, InitialVectorBytes)

            ' Define memory stream which holds the encrypted data
            Dim MemStream As New MemoryStream(CipherTextBytes)

            ' Define cryptographic stream which reads decrypted data from the memory stream
            Dim CryptoStream As New CryptoStream(MemStream, Decryptor, CryptoStreamMode.Read)

            ' Decrypted data is always shorter than the encrypted data
            ' Providing encrypted data length to hold decrypted data as well.
            Dim DecryptedData As Byte()
            ReDim DecryptedData(CipherTextBytes.Length)

            ' Decrypt data into the byte array
            ' As you don't know the length of the decrypted data, you must depend on the return value of Read to determine it
            Dim DataSize As Integer
            DataSize = CryptoStream.Read(DecryptedData, 0, DecryptedData.Length)

            ' Close both CryptoStream and MemoryStream
            MemStream.Close()
            CryptoStream.Close()

            ' Convert decrypted data into a string. 
            Dim PlainText As String
            PlainText = Encoding.UTF8.GetString(DecryptedData, 0, DataSize)

            ' Return unencrypted string
            Return PlainText

        End Function


    End Class

End Module
