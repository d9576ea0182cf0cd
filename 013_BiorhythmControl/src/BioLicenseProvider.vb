' Accepts a licence-file key when the numbers read by Val from its first two characters and from
' characters 11 and 12 sum to remainder 10 modulo 14, e.g. "05" and "19" give 24.
Option Strict On
Option Explicit On

Imports System
Imports System.Windows.Forms
Imports System.ComponentModel


Public Class BioLicenseProvider
    Inherits LicFileLicenseProvider
    Protected Overrides Function IsKeyValid(ByVal key As String, ByVal type As Type) As Boolean
        Dim iValue As Integer = CType(Val(key.Substring(0, 2)) + Val(key.Substring(10, 2)), Integer)
        Dim iModulo As Integer = iValue Mod 14
        If iModulo = 10 Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
