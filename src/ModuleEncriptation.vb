Imports System
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Module ModuleEncriptation

    ' Define a secrect key
    Private Const sSecretKey As String = "Z7m_k2's"

    Sub Main()

        ' Call EncryptFile to encrypt the contents of the
        ' text file "c:\temp\test.txt" and save it to
        ' "c:\temp\Encrypted.txt".
        EncryptFile("c:\temp\test.txt", "c:\temp\Encrypted.txt")

        ' Call DecryptFile to decrypt the contents of the
        ' file "c:\temp\Encrypted.txt" and save it to 
        ' "c:\temp\Decrypted.txt".
        DecryptFile("c:\temp\Encrypted.txt", "c:\temp\Decrypted.txt")

    End Sub

    Public Sub EncryptString(ByVal InputString As String, ByVal sOutputFilename As String)

        ' Create a file stream for the output file.        
        Dim objFileStreamWrite As New FileStream(sOutputFilename, FileMode.Create, FileAccess.Write)

        ' Create a DESCryptoServiceProvider object to perform the
        ' encryption and decryption.
        With New DESCryptoServiceProvider()

            ' Assign the key and IV values to the DESCryptoServiceProvider object.
            .Key = Encoding.ASCII.GetBytes(sSecretKey)
            .IV = Encoding.ASCII.GetBytes(sSecretKey)

            ' Create the encryptor and the crypto stream object
            ' and encrypt the file data.
            Dim objDESEncrypt As ICryptoTransform = .CreateEncryptor
            Dim objCryptoStream As New CryptoStream(objFileStreamWrite, objDESEncrypt, CryptoStreamMode.Write)

            Dim dataByte As Byte() = Encoding.Default.GetBytes(InputString)

            ' Write the encrypted data to the output file, every byte of the encoded text.
            objCryptoStream.Write(dataByte, 0, dataByte.Length)

            ' Close the crypto stream.
            objCryptoStream.Close()
        End With

    End Sub

    Public Sub EncryptFile(ByVal sInputFilename As String, ByVal sOutputFilename As String)

        ' Create a file stream for the input file.
        Dim objFileStreamRead As New FileStream(sInputFilename, FileMode.Open, FileAccess.Read)

        ' Create a file stream for the output file.        
        Dim objFileStreamWrite As New FileStream(sOutputFilename, FileMode.Create, FileAccess.Write)

        ' Create a DESCryptoServiceProvider object to perform the
        ' encryption and decryption.
        With New DESCryptoServiceProvider()

            ' Assign the key and IV values to the DESCryptoServiceProvider object.
            .Key = Encoding.ASCII.GetBytes(sSecretKey)
            .IV = Encoding.ASCII.GetBytes(sSecretKey)

            ' Create the encryptor and the crypto stream object
            ' and encrypt the file data.
            Dim objDESEncrypt As ICryptoTransform = .CreateEncryptor
            Dim objCryptoStream As New CryptoStream(objFileStreamWrite, objDESEncrypt, CryptoStreamMode.Write)

            Dim dataByte(objFileStreamRead.Length - 1) As Byte

            ' Read the file.
            objFileStreamRead.Read(dataByte, 0, dataByte.Length)

            ' Write the encrypted data to the output file.
            objCryptoStream.Write(dataByte, 0, dataByte.Length)

            ' Close the crypto stream and the input file.
            objCryptoStream.Close()
            objFileStreamRead.Close()
        End With

    End Sub

    Public Sub DecryptFile(ByVal sInputFilename As String, ByVal sOutputFilename As String)

        With New DESCryptoServiceProvider()
            .Key = Encoding.ASCII.GetBytes(sSecretKey)
            .IV = Encoding.ASCII.GetBytes(sSecretKey)

            ' Create a file stream for the input file.
            Dim objFileStreamRead As New FileStream(sInputFilename, FileMode.Open, FileAccess.Read)

            ' Create the decryptor and the crypto stream object
            ' and decrypt the file data.
            Dim objDESDecrypt As ICryptoTransform = .CreateDecryptor
            Dim objCryptoStream As New CryptoStream(objFileStreamRead, objDESDecrypt, CryptoStreamMode.Read)

            ' Create a file stream for the output file.
            Dim objWriter As New FileStream(sOutputFilename, FileMode.Create, FileAccess.Write)

            ' Copy the decrypted bytes to the output file as they are.
            objCryptoStream.CopyTo(objWriter)
            objWriter.Flush()
            objWriter.Close()

            ' Close the file stream.
            objFileStreamRead.Close()
        End With

    End Sub

End Module
