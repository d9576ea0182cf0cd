' Modal editor for a drive string: EditValue opens the drives form with the current value in its
' public dDrive field, waits for the dialog to close and returns whatever that field then holds.
Imports System.Drawing.Design
Imports System.ComponentModel

Public Class DriveEditor
    Inherits UITypeEditor
    Dim drvForm As drives

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        If Not context Is Nothing Then
            ' Modal editing is offered only when both a context and an instance exist; otherwise
            ' the base style applies.
            If Not context.Instance Is Nothing Then
                Return UITypeEditorEditStyle.Modal
            End If
        End If
        Return MyBase.GetEditStyle(context)
    End Function

    Public Overrides Function EditValue(ByVal context As _
       ITypeDescriptorContext, ByVal provider As IServiceProvider, _
       ByVal value As Object) As Object

        drvForm = New drives()

        drvForm.dDrive = CStr(value)

        drvForm.ShowDialog()

        Dim returnVal As Object = drvForm.dDrive
        drvForm.Dispose()
        Return returnVal
    End Function

End Class
