' Lists the WMI namespaces directly under "root" in lbWMIList as the form is built, and shows how
' many were found in lbNS. Picking a namespace re-queries that namespace for its class definitions
' and fills lbClasses, with the count or the error text in lbCls. Both listings share the iCount
' field as their running counter. Button1 separately enumerates the Win32_Share instances, one
' message box per share.
Imports System.Management
Partial Public Class WMIClasses

    ''' <summary>
    ''' Counter shared by both listing methods, so any listing that needs a count from zero has to
    ''' reset it first.
    ''' </summary>
    Dim iCount As Integer = 0

    ''' <summary>
    ''' AddNamespacesToList must follow InitializeComponent, because it writes into lbWMIList and
    ''' lbNS.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddNamespacesToList()

    End Sub

    ' Add all raw namespaces to listbox
    Private Sub AddNamespacesToList()
        Try
            ' Map the "root" namespace
            Dim mgmtScope As New ManagementScope("root")
            ' Each __namespace instance stands for one child namespace, so only one level below
            ' root is listed, not nested namespaces.
            Dim mgmtClass As New ManagementClass(mgmtScope, _
            New ManagementPath("__namespace"), Nothing)

            Dim objMIClass As ManagementObject
            For Each objMIClass In mgmtClass.GetInstances()
                lbWMIList.Items.Add(objMIClass("Name").ToString)
                iCount += 1
            Next
            lbNS.Text = CStr(iCount) & " namespaces found."
        Catch e As Exception
            lbNS.Text = e.Message
        End Try
    End Sub

    ' Get the next level down
    Private Sub AddClassesToList(ByVal WMInamespace As String)
        With lbClasses
            .Items.Clear()
            .BeginUpdate()
            ' Without this reset, the class count would also include the namespace total still
            ' held in iCount.
            iCount = 0

            ' The list holds bare names, so "CIMV2" becomes "root\CIMV2".
            Dim WMIScope As String = "root\" & WMInamespace
            MessageBox.Show(WMIScope)

            Try
                ' Map the passed in namespace
                Dim mgmtScope As New ManagementScope(WMIScope)
                ' Get the classes of the namespace
                Dim wQuery As New WqlObjectQuery("select * from meta_class")
                ' The meta_class query returns class definitions rather than instances, which is
                ' why each result is taken as a ManagementClass.
                Dim mgmtobj As New ManagementObjectSearcher(mgmtScope, wQuery)
                Dim objMIClass As ManagementClass

                For Each objMIClass In mgmtobj.Get
                    .Items.Add(objMIClass("__CLASS").ToString)
                    iCount += 1
                Next
                .EndUpdate()
                lbCls.Text = CStr(iCount) & " classes found."
            Catch e As Exception
                ' EndUpdate is repeated here so the list box redraws even when the query fails
                ' partway through filling it.
                .EndUpdate()
                lbCls.Text = e.Message
            End Try
        End With
    End Sub
    Private Sub lbWMIList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbWMIList.SelectedIndexChanged
        AddClassesToList(CStr(lbWMIList.SelectedItem))
    End Sub

    Private Sub WMIClasses_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim mosSearcher As New ManagementObjectSearcher( _
        "SELECT * FROM Win32_Share")
        Dim moShare As ManagementObject
        ' With no scope given, the searcher uses the default local namespace.
        For Each moShare In mosSearcher.Get()
            MessageBox.Show("Share = " & moShare("Name").ToString)
        Next
    End Sub
End Class
