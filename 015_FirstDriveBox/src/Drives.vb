Imports System.IO
Partial Public Class Drives

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Fill the combo box with available drives
        Dim A As Integer
        ' Entries are root paths such as "C:\".
        Dim objItems() As String = _
        IO.Directory.GetLogicalDrives()
        For A = 0 To objItems.Length - 1
            cbDrives.Items.Add(objItems(A))
        Next
        ' Index 0 needs at least one drive in the list; otherwise this throws.
        cbDrives.SelectedIndex = 0
    End Sub

End Class
