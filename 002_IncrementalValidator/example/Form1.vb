''' <summary>
''' Example host for the TextValidator extender: a required name, a phone number and an e-mail
''' address, each checked when focus leaves its box.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
