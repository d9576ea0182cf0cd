Partial Public Class Form2

    ''' <summary>
    ''' InitializeComponent creates the form's components, so it must run before any code uses them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
