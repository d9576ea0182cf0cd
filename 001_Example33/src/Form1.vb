Option Explicit On 

Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Partial Public Class Form1

    ''' <summary>
    ''' Application.Run blocks until this form is closed.
    ''' </summary>
    Public Shared Sub Main()
	Application.Run(New Form1())
    End Sub
    
    Public Sub New()
	MyBase.New()

	InitializeComponent()
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
	With lvListView
	    ' Clearing first means the list ends up holding only the row added below.
	    .Items.Clear()

	    ' Set some ListView properties
	    .CheckBoxes = True
	    ' Column headers and the second value only appear in Details view.
	    .View = View.Details
	    .AllowColumnReorder = True
	    .FullRowSelect = True
	    .GridLines = True

	    ' Setting the Sorting property to Ascending will
	    ' allow the ListView to sort things automatically
	    ' any time that you add a Column or an Item to the
	    ' ListView
	    .Sorting = SortOrder.Ascending

	    ' Add two columns to our ListView
	    .Columns.Add("Column 1", .Width \ 2, HorizontalAlignment.Left)
	    ' Integer division: with the designer width of 264, each column gets 132 pixels. Width is
	    ' read once at load, so resizing the list later leaves the column widths unchanged.
	    .Columns.Add("Column 2", .Width \ 2, HorizontalAlignment.Center)
	End With

	' Define our ListViewItem once, so we can save
	' a lot of typing
	Dim lvListViewItem As New ListViewItem
	With lvListViewItem
	    ' Set the Text property of the ListItem
	    ' add it will be added to the first column
	    .Text = "I'm an object"

	    ' If we wanted to, we can use Strongly Typed Constants
	    ' to set the Checked Property
	    .Checked = True

	    ' Or just simply set it to true or false
	    .Checked = True

	    ' Change the color of the Background to Bisque
	    ' if we don't set the UseItemStyleForSubItems
	    ' property to False only the first column
	    ' will show the BackColor Change.
	    .BackColor = Color.Bisque

	    .Font = New Font( _
		"Lucida Sans Unicode", _
		8.25!, _
		FontStyle.Bold, _
		GraphicsUnit.Point, _
		CType(0, Byte) _
	    )

	    ' We need to set the following property in order
	    ' for the column to inherit the properties that
	    ' we have set in the code above
	    .UseItemStyleForSubItems = False

	    ' Just for fun, add a this item back
	    ' we are simply going to use this to
	    ' put something interesting in the second column
	    .SubItems.Add("So am I")
	End With

	' Of course just declaring an ListViewItem isn't enough
	' we're going to want to add it to the ListView
	lvListView.Items.Add(lvListViewItem)

    End Sub

End Class
