<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The programs' start forms, shown under the X display that the test command provides.
''' </summary>
Public Class WindowsTests

    ''' <summary>
    ''' Shows the form and pumps pending window messages once, so Load and any queued messages are
    ''' handled before a test reads the controls; it returns the same form so it can open a Using
    ''' block that disposes it.
    ''' </summary>
    Public Shared Function Shown(Of T As Form)(ByVal f As T) As T
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    <Fact>
    Public Sub Example33ShowsOneCheckedRowInTwoColumns()
        Using f = Shown(New Example_3_3.Form1())
            Dim lv = CType(f.Controls("lvListView"), ListView)
            Assert.Equal(View.Details, lv.View)
            Assert.Equal(2, lv.Columns.Count)
            Assert.Equal(1, lv.Items.Count)
            Assert.True(lv.Items(0).Checked)
            Assert.Equal("I'm an object", lv.Items(0).Text)
            Assert.Equal("So am I", lv.Items(0).SubItems(1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub ShowColorsListsEveryKnownColorAndSelectsTheFirst()
        Using f = Shown(New ShowColors.Form1())
            Dim cb = CType(f.Controls("ColorCombo"), ComboBox)
            Dim names = [Enum].GetNames(GetType(KnownColor))
            Assert.Equal(names.Length, cb.Items.Count)
            Assert.Equal(0, cb.SelectedIndex)
            ' Items are Color values in KnownColor order, so the selected first item's Name must
            ' equal the first enum name.
            Assert.Equal(names(0), CType(cb.SelectedItem, Color).Name)
        End Using
    End Sub

    <Fact>
    Public Sub FirstDriveBoxListsTheLogicalDrivesAndSelectsTheFirst()
        Using f = Shown(New FirstDriveBox.Drives())
            Dim cb = CType(f.Controls("cbDrives"), ComboBox)
            ' The expected list comes from the machine running the test, so the combo must hold
            ' every logical drive in the same order.
            Assert.Equal(IO.Directory.GetLogicalDrives(), cb.Items.Cast(Of String)().ToArray())
            Assert.Equal(0, cb.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub ImagelistComboHoldsTheNineIconsAfterLoad()
        Using f = Shown(New Imagelist.Form1())
            Dim cb = CType(f.Controls("cbIcons"), ComboBox)
            Assert.Equal(9, cb.Items.Count)
            ' Every item is cast to Image, so a non-image item fails the cast rather than the size
            ' check.
            Assert.All(cb.Items.Cast(Of Object)(), Sub(i) Assert.Equal(New Size(32, 32), CType(i, Image).Size))
        End Using
    End Sub

    <Fact>
    Public Sub FindStringListsTheCustomersAndCompletesWhatIsTyped()
        Using f = Shown(New FindString.Form1())
            Dim cb = CType(f.Controls("cbFindString"), ComboBox)
            Assert.Equal(15, cb.Items.Count)
            Assert.Equal("Alder Street Grocers", cb.Items(0))
            Assert.Equal("Items: 15", f.Controls("Label1").Text)

            ' OnKeyPress is protected on Control, so reflection invokes it on the combo to feed
            ' one typed character without a real keyboard.
            Dim type = Sub(c As Char) GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cb, {New KeyPressEventArgs(c)})
            type("M"c)
            Assert.Equal("Maple Lane Imports", cb.Text)
            type("a"c)
            Assert.Equal("Maple Lane Imports", cb.SelectedItem)
            ' After "M" then "a", the caret sits after the two typed characters and the rest of
            ' the completed name stays past it.
            Assert.Equal(2, cb.SelectionStart)
            ' ChrW(27) is Escape, which is expected to clear both the selection and the text.
            type(ChrW(27))
            Assert.Equal(-1, cb.SelectedIndex)
            Assert.Equal("", cb.Text)
        End Using
    End Sub

End Class
