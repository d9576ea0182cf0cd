Imports System.IO
Public Class Form3
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim DriveNames() As String
        Dim i As Integer

        ' Each entry is a root path such as "C:\".
        DriveNames = Directory.GetLogicalDrives ' gets a list of all disks(partitions) on MyPc
        For i = 0 To DriveNames.Length - 1
            cbDrives.Items.Add(DriveNames(i))

        Next
        ' Index 0 must exist, so an empty drive list makes this throw ArgumentOutOfRangeException.
        cbDrives.SelectedIndex = 0 ' select the drive on combobox
    End Sub
End Class
