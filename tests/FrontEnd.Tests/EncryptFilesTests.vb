Imports System.IO

Public Class EncryptFilesTests

    ''' <summary>
    ''' The inputs sit inside the user control EncryptControl1, so they are looked up in its
    ''' Controls rather than the form's.
    ''' </summary>
    Private Shared Function Part(ByVal f As Form, ByVal name As String) As Control
        Return f.Controls("EncryptControl1").Controls(name)
    End Function

    <Fact>
    Public Sub EncryptingAndDecryptingGivesBackTheFile()
        ' A new randomly named folder under temp keeps runs apart; it is deleted with everything
        ' in it at the end.
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Dim plainFile = Path.Combine(dir, "notes.txt")
        Dim bytes = Text.Encoding.UTF8.GetBytes("Meet at the old mill at noon." & vbLf)
        File.WriteAllBytes(plainFile, bytes)
        ' The closer is created before the form so that any message box a click raises is closed
        ' and its text kept instead of blocking the test.
        Using closer As New MessageBoxCloser(), f = WindowsTests.Shown(New EncryptFiles.Form1())
            Part(f, "txtFileName").Text = plainFile
            Part(f, "txtPassword").Text = "tulip"
            CType(Part(f, "cmdEncrypt"), Button).PerformClick()
            Dim encrypted = File.ReadAllBytes(plainFile & ".enc")
            ' The bytes from offset 48 of the .enc file, taken over the plaintext's length, must
            ' differ from the plaintext.
            Assert.NotEqual(bytes, encrypted.Skip(48).Take(bytes.Length))
            ' Deleting the original means the decrypt step below must rebuild it from the .enc
            ' file alone.
            File.Delete(plainFile)

            Part(f, "txtFileName").Text = plainFile & ".enc"
            CType(Part(f, "cmdDecrypt"), Button).PerformClick()
            Assert.Equal(bytes, File.ReadAllBytes(plainFile))

            File.Delete(plainFile)
            ' A password one letter off must write no file and report "Wrong password." as the
            ' latest message.
            Part(f, "txtPassword").Text = "tulips"
            CType(Part(f, "cmdDecrypt"), Button).PerformClick()
            Assert.False(File.Exists(plainFile))
            Assert.Equal("Wrong password.", closer.Texts.Last())
        End Using
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub AnEmptyOrMissingFileNameGivesAMessageAndWritesNothing()
        Using closer As New MessageBoxCloser(), f = WindowsTests.Shown(New EncryptFiles.Form1())
            ' An empty name and then a missing file must each give exactly one message; only the
            ' second message's text is checked.
            CType(Part(f, "cmdEncrypt"), Button).PerformClick()
            Part(f, "txtFileName").Text = Path.Combine(Path.GetTempPath(), "no such file.txt")
            CType(Part(f, "cmdEncrypt"), Button).PerformClick()
            Assert.Equal(2, closer.Texts.Count)
            Assert.StartsWith("File not found", closer.Texts(1))
            Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), "no such file.txt.enc")))
        End Using
    End Sub

End Class
