' On load, clears ListView1 and switches it to a details grid sorted ascending, with two columns
' each half the control's width (integer division, so a 301-pixel width gives 150 each). It then
' adds one item with a subitem. UseItemStyleForSubItems is off, so the item's bisque background
' and bold font reach only the first cell.
Partial Public Class test

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub test_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As ListViewItem
        With ListView1
            .Items.Clear()
            .View = View.Details
            .AllowColumnReorder = True
            .FullRowSelect = True
            .GridLines = True
            .Sorting = SortOrder.Ascending

            .Columns.Add("Column 1", .Width \ 2, HorizontalAlignment.Left)
            .Columns.Add("Column 2", .Width \ 2, HorizontalAlignment.Center)
        End With
        i = New ListViewItem

        With i
            .Text = "I'm an object"
            .Checked = True
            .BackColor = Color.Bisque
            .Font = New System.Drawing.Font("Lucida Sans Unicode", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .UseItemStyleForSubItems = False
            .SubItems.Add("So am I")
        End With
        ListView1.Items.Add(i)
    End Sub
End Class
