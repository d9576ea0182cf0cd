' Supplies a licence from the design-time context or, at run time, from a "Key" value under a
' subkey of HKEY_LOCAL_MACHINE\SOFTWARE. GetLicense obtains the key, IsKeyValid applies the same
' modulo-14 test as BioLicenseProvider, and a passing key is wrapped in a BioLicense that just
' hands the string back; a failing key ends in a LicenseException.
Option Strict On
Option Explicit On
Imports System
Imports Microsoft.Win32
Imports System.ComponentModel

Public Class BioRegistryLicense
    Inherits LicenseProvider
    Public Overrides Function GetLicense(ByVal context As LicenseContext, ByVal type As Type, ByVal instance As Object, ByVal allowexceptions As Boolean) As License
        Dim sSavedKey As String = String.Empty
        If context.UsageMode = LicenseUsageMode.Designtime Then
            sSavedKey = context.GetSavedLicenseKey(type, Nothing)
        Else
            ' SOFTWARE is opened read-only; when the product subkey is absent, sSavedKey stays
            ' empty.
            Dim RegLM As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE", False)
            Dim LicenseReg As RegistryKey = RegLM.OpenSubKey("Pelvafen Software\Biorhythm")
            If LicenseReg Is Nothing = False Then
                sSavedKey = CStr(LicenseReg.GetValue("Key", ""))
                ' The key read at run time is recorded in the context against this type.
                context.SetSavedLicenseKey(type, sSavedKey)
                LicenseReg.Close()
            End If
            RegLM.Close()
        End If
        ' An empty key throws here only when exceptions are not allowed; otherwise it goes on to
        ' IsKeyValid.
        If (sSavedKey.Length < 1) And (Not allowexceptions) Then
            Throw New LicenseException(type)
        Else
            If (IsKeyValid(sSavedKey)) Then
                Return New BioLicense(sSavedKey)
            Else
                Throw New LicenseException(type)
            End If
        End If
    End Function
    ''' <summary>
    ''' Example: "03" and "21" give 24, and 24 mod 14 = 10, so the key is valid; a key shorter than
    ''' 12 characters makes Substring throw.
    ''' </summary>
    Protected Function IsKeyValid(ByVal sCheckKey As String) As Boolean
        Dim iValue As Integer = CType(Val(sCheckKey.Substring(0, 2)) + Val(sCheckKey.Substring(10, 2)), Integer)
        Dim iModulo As Integer = CType(iValue Mod 14, Integer)
        If iModulo = 10 Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
Public Class BioLicense
    Inherits License
    Private sSoftwareKey As String
    Public Sub New(ByVal sValidKey As String)
        sSoftwareKey = String.Empty
        sSoftwareKey = sValidKey
    End Sub
    Public Overloads Overrides Sub Dispose()
    End Sub
    Public Overloads Overrides ReadOnly Property LicenseKey() As String
        Get
            Return sSoftwareKey
        End Get
    End Property
End Class
