' Loads every CompanyName from the Customers table into a combo box and turns typing into prefix
' search. KeyPress builds the string typed so far and hands it to AutoComplete, which selects the
' first item beginning with it and highlights the untyped rest. Most keys are marked handled, so
' the text changes only through these branches.
Imports System.Data.SqlClient
Public Class Form1
	Inherits System.Windows.Forms.Form

	<STAThread()> _
	Public Shared Sub Main()
		Application.Run(New Form1)
	End Sub

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim oCmd As SqlCommand
        Dim oDR As SqlDataReader
        oCmd = New SqlCommand("SELECT CompanyName FROM Customers", SqlConnection1)

        SqlConnection1.Open()
        Try
            oDR = oCmd.ExecuteReader()

            With cbFindString
                ' Suspends repainting so the list redraws once after all rows are added, not once
                ' per item.
                .BeginUpdate()
                While oDR.Read()
                    .Items.Add(oDR.Item(0).ToString)
                End While
                .EndUpdate()
            End With
        Finally
            ' Closing the connection also closes the reader, even when the query or a read throws.
            SqlConnection1.Close()
        End Try

        Label1.Text = "Items: " & cbFindString.Items.Count.ToString

    End Sub

    Private Sub cbFindString_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbFindString.KeyPress

        Select Case Asc(e.KeyChar)
            ' Arrow keys and Delete raise no KeyPress, so these codes only match the characters
            ' % & ' ( and .
            Case Keys.Left, Keys.Up, Keys.Right, Keys.Down, Keys.Delete
                e.Handled = True
            Case Keys.Enter
                cbFindString.DroppedDown = False
            Case Else
                Select Case Asc(e.KeyChar)
                    Case Keys.Escape
                        cbFindString.SelectedIndex = -1
                        cbFindString.Text = ""
                    Case Keys.Back
                        If cbFindString.Text.Length > 0 Then AutoComplete(cbFindString, cbFindString.Text.Remove(cbFindString.Text.Length - 1, 1))

                    Case Else
                        ' Takes the text before the caret plus the new key. With "Al" typed and
                        ' "freds" highlighted, typing "f" searches for "Alf".
                        AutoComplete(cbFindString, cbFindString.Text.Substring(0, cbFindString.SelectionStart) & e.KeyChar)
                        cbFindString.DroppedDown = True
                End Select

                e.Handled = True
        End Select

    End Sub

    Private Sub AutoComplete(ByVal ctrl As Windows.Forms.ComboBox, ByVal sUserString As String)

        Dim lIndex As Integer

        lIndex = -1

        If sUserString.Length = 0 Then
            ctrl.SelectedIndex = -1
            ctrl.Text = ""
        Else
            lIndex = ctrl.FindString(sUserString)
            ' When no item starts with the string, the text stays unchanged. Because the key was
            ' already marked handled, it is dropped.
            If lIndex <> -1 Then
                ctrl.SelectedIndex = lIndex
                ctrl.SelectionStart = sUserString.Length
                ' Matching "Al" to "Alfreds" gives start 2 and length 5, so the next key
                ' overwrites the highlighted "freds".
                ctrl.SelectionLength = ctrl.Text.Length - ctrl.SelectionStart
            End If
        End If

    End Sub

End Class
