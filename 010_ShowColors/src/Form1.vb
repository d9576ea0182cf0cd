''' <summary>
''' Fills a combo box with one Color for each KnownColor name when the form loads, then draws every
''' entry itself as a colored swatch with a black border, followed by the color's name; the drawing
''' handler depends on the items being Color values.
''' </summary>
Public Class Form1

    <STAThread()> Shared Sub Main()
        Application.Run(New Form1)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sColor As String
        Dim aColor As String()

        ' GetNames returns the name of every KnownColor member, and FromName turns each name back
        ' into a Color.
        aColor = [Enum].GetNames(GetType(KnownColor))

        For Each sColor In aColor
            ColorCombo.Items.Add([Color].FromName(sColor))
        Next

        ColorCombo.SelectedIndex = 0
    End Sub

    Private Sub ColorCombo_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ColorCombo.DrawItem
        e.DrawBackground()
        e.DrawFocusRectangle()
        ' Index is -1 when there is no item to draw, so only the background and focus rectangle
        ' are painted.
        If e.Index < 0 Then
            Exit Sub
        End If

        Dim sbrush As Brush
        Dim thisColor As Color = CType(ColorCombo.Items(e.Index), Color)
        ' The swatch is as wide as the item is high and inset 2 pixels top and bottom; for
        ' example, height 16 gives a 16 by 12 rectangle at x 2.
        Dim rect As New Rectangle(2, e.Bounds.Top + 2, e.Bounds.Height, e.Bounds.Height - 4)

        ' Font color
        If (e.State And DrawItemState.Selected) Then
            sbrush = Brushes.White
        Else
            sbrush = Brushes.Black
        End If

        Using swatchPen As New Pen(thisColor), swatchBrush As New SolidBrush(thisColor)
            e.Graphics.DrawRectangle(swatchPen, rect)
            e.Graphics.FillRectangle(swatchBrush, rect)
        End Using
        ' Growing the rectangle by one pixel on each side places the black border just outside the
        ' swatch.
        rect.Inflate(+1, +1)
        e.Graphics.DrawRectangle(Pens.Black, rect)

        ' The text starts 5 pixels past the swatch width and is centred vertically by integer
        ' division; for example, item height 16 and font height 13 give an offset of 1.
        e.Graphics.DrawString(thisColor.Name, ColorCombo.Font, sbrush, _
            e.Bounds.Height + 5, (e.Bounds.Height - ColorCombo.Font.Height) \ 2 + e.Bounds.Top)

    End Sub

End Class
