' On form load, lists the machine's logical drive roots in a combo box and preselects the first
' one.
Imports System.IO
Partial Public Class Drives

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Drives_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Fill the combo box with available drives
        Dim A As Integer
        ' Each name is a drive root such as C:\.
        Dim sDriveNames() As String = _
        IO.Directory.GetLogicalDrives()
        For A = 0 To sDriveNames.Length - 1
            cbDrives.Items.Add(sDriveNames(A))
        Next
        ' Starts the box showing the first drive listed.
        cbDrives.SelectedIndex = 0
    End Sub

End Class
