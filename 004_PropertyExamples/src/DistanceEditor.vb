' Drop-down editor for integer values: EditValue shows a NumericUpDown bounded 0 to 10000 through
' the editor service and returns the chosen number as an Int32. The service is held in a field so
' that a mouse-up on the control can close the drop-down, which ends the blocking DropDownControl
' call.
Imports System
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Windows.Forms.Design

Public Class DistanceEditor
   Inherits UITypeEditor

   Private WithEvents nudwn As NumericUpDown
   Private iWFES As IWindowsFormsEditorService

   Public Overrides Function GetEditStyle(ByVal context As _
      ITypeDescriptorContext) As UITypeEditorEditStyle

      If Not context Is Nothing Then
         Return UITypeEditorEditStyle.DropDown
      End If
      Return MyBase.GetEditStyle(context)
   End Function 'GetEditStyle

   Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, _
      ByVal provider As IServiceProvider, ByVal value As Object) As Object

      iWFES = CType(provider.GetService(GetType(IWindowsFormsEditorService)), _
         IWindowsFormsEditorService)
      nudwn = New NumericUpDown
      With nudwn
         .Size = New System.Drawing.Size(50, 150)
         .Minimum = 0
         .Maximum = 10000
         .Hexadecimal = False
         ' Nothing converts to 0, and a value outside 0 to 10000 makes the NumericUpDown throw.
         .Value = CDec(CInt(value))
      End With
      ' Blocks until the drop-down closes, either through the MouseUp handler below or when focus
      ' leaves it.
      iWFES.DropDownControl(nudwn)
      Dim returnVal As Object = Convert.ToInt32(nudwn.Value)
      ' A new control is built on each edit, so it is released once its value has been read.
      nudwn.Dispose()
      nudwn = Nothing
      Return returnVal
   End Function 'EditValue

   Public Overrides Function GetPaintValueSupported( _
      ByVal context As ITypeDescriptorContext) As Boolean

      Return False
   End Function 'GetPaintValueSupported

   Private Sub nudwn_MouseUp( _
      ByVal sender As Object, _
      ByVal e As System.Windows.Forms.MouseEventArgs) _
      Handles nudwn.MouseUp

      If iWFES IsNot Nothing Then
         iWFES.CloseDropDown()
      End If
   End Sub
End Class
