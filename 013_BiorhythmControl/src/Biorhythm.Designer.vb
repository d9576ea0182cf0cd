Partial Class Biorhythm
    Inherits System.Windows.Forms.Control

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            If _License IsNot Nothing Then
                _License.Dispose()
                _License = Nothing
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub 'Dispose

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub 'InitializeComponent

End Class
