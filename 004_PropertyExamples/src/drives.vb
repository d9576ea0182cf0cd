' Dialog listing the logical drives in a combo box; the public dDrive field follows the selection
' so the caller can read it after the dialog closes.
Imports System.IO

Public Class drives
    Public dDrive As String

    Private Sub drives_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sDrivearray As String()
        sDrivearray = System.IO.Directory.GetLogicalDrives
        cbDrives.DataSource = sDrivearray

        ' Replaces any value the caller preset in dDrive with the combo box's current text.
        dDrive = cbDrives.Text
    End Sub

    Private Sub cbDrives_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDrives.SelectedIndexChanged
        dDrive = CStr(cbDrives.SelectedItem)
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Close()
    End Sub

End Class
