Imports System.Windows.Forms.Design
Imports PropertyExamples

Public Class NebulizerTests

    <Fact>
    Public Sub NebulizerHostLoadsItsSettingsAndTheGridSelectsTheNebulizer()
        ' Showing the host form raises exactly one message box, whose text the closer keeps; the
        ' grid's selected object must then hold the values the form sets on start.
        Using closer As New MessageBoxCloser(), f = WindowsTests.Shown(New NebulizerHost.Form1())
            Assert.Equal({"In prop example - coords new"}, closer.Texts)
            Dim grid = CType(f.Controls("PropertyGrid1"), PropertyGrid)
            Dim n = CType(grid.SelectedObject, PlutonicNebulizer)
            Assert.Equal("nebulizer.cfg", n.ConfigFile)
            Assert.Equal(New Date(2003, 3, 9), n.DateToNebulize)
            Assert.Equal(2500, n.Distance)
            Assert.Equal("/", n.Drive)
            Assert.Equal("(555) 555-0123", n.PhoneNumber)
            Assert.True(n.WideBlast)
            Assert.Equal(34, n.FootPrint.Height)
            Assert.Equal(Target.Earth, n.Targeting)
        End Using
    End Sub

    ''' <summary>
    ''' Stands in for the grid: drops the editor's control and lets the test pick a value in it.
    ''' </summary>
    Private Class EditorService
        Implements IWindowsFormsEditorService, IServiceProvider
        ''' <summary>
        ''' Receives the editor's drop-down control, so a test can check it and change its value
        ''' before EditValue reads the result.
        ''' </summary>
        Public Pick As Action(Of Control)
        Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
            ' Returning itself for any service type lets the editor obtain this object as its
            ' IWindowsFormsEditorService.
            Return Me
        End Function
        Public Sub DropDownControl(ByVal control As Control) Implements IWindowsFormsEditorService.DropDownControl
            Pick(control)
        End Sub
        Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
        End Sub
        Public Function ShowDialog(ByVal dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
            Return DialogResult.None
        End Function
    End Class

    <Fact>
    Public Sub DistanceEditorShowsAndReturnsTheDistanceInDecimal()
        ' The editor must hand over a NumericUpDown preset to the incoming 2500; setting 4096
        ' there plays the user's choice, which EditValue must return.
        Dim service As New EditorService With {.Pick = Sub(c)
                                                          Dim nud = CType(c, NumericUpDown)
                                                          Assert.Equal(2500D, nud.Value)
                                                          Assert.Equal("2500", nud.Text)
                                                          nud.Value = 4096
                                                      End Sub}
        Assert.Equal(4096, New DistanceEditor().EditValue(Nothing, service, 2500))
    End Sub

    <Fact>
    Public Sub DriveEditorReturnsTheDriveChosenInItsDialog()
        Dim drives = IO.Directory.GetLogicalDrives()
        ' The last drive the system reports is the one picked.
        Dim chosen = drives(drives.Length - 1)
        ' EditValue blocks while its modal dialog is open; a Windows Forms timer still ticks
        ' inside that dialog's message loop, so it can pick the drive and press OK.
        Dim pick As New Timer With {.Interval = 50}
        AddHandler pick.Tick, Sub()
                                  Dim dlg = Application.OpenForms.OfType(Of PropertyExamples.drives)().FirstOrDefault()
                                  ' Ticks before the dialog opens do nothing; the timer stops on
                                  ' the first tick that finds it, so the choice is made only once.
                                  If dlg Is Nothing Then Exit Sub
                                  pick.Stop()
                                  CType(dlg.Controls("cbDrives"), ComboBox).SelectedItem = chosen
                                  CType(dlg.Controls("cmdOk"), Button).PerformClick()
                              End Sub
        pick.Start()
        ' The incoming value "x" is not a drive, so a drive in the result must come from the
        ' dialog.
        Assert.Equal(chosen, New DriveEditor().EditValue(Nothing, Nothing, "x"))
        pick.Dispose()
    End Sub

End Class
