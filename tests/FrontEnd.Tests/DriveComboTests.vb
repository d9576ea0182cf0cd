Imports System.Reflection

Public Class DriveComboTests

    ''' <summary>
    ''' Searches the whole control tree, and Single throws unless exactly one control has that name,
    ''' so a renamed or duplicated control fails the test here rather than later.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>
    ''' Returns one column's text for every row, in display order; index 0 is the item's own text
    ''' and higher indexes are its subitems.
    ''' </summary>
    Private Shared Function Column(ByVal lv As ListView, ByVal index As Integer) As String()
        Return lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(index).Text).ToArray()
    End Function

    <Fact>
    Public Sub DrivesListsTheMachinesDrivesAndShowsTheChosenOne()
        Using f = WindowsTests.Shown(New DriveCombo.Drives())
            ' Reads the form's private drive list by reflection: the field alDrives holds objects
            ' whose non-public DriveLetter property gives each entry's name.
            Dim letters = CType(f.GetType().GetField("alDrives", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), ArrayList) _
                .Cast(Of Object)().Select(Function(d) CStr(d.GetType().GetProperty("DriveLetter", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d))).ToList()
            Dim drives = IO.DriveInfo.GetDrives()
            ' The list must be a Desktop entry followed by every drive the runtime reports, in the
            ' same order.
            Assert.Equal({"Desktop"}.Concat(drives.Select(Function(d) d.Name)), letters)
            Dim cb = Find(Of ComboBox)(f, "cbDrives")
            Assert.Equal(letters.Count, cb.Items.Count)

            ' The combo index is one past the drive's index because Desktop takes index 0.
            Dim root = Array.FindIndex(drives, Function(d) d.Name = "/")
            cb.SelectedIndex = root + 1
            Dim info = Find(Of ListView)(f, "lvDriveInfo")
            Dim rows = info.Items.Cast(Of ListViewItem)().ToDictionary(Function(i) i.Text, Function(i) i.SubItems(1).Text)
            Assert.Equal("/", rows("DeviceID"))
            ' Size is expected as TotalSize in millions of bytes, grouped and without decimals,
            ' then " Mb ": 250,000,000,000 bytes gives "250,000 Mb ".
            Assert.Equal(String.Format("{0:##,##0}", CSng(drives(root).TotalSize) / 1000000) & " Mb ", rows("Size"))
            Assert.Contains(rows("DriveType"), {"Unknown", "No Root Directory", "Removable Disk", "Local Disk", "Network Drive", "Compact Disc", "RAM Disk"})

            Assert.NotEmpty(Find(Of ListView)(f, "lvComputer").Items)
            Dim processes = Find(Of ListView)(f, "lvProcess")
            Assert.Contains(Process.GetCurrentProcess().Id.ToString(), Column(processes, 1))

            Find(Of TabControl)(f, "TabControl1").SelectedIndex = 2
            Application.DoEvents()
            ' OnColumnClick is protected, so it is invoked by reflection to raise ColumnClick for
            ' column 1 as a header click would.
            GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(processes, {New ColumnClickEventArgs(1)})
            Dim ids = Column(processes, 1)
            ' Column 1 must now be in culture string order while column 0 must not be, so the sort
            ' followed the clicked column.
            Assert.Equal(ids.OrderBy(Function(s) s, StringComparer.CurrentCulture), ids)
            Assert.NotEqual(ids, Column(processes, 0).OrderBy(Function(s) s, StringComparer.CurrentCulture))
        End Using
    End Sub

End Class
