Imports System.ComponentModel
Imports System.IO
Imports System.Security.Cryptography

Namespace EncryptionControl

    ''' <summary>
    ''' Encrypts FileName to FileName & ".enc" with AES, its key derived from the password by
    ''' PBKDF2, and decrypts such a file back. An encrypted file holds the salt, a password check
    ''' value and the IV, 16 bytes each, then the cipher text.
    ''' </summary>
    Public Class EncryptControl

        ''' <summary>
        ''' Appended on encrypt and both required and stripped on decrypt, so "a.txt" becomes
        ''' "a.txt.enc" and decrypting "a.txt.enc" writes "a.txt" again.
        ''' </summary>
        Private Const EncryptedExtension As String = ".enc"
        ''' <summary>
        ''' Serves as the length of the salt, the check value and the IV alike, so the header is 3 ×
        ''' 16 = 48 bytes and the smallest file Decrypt accepts is 64 bytes: the header plus one AES
        ''' block.
        ''' </summary>
        Private Const BlockSize As Integer = 16
        ''' <summary>
        ''' Encrypt and Decrypt must use the same count, because another count makes PBKDF2 yield
        ''' another key and check value, and existing files then fail the password check.
        ''' </summary>
        Private Const Iterations As Integer = 10000

        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

        End Sub

        <Category("Behavior"), Description("The file to encrypt or decrypt")> _
        Public Property FileName() As String
            Get
                Return txtFileName.Text
            End Get
            Set(ByVal Value As String)
                txtFileName.Text = Value
            End Set
        End Property

        Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
            If ofdFile.ShowDialog() = DialogResult.OK Then
                FileName = ofdFile.FileName
            End If
        End Sub

        Private Sub cmdEncrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEncrypt.Click
            If Not FileIsThere() Then Exit Sub

            ' A fresh random salt per encryption gives a different key for the same password each
            ' time, and it is stored in clear so that Decrypt can derive the same key again.
            Dim salt(BlockSize - 1) As Byte
            Using rng As New RNGCryptoServiceProvider
                rng.GetBytes(salt)
            End Using
            Dim check() As Byte = Nothing
            Using aes As Aes = MakeCipher(salt, check)
                aes.GenerateIV()
                Using output As New MemoryStream
                    output.Write(salt, 0, BlockSize)
                    output.Write(check, 0, BlockSize)
                    output.Write(aes.IV, 0, BlockSize)
                    Using cs As New CryptoStream(output, aes.CreateEncryptor(), CryptoStreamMode.Write)
                        Dim plain() As Byte = File.ReadAllBytes(FileName)
                        cs.Write(plain, 0, plain.Length)
                        ' Must come before ToArray, because only this call writes the final padded
                        ' block and the file is saved while the CryptoStream is still open.
                        cs.FlushFinalBlock()
                        ' The whole file is read and encrypted in memory, and an existing .enc
                        ' file of that name is overwritten.
                        File.WriteAllBytes(FileName & EncryptedExtension, output.ToArray())
                    End Using
                End Using
            End Using
            MessageBox.Show("Encrypted to " & FileName & EncryptedExtension, "Encrypt")
        End Sub

        Private Sub cmdDecrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDecrypt.Click
            If Not FileIsThere() Then Exit Sub
            Dim data() As Byte = File.ReadAllBytes(FileName)
            ' Or evaluates both sides, so the file has already been read even when the extension
            ' is wrong, and either failure shows the same message.
            If Not FileName.EndsWith(EncryptedExtension) Or data.Length < 4 * BlockSize Then
                MessageBox.Show("Choose a file that Encrypt wrote (" & EncryptedExtension & ").", "Decrypt")
                Exit Sub
            End If

            Dim salt(BlockSize - 1) As Byte
            Array.Copy(data, 0, salt, 0, BlockSize)
            Dim check() As Byte = Nothing
            Using aes As Aes = MakeCipher(salt, check)
                ' The stored check value is compared byte by byte with the one derived from the
                ' typed password, so a wrong password is caught before any decryption, and Exit
                ' Sub still disposes aes through Using.
                For i As Integer = 0 To BlockSize - 1
                    If data(BlockSize + i) <> check(i) Then
                        MessageBox.Show("Wrong password.", "Decrypt")
                        Exit Sub
                    End If
                Next
                Dim iv(BlockSize - 1) As Byte
                Array.Copy(data, 2 * BlockSize, iv, 0, BlockSize)
                aes.IV = iv
                Dim plain() As Byte
                Try
                    Using decryptor As ICryptoTransform = aes.CreateDecryptor()
                        ' Decrypts everything after the 48-byte header in one call, and a wrong
                        ' length or bad padding raises CryptographicException.
                        plain = decryptor.TransformFinalBlock(data, 3 * BlockSize, data.Length - 3 * BlockSize)
                    End Using
                Catch ex As CryptographicException
                    MessageBox.Show("The file is damaged: " & ex.Message, "Decrypt")
                    Exit Sub
                End Try
                Dim target As String = FileName.Substring(0, FileName.Length - EncryptedExtension.Length)
                File.WriteAllBytes(target, plain)
                MessageBox.Show("Decrypted to " & target, "Decrypt")
            End Using
        End Sub

        Private Function FileIsThere() As Boolean
            If FileName.Length = 0 Then
                MessageBox.Show("Enter or browse for a file name.", "Encryption")
                Return False
            End If
            If Not File.Exists(FileName) Then
                MessageBox.Show("File not found: " & FileName, "Encryption")
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Derives the AES key and the password check value from the password and salt.
        ''' </summary>
        Private Function MakeCipher(ByVal salt() As Byte, ByRef check() As Byte) As Aes
            Dim aes As Aes = Aes.Create()
            Using kdf As New Rfc2898DeriveBytes(txtPassword.Text, salt, Iterations)
                ' 32 key bytes select AES-256, and the check value is the next 16 bytes of the
                ' same PBKDF2 output, so swapping these two calls would change both and break
                ' existing files.
                aes.Key = kdf.GetBytes(32)
                check = kdf.GetBytes(BlockSize)
            End Using
            Return aes
        End Function

    End Class

End Namespace
