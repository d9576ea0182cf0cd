Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32
Imports BiorhythmControl

''' <summary>
''' The Biorhythm control's licence stays in force: without a valid key nothing gets an instance.
''' </summary>
Public Class LicenceTests

    ' 12 + 05 = 17, which leaves 3 modulo 14, not 10.
    Private Const BadKey As String = "120000000005"

    <Fact>
    Public Sub BiorhythmHostStopsWithALicenseExceptionWithoutALicFile()
        ' Building the host form builds a Biorhythm control; with no .lic file beside the
        ' control's assembly, this throws a LicenseException that names Biorhythm as the licensed
        ' type.
        Dim ex = Assert.Throws(Of LicenseException)(Function() New BiorhythmHost.Form1())
        Assert.Equal(GetType(Biorhythm), ex.LicensedType)
    End Sub

    <Fact>
    Public Sub ALicFileWhoseKeyBreaksTheRuleIsRefused()
        ' The .lic file goes next to the control's assembly, named after the control's full type
        ' name; the Finally removes it so the other tests still find no licence file.
        Dim lic = Path.Combine(Path.GetDirectoryName(GetType(Biorhythm).Assembly.Location), "BiorhythmControl.Biorhythm.lic")
        File.WriteAllText(lic, BadKey & vbCrLf)
        Try
            Assert.Throws(Of LicenseException)(Function() New Biorhythm())
        Finally
            File.Delete(lic)
        End Try
    End Sub

    <Fact>
    Public Sub TheRegistryProviderRefusesAMissingOrBadKey()
        ' Makes sure SOFTWARE exists, then removes the vendor subtree without failing if it is
        ' absent, so the first call finds no key.
        Registry.LocalMachine.CreateSubKey("SOFTWARE").Close()
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Pelvafen Software", False)
        Dim provider As New BioRegistryLicense()
        ' With no key the provider must throw even though allowExceptions is False; the second
        ' call below passes True.
        Assert.Throws(Of LicenseException)(Function() provider.GetLicense(New LicenseContext(), GetType(Biorhythm), Nothing, False))

        Using key = Registry.LocalMachine.CreateSubKey("SOFTWARE\Pelvafen Software\Biorhythm")
            key.SetValue("Key", BadKey)
        End Using
        Try
            Assert.Throws(Of LicenseException)(Function() provider.GetLicense(New LicenseContext(), GetType(Biorhythm), Nothing, True))
        Finally
            Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Pelvafen Software", False)
        End Try
    End Sub

End Class
