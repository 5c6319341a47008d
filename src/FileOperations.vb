Namespace Global.SB_AdvCrypt.Encryption

    'RC2 file encryption used by Form1; key and IV are derived from the passphrase
    Public Class FileOperations

        ''' <summary>
        ''' One fixed salt serves every call, so a given passphrase always derives the same key and
        ''' IV; this is what lets DecryptFileRC2 undo EncryptFileRC2 output.
        ''' </summary>
        Private Shared ReadOnly Salt As Byte() = System.Text.Encoding.UTF8.GetBytes("SimpleEncrypt")

        Public Sub EncryptFileRC2(ByVal inFile As String, ByVal outFile As String, ByVal passphrase As String)
            TransformFile(inFile, outFile, passphrase, True)
        End Sub

        Public Sub DecryptFileRC2(ByVal inFile As String, ByVal outFile As String, ByVal passphrase As String)
            TransformFile(inFile, outFile, passphrase, False)
        End Sub

        Private Shared Sub TransformFile(ByVal inFile As String, ByVal outFile As String, ByVal passphrase As String, ByVal encrypt As Boolean)
            Using rc2 As System.Security.Cryptography.RC2 = System.Security.Cryptography.RC2.Create(), _
                  derive As New System.Security.Cryptography.Rfc2898DeriveBytes(passphrase, Salt)
                ' Key and IV come in this order from one derived byte stream: the first 16 bytes
                ' form the key and the next 8 form the IV, which is RC2's block size. Changing the
                ' order or the sizes stops existing files from decrypting.
                rc2.Key = derive.GetBytes(16)
                rc2.IV = derive.GetBytes(8)

                Dim transform As System.Security.Cryptography.ICryptoTransform
                If encrypt Then
                    transform = rc2.CreateEncryptor()
                Else
                    transform = rc2.CreateDecryptor()
                End If

                'Transform in memory first, so that a file that fails to decrypt writes nothing
                Dim data As Byte() = System.IO.File.ReadAllBytes(inFile)
                ' With the default padding, a 9-byte input encrypts to 16 bytes. A wrong key
                ' usually fails the padding check here and throws before any output is written.
                System.IO.File.WriteAllBytes(outFile, transform.TransformFinalBlock(data, 0, data.Length))
            End Using
        End Sub

    End Class

End Namespace
