' Loads nine stock system icons into an image list and copies each into the combo box, then paints
' one icon with a caption on the form and draws each combo item as its image. The combo draw
' handler depends on Load having filled the items with Image objects.
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ilImages.Images.Add(SystemIcons.Application)
        ilImages.Images.Add(SystemIcons.Asterisk)
        ilImages.Images.Add(SystemIcons.Error)
        ilImages.Images.Add(SystemIcons.Exclamation)
        ilImages.Images.Add(SystemIcons.Hand)
        ilImages.Images.Add(SystemIcons.Information)
        ilImages.Images.Add(SystemIcons.Question)
        ilImages.Images.Add(SystemIcons.Warning)
        ilImages.Images.Add(SystemIcons.WinLogo)

        Dim I As Image
        For Each I In ilImages.Images
            cbIcons.Items.Add(I)
        Next
    End Sub

    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        ' Index 5 is the sixth icon added in Load (Information), drawn at x 20, y 10.
        ilImages.Draw(e.Graphics, 20, 10, 5)

        Dim myGraphics As Graphics

        myGraphics = e.Graphics

        Dim myBrush As Brush

        myBrush = Brushes.Black

        Dim myFont As Font

        myFont = New Font("Times New Roman", 12, FontStyle.Regular, GraphicsUnit.Point)

        myGraphics.DrawString("Great Googly Moogly", myFont, myBrush, 40, 8)
        ' A new font is made on every paint, so it is disposed here; the shared stock brush is
        ' not.
        myFont.Dispose()
    End Sub

    Private Sub cbIcons_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cbIcons.DrawItem
        e.DrawBackground()
        e.DrawFocusRectangle()
        ' Index is -1 when there is no item to draw, so only the background and focus rectangle
        ' are painted.
        If e.Index < 0 Then Exit Sub
        Dim img As Image = CType(cbIcons.Items(e.Index), Image)
        ' Centres the image vertically with integer division: top 40, height 20 and a 16-pixel
        ' image give y 42.
        e.Graphics.DrawImage(img, 5, e.Bounds.Top + (e.Bounds.Height - img.Height) \ 2)

    End Sub
End Class
