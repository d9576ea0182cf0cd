' Builds a Windows Forms window that reports details about this machine gathered through WMI
' queries. On load it queries Win32_LogicalDisk to fill a list of drive records, headed by a
' Desktop entry, that backs an owner-drawn combo box. Choosing a drive queries that disk again and
' lists its populated properties. The same load fills a computer list from the operating system,
' computer system, processor, BIOS and time zone classes, and a service list from started
' services. The combo box items are empty placeholders, so alDrives and the combo must stay
' index-aligned: item n is drawn from, and looked up in, alDrives(n).
Option Explicit On 
Imports System.Management
Imports System.Collections
Imports System.Windows.Forms
Imports System.Drawing
Imports Sortroutines


Partial Public Class Drives

    ''' <summary>
    ''' Scratch record reused by the load and drive-scan code for each new entry before it is added
    ''' to alDrives.
    ''' </summary>
    Private drive As driveInfo
    ''' <summary>
    ''' Backing list for the combo box: index 0 is the Desktop entry, and each later entry is one
    ''' logical disk in query order.
    ''' </summary>
    Private alDrives As New ArrayList()
    ''' <summary>
    ''' Created in Drives_Load and enumerated by updatedrives, so it must be set before updatedrives
    ''' runs.
    ''' </summary>
    Private mgtObjectSearcher As ManagementObjectSearcher
    ''' <summary>
    ''' Shared loop variable for the enumerations in updatedrives and updateComputer.
    ''' </summary>
    Private mgtObject As ManagementObject
    ''' <summary>
    ''' Set once updatedrives has finished filling alDrives.
    ''' </summary>
    Private bInitialized As Boolean = False
    ''' <summary>
    ''' Indexed directly by the Win32_LogicalDisk DriveType value, so the seven entries line up with
    ''' codes 0 through 6; for example, DriveType 3 shows "Local Disk".
    ''' </summary>
    Private aDriveType() As String = {"Unknown", "No Root Directory", "Removable Disk", _
                                      "Local Disk", "Network Drive", "Compact Disc", "RAM Disk"}
    ''' <summary>
    ''' Indexed directly by the MediaType value, so entry n is the text for code n; the 23 entries
    ''' cover codes 0 through 22, and their order must not change.
    ''' </summary>
    Private aMediaType() As String = {"Format unknown", "1.2Mb - 512 bytes/sector", _
                                      "1.44Mb -512 bytes/sector", "2.88Mb - 512 bytes/sector", _
                                      "20.8Mb - 512 bytes/sector", "720Kb - 512 bytes/sector", _
                                      "360Kb - 512 bytes/sector", "320Kb - 512 bytes/sector", _
                                      "320Kb - 1024 bytes/sector", "180Kb - 512 bytes/sector", _
                                      "160Kb - 512 bytes/sector", "Removable media other than floppy", _
                                      "Fixed hard disk media", "120Mb - 512 bytes/sector", _
                                      "640Kb - 512 bytes/sector", "640Kb - 512 bytes/sector", _
                                      "720Kb - 512 bytes/sector", "1.2Mb - 512 bytes/sector", _
                                      "1.23Mb - 1024 bytes/sector", "1.23Mb - 1024 bytes/sector", _
                                      "128Mb - 512 bytes/sector", "230Mb - 512 bytes/sector", _
                                      "256Kb - 128 bytes/sector"}

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread; Run keeps the message loop
    ''' going until the form closes.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New Drives())
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Drives_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The wait cursor covers every WMI query below, all of which run synchronously on the UI
        ' thread.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Get a listing of all drives for the current computer
        mgtObjectSearcher = New ManagementObjectSearcher("SELECT * FROM Win32_LogicalDisk")

        ' Add desktop icon to list
        drive = New driveInfo
        ' The Desktop entry uses image 0 and is the one entry for which the selection handler
        ' shows no disk details.
        With drive
            .DriveDescription = "Desktop"
            .DriveLetter = "Desktop"
            .DriveImage = 0
        End With
        ' Adding Desktop first keeps it at index 0, ahead of the disks; updatedrives must then run
        ' before addDrivesToCombo, which adds one placeholder per alDrives entry.
        alDrives.Add(drive)

        ' Gather Drive information
        updatedrives()
        ' Add drive information to the comboBox
        addDrivesToCombo()
        ' Build List view to display drive information
        buildListBox()

        ' Runs after buildListBox so that lvComputer already has its Property and Value columns
        ' when rows are added.
        updateComputer()

        ' Update list of processes
        updateProcess()
        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Item text is empty because cbDrives_DrawItem paints each item from alDrives; selecting index
    ''' 0 raises SelectedIndexChanged, which clears the drive list and stops at the Desktop entry.
    ''' </summary>
    Private Sub addDrivesToCombo()
        Dim drive As driveInfo

        For Each drive In alDrives
            cbDrives.Items.Add("")
        Next
        If alDrives.Count > 0 Then
            cbDrives.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Builds one driveInfo per logical disk; for example, DeviceID "C:", Description "Local Fixed
    ''' Disk" and VolumeName "System" give "C:\  Local Fixed Disk  System".
    ''' </summary>
    Private Sub updatedrives()
        Dim sDrive As String
        Dim iVal As Short


        For Each mgtObject In mgtObjectSearcher.Get()
            drive = New driveInfo
            sDrive = CType(mgtObject.Properties("DeviceID").Value, String)
            drive.DriveLetter = sDrive
            cbDrives.ValueMember = sDrive
            sDrive = CType(sDrive & "\  " & mgtObject.Properties("Description").Value, String)

            ' A null Size is taken as no accessible media, so "Not Available" replaces the volume
            ' name.
            If IsNothing(mgtObject.Properties("Size").Value) Then
                sDrive = sDrive & "  " & "Not Available"
            Else
                sDrive = CType(sDrive & "  " & mgtObject.Properties("VolumeName").Value, String)
            End If
            drive.DriveDescription = sDrive

            ' Maps the DriveType code to an image index in ilDrives; codes 0 and 1 share image 6,
            ' and any other code leaves DriveImage as a new driveInfo has it.
            iVal = CType(mgtObject.Properties("DriveType").Value, Short)
            Select Case iVal
                Case 0 : drive.DriveImage = 6
                Case 1 : drive.DriveImage = 6
                Case 2 : drive.DriveImage = 1
                Case 3 : drive.DriveImage = 2
                Case 4 : drive.DriveImage = 4
                Case 5 : drive.DriveImage = 3
                Case 6 : drive.DriveImage = 0
            End Select
            ' A network drive with no Size gets image 5 instead; IndexOf > 0 is enough because the
            ' description starts with the device ID, so the text can never sit at position 0.
            If drive.DriveImage = 4 Then
                If sDrive.IndexOf("Not Available") > 0 Then
                    drive.DriveImage = 5
                End If
            End If
            alDrives.Add(drive)
        Next
        bInitialized = True
    End Sub


    ''' <summary>
    ''' Background and focus are drawn before the index check, so an index of -1 still gets its area
    ''' cleared.
    ''' </summary>
    Private Sub cbDrives_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles cbDrives.DrawItem
        Dim brush As Brush
        Dim item_ht As Integer
        Dim indent As Integer

        e.DrawBackground()
        e.DrawFocusRectangle()

        ' Do nothing if no item is selected.
        If e.Index < 0 Then Exit Sub

        ' Indent every item after the first.
        ' Desktop sits flush left, and every drive is indented 10 pixels below it.
        If e.Index = 0 Then
            indent = 0
        Else
            indent = 10
        End If

        Dim drive As driveInfo

        ' Relies on the combo index matching the alDrives index.
        drive = CType(alDrives.Item(e.Index), driveInfo)

        Dim sText As String = drive.DriveDescription

        ' Get the drive's image
        Dim img As Image = Me.ilDrives.Images(drive.DriveImage)


        brush = Brushes.Black

        Dim sf As StringFormat = StringFormat.GenericTypographic
        item_ht = cbDrives.ItemHeight
        ' Centres the image vertically; for example, an ItemHeight of 20 and a 16-pixel image put
        ' the image 2 pixels below the item top.
        e.Graphics.DrawImage(img, indent, e.Bounds.Top + (item_ht - img.Height) \ 2)

        ' Display the item's text.
        If (e.State And DrawItemState.Selected) <> 0 Then brush = Brushes.White
        ' With Center line alignment, a y at the middle of the bounds centres the text vertically;
        ' x = 20 + indent leaves room for the image drawn at indent.
        sf.LineAlignment = StringAlignment.Center
        e.Graphics.DrawString(sText, e.Font, brush, 20 + indent, e.Bounds.Top + e.Bounds.Height \ 2, sf)
        sf.Dispose()

    End Sub

    ''' <summary>
    ''' Adds columns without clearing existing ones; it is called once, from Drives_Load.
    ''' </summary>
    Private Sub buildListBox()
        ' Setup listview to display drive information
        With lvDriveInfo
            .Items.Clear()
            .View = View.Details
            .AllowColumnReorder = True
            .FullRowSelect = True
            .GridLines = True
            .Sorting = Windows.Forms.SortOrder.Ascending
            .Columns.Add("Property", .Width \ 2, HorizontalAlignment.Left)
            .Columns.Add("Value", .Width \ 2 - 25, HorizontalAlignment.Left)
            ' updateComputer, which Drives_Load runs next, enables this list again.
            .Enabled = False
        End With
        ' Setup listview to display computer's operating system information
        With lvComputer
            .Items.Clear()
            .View = View.Details
            .AllowColumnReorder = True
            .FullRowSelect = True
            .GridLines = True
            .Sorting = Windows.Forms.SortOrder.Ascending
            .Columns.Add("Property", .Width \ 3, HorizontalAlignment.Left)
            ' The value column gets three quarters of the width, rounded to an Integer; a width of
            ' 400 gives 300.
            .Columns.Add("Value", CType(.Width * 0.75, Integer), HorizontalAlignment.Left)
        End With

        ' Setup listview to display processes, using the service caption to identify the process
        With lvProcess
            .Items.Clear()
            .View = View.Details
            .AllowColumnReorder = True
            .FullRowSelect = True
            .GridLines = True
            .Sorting = Windows.Forms.SortOrder.Ascending
            .Columns.Add("Service", .Width \ 3, HorizontalAlignment.Left)
            ' In Windows Forms, a width of -2 sizes the column to fit its header text.
            .Columns.Add("Process ID", -2, HorizontalAlignment.Center)
            .Columns.Add("Description", .Width \ 2, HorizontalAlignment.Left)
        End With

    End Sub
    ''' <summary>
    ''' Index 0 is the Desktop entry, so the list is left empty; otherwise it binds the selected
    ''' disk by key and lists every property whose value is not null.
    ''' </summary>
    Private Sub cbDrives_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDrives.SelectedIndexChanged
        Dim drive As driveInfo
        Dim mgtObject As ManagementObject
        Dim mprop As PropertyData


        With lvDriveInfo
            .Items.Clear()
            .Enabled = True
        End With

        If cbDrives.SelectedIndex = 0 Then
            Exit Sub
        End If

        drive = CType(alDrives.Item(cbDrives.SelectedIndex), driveInfo)

        ' A WMI object path needs a string key in quotes, giving Win32_LogicalDisk.DeviceID='C:'.
        Dim sDriveName As String = "'" & drive.DriveLetter & "'"
        Dim defaultImage As Integer = 0
        mgtObject = New ManagementObject("Win32_LogicalDisk.DeviceID=" & sDriveName)

        With lvDriveInfo
            .Items.Clear()
            .Enabled = True
        End With

        For Each mprop In mgtObject.Properties
            ' Only add the property and its value to the list view if the property has a value.
            If Not mprop.Value Is Nothing Then
                ' This next line of code is not necessary but I reset the imageIdx to 0
                ' because the code displays items without images quicker.
                Dim li As New ListViewItem(mprop.Name, defaultImage)

                If mprop.Name.Equals("Size") Or mprop.Name.Equals("FreeSpace") Then
                    ' Shown in decimal megabytes using Single precision; a Size of 250059350016
                    ' becomes 250059.35 and is shown as "250,059 Mb ".
                    li.SubItems.Add(String.Format("{0:##,##0}", CType(mprop.Value, Single) / 1000000) & " Mb ")
                ElseIf mprop.Name.Equals("DriveType") Then
                    ' The DriveType and MediaType values become array indices into aDriveType and
                    ' aMediaType.
                    li.SubItems.Add(aDriveType(CType(mprop.Value, Short)))
                ElseIf mprop.Name.Equals("MediaType") Then
                    li.SubItems.Add(aMediaType(CType(mprop.Value, Short)))
                Else
                    li.SubItems.Add(mprop.Value.ToString())
                End If

                lvDriveInfo.Items.Add(li)
            End If
        Next
        ' Disposes the bound object once every property has been listed.
        mgtObject.Dispose()

    End Sub

    ''' <summary>
    ''' Sorts by the clicked column; a new comparer is created on each click, and assigning
    ''' ListViewItemSorter makes the list sort again.
    ''' </summary>
    Private Sub lvDriveInfo_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvDriveInfo.ColumnClick
        ' Set the ListViewItemSorter property to a new ListViewItemComparer
        lvDriveInfo.ListViewItemSorter = New Sortroutines.CompareListViewItems(e.Column, lvDriveInfo)
    End Sub

    ''' <summary>
    ''' Runs five queries; for each returned instance it adds one labelled row per property to
    ''' lvComputer, whose ascending Sorting orders the rows by label, not by insertion order.
    ''' </summary>
    Private Sub updateComputer()
        Dim item As ListViewItem
        Dim searcher As ManagementObjectSearcher
        Dim moc As ManagementObjectCollection

        With lvDriveInfo
            .Items.Clear()
            .Enabled = True
        End With

        ' Get and display information about the operating system
        searcher = New ManagementObjectSearcher _
            ("SELECT * FROM Win32_OperatingSystem")
        moc = searcher.Get()
        For Each mgtObject In moc
            item = New ListViewItem("Operating System Name")
            item.SubItems.Add(mgtObject("name").ToString())
            lvComputer.Items.Add(item)

            item = New ListViewItem("Version")
            item.SubItems.Add(mgtObject("version").ToString())
            lvComputer.Items.Add(item)

            item = New ListViewItem("Manufacturer")
            item.SubItems.Add(mgtObject("manufacturer").ToString())
            lvComputer.Items.Add(item)

            item = New ListViewItem("Computer Name")
            item.SubItems.Add(mgtObject("csname").ToString())
            lvComputer.Items.Add(item)

            item = New ListViewItem("Windows Directory")
            item.SubItems.Add(mgtObject("WindowsDirectory").ToString())
            lvComputer.Items.Add(item)
        Next

        ' Get and display information about the computer.
        searcher = New ManagementObjectSearcher _
            ("SELECT * FROM Win32_ComputerSystem")
        moc = searcher.Get()
        For Each mgtObject In moc
            item = New ListViewItem("Computer Manufacturer")
            item.SubItems.Add(mgtObject("manufacturer").ToString())
            lvComputer.Items.Add(item)

            item = New ListViewItem("Model")
            item.SubItems.Add(mgtObject("model").ToString())
            lvComputer.Items.Add(item)

            item = New ListViewItem("System Type")
            item.SubItems.Add(mgtObject("systemtype").ToString())
            lvComputer.Items.Add(item)

            item = New ListViewItem("Total Physical Memory")
            ' Shown as the raw byte count.
            item.SubItems.Add(mgtObject("totalphysicalmemory").ToString())
            lvComputer.Items.Add(item)
        Next

        ' Get and display information about the processor.
        searcher = New ManagementObjectSearcher _
            ("SELECT * FROM Win32_processor")
        moc = searcher.Get()
        ' Adds one Processor row per returned processor instance.
        For Each mgtObject In moc
            item = New ListViewItem("Processor")
            item.SubItems.Add(mgtObject("caption").ToString())
            lvComputer.Items.Add(item)
        Next

        ' Get and display information about the BIOS.
        searcher = New ManagementObjectSearcher _
            ("SELECT * FROM Win32_bios")
        moc = searcher.Get()

        For Each mgtObject In moc
            item = New ListViewItem("BIOS Version")
            item.SubItems.Add(mgtObject("version").ToString())
            lvComputer.Items.Add(item)
        Next

        ' Get and display information about the timezone.
        searcher = New ManagementObjectSearcher _
            ("SELECT * FROM Win32_timezone")
        moc = searcher.Get()

        For Each mgtObject In moc
            item = New ListViewItem("Time Zone")
            item.SubItems.Add(mgtObject("caption").ToString())
            lvComputer.Items.Add(item)
        Next

    End Sub

    ''' <summary>
    ''' Lists started services only, through the WQL filter, as caption, process ID and description,
    ''' with "N/A" standing in for a null ID or description.
    ''' </summary>
    Private Sub updateProcess()

        Dim listItem As ListViewItem
        Dim searcher As New ManagementObjectSearcher(("SELECT * FROM Win32_Service WHERE Started = TRUE"))
        Dim service As ManagementObject

        With lvProcess
            .Items.Clear()
            .Enabled = True
        End With
        For Each service In searcher.Get()

            ' Reads as Not (Is Nothing), so services without a caption are skipped entirely.
            If service("caption") Is Nothing = False Then
                listItem = New ListViewItem(service("Caption").ToString())
                If Not service("processid") Is Nothing Then
                    listItem.SubItems.Add(service("processid").ToString())
                Else
                    listItem.SubItems.Add("N/A")
                End If
                If Not service("description") Is Nothing Then
                    listItem.SubItems.Add(service("description").ToString())
                Else
                    listItem.SubItems.Add("N/A")
                End If
                lvProcess.Items.Add(listItem)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same column sort as the drive list, applied to lvComputer.
    ''' </summary>
    Private Sub lvComputer_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvComputer.ColumnClick
        ' Set the ListViewItemSorter property to a new ListViewItemComparer
        lvComputer.ListViewItemSorter = New Sortroutines.CompareListViewItems(e.Column, lvComputer)
    End Sub

    ''' <summary>
    ''' Same column sort, applied to lvProcess.
    ''' </summary>
    Private Sub lvProcess_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvProcess.ColumnClick
        ' Set the ListViewItemSorter property to a new ListViewItemComparer
        lvProcess.ListViewItemSorter = New Sortroutines.CompareListViewItems(e.Column, lvProcess)
    End Sub

    Private Sub lvDriveInfo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvDriveInfo.SelectedIndexChanged

    End Sub
End Class
