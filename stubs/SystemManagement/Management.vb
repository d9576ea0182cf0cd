' STAND-IN: a small replacement for System.Management (WMI) for Mono on Linux, where the
' framework's System.Management throws NotImplementedException for every query. Only the members
' that 008 DriveCombo calls are here. It reads "SELECT * FROM Class [WHERE Prop = value]" and
' answers from this machine (mounted drives, /proc and /sys files, Environment); an instance whose
' facts can't be read here is left out.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class ManagementScope
        Public Path As ManagementPath
        Public Sub New(ByVal path As String)
            Me.Path = New ManagementPath(path)
        End Sub
    End Class

    Public Class ManagementPath
        Public Path As String
        Public Sub New(ByVal path As String)
            Me.Path = path
        End Sub
    End Class

    Public Class ObjectGetOptions
    End Class

    Public Class WqlObjectQuery
        Public QueryString As String
        Public Sub New(ByVal query As String)
            QueryString = query
        End Sub
    End Class

    Public Class PropertyData
        Private ReadOnly sName As String
        Private ReadOnly oValue As Object
        Public Sub New(ByVal name As String, ByVal value As Object)
            sName = name
            oValue = value
        End Sub
        Public ReadOnly Property Name() As String
            Get
                Return sName
            End Get
        End Property
        Public ReadOnly Property Value() As Object
            Get
                Return oValue
            End Get
        End Property
    End Class

    ''' <summary>
    ''' An instance's properties in their class's order; names match case-insensitively.
    ''' </summary>
    Public Class PropertyDataCollection
        Implements IEnumerable(Of PropertyData)
        Private ReadOnly lItems As New List(Of PropertyData)

        Friend Sub Add(ByVal name As String, ByVal value As Object)
            lItems.Add(New PropertyData(name, value))
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As PropertyData
            Get
                For Each p As PropertyData In lItems
                    If String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase) Then Return p
                Next
                ' For a missing property this stub throws ArgumentException, where
                ' System.Management throws ManagementException (Not found).
                Throw New ArgumentException("Not found: " & name)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of PropertyData) Implements IEnumerable(Of PropertyData).GetEnumerator
            Return lItems.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return lItems.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObject
        Inherits System.ComponentModel.Component
        Public ReadOnly Properties As New PropertyDataCollection

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Binds to the one instance that a path such as Win32_LogicalDisk.DeviceID='C:' names.
        ''' </summary>
        Public Sub New(ByVal path As String)
            ' The instance is looked up at once here, and ArgumentException is thrown when the
            ' path is malformed or names nothing, whereas the real class binds only when first
            ' used and then throws ManagementException.
            Dim m As Match = Regex.Match(path, "^(\w+)\.(\w+)=(.+)$")
            If Not m.Success Then Throw New ArgumentException("Invalid object path " & path)
            For Each o As ManagementObject In Wmi.Query(Wmi.DefaultNamespace, m.Groups(1).Value, m.Groups(2).Value, m.Groups(3).Value)
                Properties = o.Properties
                Exit Sub
            Next
            Throw New ArgumentException("Not found: " & path)
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Return Properties(propertyName).Value
            End Get
        End Property
    End Class

    Public Class ManagementClass
        Inherits ManagementObject
        Private ReadOnly sNamespace As String
        Private ReadOnly sClass As String

        Friend Sub New(ByVal nameSpacePath As String, ByVal className As String)
            sNamespace = nameSpacePath
            sClass = className
            ' A class here has only the __CLASS property, where a real ManagementClass also lists
            ' its class's properties.
            Properties.Add("__CLASS", className)
        End Sub

        ''' <summary>
        ''' The options argument is ignored here.
        ''' </summary>
        Public Sub New(ByVal scope As ManagementScope, ByVal path As ManagementPath, ByVal options As ObjectGetOptions)
            Me.New(scope.Path.Path, path.Path)
        End Sub

        Public Function GetInstances() As ManagementObjectCollection
            Return New ManagementObjectCollection(Wmi.Query(sNamespace, sClass, Nothing, Nothing))
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable(Of ManagementObject)
        Private ReadOnly lItems As List(Of ManagementObject)

        Friend Sub New(ByVal items As List(Of ManagementObject))
            lItems = items
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return lItems.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of ManagementObject) Implements IEnumerable(Of ManagementObject).GetEnumerator
            Return lItems.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return lItems.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly sNamespace As String
        Private ReadOnly sQuery As String

        Public Sub New(ByVal queryString As String)
            Me.New(New ManagementScope(Wmi.DefaultNamespace), New WqlObjectQuery(queryString))
        End Sub

        Public Sub New(ByVal scope As ManagementScope, ByVal query As WqlObjectQuery)
            sNamespace = scope.Path.Path
            sQuery = query.QueryString
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            ' Only SELECT * FROM a class with at most one equality WHERE is understood here, so
            ' any other valid WQL, such as a column list, AND or LIKE, throws ArgumentException,
            ' which real WMI does not.
            Dim m As Match = Regex.Match(sQuery, "^\s*select\s+\*\s+from\s+(\w+)(?:\s+where\s+(\w+)\s*=\s*(.+?))?\s*$", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New ArgumentException("Invalid query " & sQuery)
            Return New ManagementObjectCollection(Wmi.Query(sNamespace, m.Groups(1).Value, m.Groups(2).Value, m.Groups(3).Value))
        End Function
    End Class

    ''' <summary>
    ''' The classes this stand-in serves, read from this machine.
    ''' </summary>
    Friend Module Wmi
        Friend Const DefaultNamespace As String = "root\cimv2"
        ' Win32_LogicalDisk descriptions, by DriveType code.
        Private ReadOnly DiskDescriptions() As String = {"Unknown", "No Root Directory", "Removable Disk", _
            "Local Fixed Disk", "Network Connection", "CD-ROM Disc", "RAM Disk"}
        Private ReadOnly Classes() As String = {"Win32_LogicalDisk", "Win32_OperatingSystem", "Win32_ComputerSystem", _
            "Win32_Processor", "Win32_BIOS", "Win32_TimeZone", "Win32_Service", "Win32_Share"}

        ''' <summary>
        ''' The instances of one class, those whose whereProperty equals whereValue when one is given.
        ''' </summary>
        Friend Function Query(ByVal nameSpacePath As String, ByVal className As String, ByVal whereProperty As String, ByVal whereValue As String) As List(Of ManagementObject)
            Dim all As New List(Of ManagementObject)
            Dim ns As String = nameSpacePath.Replace("/", "\").Trim("\"c).ToLowerInvariant()
            Select Case className.ToLowerInvariant()
                ' Only cimv2 is listed under root, where real WMI lists all of its namespaces.
                Case "__namespace"
                    ' Each namespace served here that lies one level below the scope.
                    If ns = "root" Then all.Add(Instance("Name", "cimv2"))
                Case "meta_class"
                    If ns = DefaultNamespace Then
                        For Each c As String In Classes
                            all.Add(New ManagementClass(ns, c))
                        Next
                    End If
                Case Else
                    If ns <> DefaultNamespace OrElse Array.FindIndex(Classes, Function(c) String.Equals(c, className, StringComparison.OrdinalIgnoreCase)) < 0 Then
                        ' An unknown class throws ArgumentException right away, where the real
                        ' searcher reports Invalid class as ManagementException when the results
                        ' are read.
                        Throw New ArgumentException("Invalid class " & className)
                    End If
                    all = Read(className.ToLowerInvariant())
            End Select
            If String.IsNullOrEmpty(whereProperty) Then Return all
            Dim wanted As String = whereValue.Trim().Trim("'"c, """"c)
            Return all.FindAll(Function(o) String.Equals(Convert.ToString(o(whereProperty)), wanted, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Function Instance(ByVal ParamArray namesAndValues() As Object) As ManagementObject
            Dim o As New ManagementObject()
            For i As Integer = 0 To namesAndValues.Length - 1 Step 2
                o.Properties.Add(CStr(namesAndValues(i)), namesAndValues(i + 1))
            Next
            Return o
        End Function

        Private Function Read(ByVal className As String) As List(Of ManagementObject)
            Dim all As New List(Of ManagementObject)
            Select Case className
                Case "win32_logicaldisk"
                    For Each d As DriveInfo In DriveInfo.GetDrives()
                        ' DriveInfo's DriveType numbers are WMI's: 2 removable, 3 local, 4 network, 5 CD, 6 RAM.
                        Dim code As Integer = CInt(d.DriveType)
                        Dim media As Object = Nothing
                        If code = 3 Then media = 12UI ' fixed hard disk media
                        If code = 2 Then media = 11UI ' removable media other than floppy
                        Dim size As Object = Nothing, free As Object = Nothing, label As Object = Nothing, format As Object = Nothing
                        If d.IsReady Then
                            size = CULng(d.TotalSize)
                            free = CULng(d.TotalFreeSpace)
                            label = d.VolumeLabel
                            format = d.DriveFormat
                        End If
                        all.Add(Instance("DeviceID", d.Name, "Description", DiskDescriptions(code), "DriveType", CUInt(code), _
                            "MediaType", media, "FileSystem", format, "Size", size, "FreeSpace", free, "VolumeName", label))
                    Next
                Case "win32_operatingsystem"
                    Dim builder As Match = Regex.Match(ReadText("/proc/version"), "\(([^)]+)\)")
                    Dim ostype As String = ReadText("/proc/sys/kernel/ostype"), release As String = ReadText("/proc/sys/kernel/osrelease")
                    If ostype <> "" AndAlso release <> "" AndAlso builder.Success Then
                        all.Add(Instance("Name", ostype & " " & release, "Version", release, "Manufacturer", builder.Groups(1).Value, _
                            "CSName", Environment.MachineName, "WindowsDirectory", Environment.GetFolderPath(Environment.SpecialFolder.System)))
                    End If
                Case "win32_computersystem"
                    Dim vendor As String = ReadText("/sys/class/dmi/id/sys_vendor"), model As String = ReadText("/sys/class/dmi/id/product_name")
                    Dim memory As Match = Regex.Match(ReadText("/proc/meminfo"), "MemTotal:\s+(\d+) kB")
                    If vendor <> "" AndAlso model <> "" AndAlso memory.Success Then
                        all.Add(Instance("Manufacturer", vendor, "Model", model, _
                            "SystemType", Runtime.InteropServices.RuntimeInformation.OSArchitecture.ToString(), _
                            "TotalPhysicalMemory", CULng(memory.Groups(1).Value) * 1024UL))
                    End If
                Case "win32_processor"
                    For Each m As Match In Regex.Matches(ReadText("/proc/cpuinfo"), "^model name\s*:\s*(.+)$", RegexOptions.Multiline)
                        all.Add(Instance("Caption", m.Groups(1).Value.Trim()))
                    Next
                Case "win32_bios"
                    Dim version As String = ReadText("/sys/class/dmi/id/bios_version")
                    If version <> "" Then all.Add(Instance("Version", version))
                Case "win32_timezone"
                    all.Add(Instance("Caption", TimeZoneInfo.Local.DisplayName))
                Case "win32_service"
                    ' Linux has no service table that a program can read: the running processes
                    ' stand in for the started services.
                    For Each dir As String In Directory.GetDirectories("/proc")
                        Dim pid As UInteger
                        If Not UInteger.TryParse(Path.GetFileName(dir), pid) Then Continue For
                        Dim caption As String = ReadText(Path.Combine(dir, "comm"))
                        If caption = "" Then Continue For
                        Dim commandLine As String = ReadText(Path.Combine(dir, "cmdline")).Replace(ChrW(0), " ").Trim()
                        all.Add(Instance("Caption", caption, "ProcessId", pid, _
                            "Description", If(commandLine = "", Nothing, commandLine), "Started", True))
                    Next
                Case "win32_share"
                    ' No shares are read here.
            End Select
            Return all
        End Function

        Private Function ReadText(ByVal file As String) As String
            Try
                Return System.IO.File.ReadAllText(file).Trim()
            Catch ex As Exception
                Return ""
            End Try
        End Function
    End Module

End Namespace
