' An ASP.NET web control that counts page views in an XML file next to the page and renders the
' count and last access time as one table row. On Init it resolves the file path and, under a lock
' shared by every instance, loads the stored values or creates the file. After drawing, Render
' reloads the file under the same lock, adds one, stamps the time and rewrites it. The two fields
' iCounter and dLastAccess carry values between these steps. A designer class shows a placeholder
' and hides inherited styling properties.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.Design
Imports System.Xml
Imports System.IO

<ToolboxData("<{0}:PageCounter runat=server></{0}:PageCounter>"), _
 DefaultProperty("Text"), _
 Designer(GetType(CustomControlDesigner))> _
Public Class PageCounter
    Inherits WebControl
    Private _text As String = "Contact us at widgetworks.example"
    Private iCounter As Integer
    Private dLastAccess As Date
    Private sfilename As String
    ''' <summary>
    ''' Taken around each read and write of the counter file, which every request shares.
    ''' </summary>
    Private Shared ReadOnly fileLock As New Object

 
    <Bindable(True), Category("Appearance"), DefaultValue("")> _
    Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal Value As String)
            _text = Value
        End Set
    End Property
 
    Protected Overrides Sub Render(ByVal output As HtmlTextWriter)
        ' Under a culture that groups with commas, 1234 becomes "1,234" and 0 becomes "0".
        Dim sCounter As String = Format(iCounter, "##,##0")

        With output
            .RenderBeginTag(HtmlTextWriterTag.Table)
                ' Queued attributes attach to the next tag opened, so this one goes on the row,
                ' not the table.
                .AddAttribute(HtmlTextWriterAttribute.Cols, "3")
            .RenderBeginTag(HtmlTextWriterTag.Tr)
                ' The writer clears queued attributes after each begin tag, so each pair of calls
                ' styles only the cell that follows.
                .AddAttribute(HtmlTextWriterAttribute.Bgcolor, "white")
                .AddStyleAttribute(HtmlTextWriterStyle.Color, "black")
                .RenderBeginTag(HtmlTextWriterTag.Td)
                    .Write("This page has been accessed ")
                .RenderEndTag()
                .AddAttribute(HtmlTextWriterAttribute.Bgcolor, "black")
                .AddStyleAttribute(HtmlTextWriterStyle.Color, "yellow")
                .RenderBeginTag(HtmlTextWriterTag.Td)
                    .Write("<B>" & sCounter & "</B>")
                .RenderEndTag()
                .AddAttribute(HtmlTextWriterAttribute.Bgcolor, "white")
                .AddStyleAttribute(HtmlTextWriterStyle.Color, "black")
                .RenderBeginTag(HtmlTextWriterTag.Td)
                    .Write(" times. Last access: ")
                .RenderEndTag()
                .AddAttribute(HtmlTextWriterAttribute.Bgcolor, "black")
                .AddStyleAttribute(HtmlTextWriterStyle.Color, "yellow")
                .RenderBeginTag(HtmlTextWriterTag.Td)
                    ' The date is turned into text with the current culture and the suffix is
                    ' appended as is, with no time zone conversion.
                    .Write(dLastAccess & " C.S.T.")
                .RenderEndTag()
            ' Closes the row, then the table.
            .RenderEndTag()
            .RenderEndTag()
        End With
        ' Incrementing after drawing means the page shows this view's number while the file keeps
        ' the next one. On the first view, the init step writes 1 and this page shows 1. The file
        ' then holds 2. The count is read again under the lock, so a hit that another request
        ' stored since the init step is kept.
        SyncLock fileLock
            updateCounter()
            iCounter = iCounter + 1
            dLastAccess = Now
            writeXMLFile()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Callers hold fileLock, so a missing file is created only once and a reader never sees a
    ''' half-written file.
    ''' </summary>
    Private Sub updateCounter()
        If Not System.IO.File.Exists(sfilename) Then
            '' First time, so initialise the counter at 1 and the current
            '' date/time, then write the XML file.
            iCounter = 1
            dLastAccess = Now
            writeXMLFile()
        Else
            readXMLFile()
        End If
    End Sub 

    Private Sub writeXMLFile()
        ' The file is rebuilt whole each time, holding one Stats element with a Hits child and a
        ' Last child.
        If System.IO.File.Exists(sfilename) Then System.IO.File.Delete(sfilename)
        Dim oNew As New XmlTextWriter(sfilename, System.Text.Encoding.UTF8)

        With oNew
            .WriteStartDocument()
            .WriteComment("Custom ASP Page Counter Control")
            .WriteStartElement("Stats")
            .WriteElementString("Hits", CStr(iCounter))
            ' CStr formats by culture and readXMLFile parses with CDate, so both must run under
            ' matching culture settings.
            .WriteElementString("Last", CStr(dLastAccess))
            .WriteEndElement()
            .Close()
        End With
    End Sub

    ''' <summary>
    ''' Scans nodes until the Hits element. ReadString takes its text and stops on its end tag, then
    ''' Read moves to Last. This depends on Last following Hits with no whitespace between, as
    ''' writeXMLFile writes it. Close ends the loop because Read then returns False.
    ''' </summary>
    Private Sub readXMLFile()
        Using oRead As New XmlTextReader(sfilename)
            With oRead
                Do While .Read
                    If .Name = "Hits" Then
                        iCounter = CInt(.ReadString)
                        .Read()
                        dLastAccess = CDate(.ReadString)
                        .Close()
                    End If
                Loop
            End With
        End Using
    End Sub

    Private Sub PageCounter_Init(ByVal sender As Object, _
              ByVal e As System.EventArgs) Handles MyBase.Init
        ' MapPath resolves against the requesting page's folder, so pages in different folders
        ' keep separate counts.
        sfilename = Page.Server.MapPath("./pagecounter.xml")
        SyncLock fileLock
            updateCounter()
        End SyncLock
    End Sub
End Class


Public Class CustomControlDesigner
    Inherits ControlDesigner

    Public Overrides Function GetDesignTimeHtml() As String
        ' The designer shows a placeholder box instead of calling Render.
        Return GetEmptyDesignTimeHtml()
    End Function

    Protected Overrides Sub PostFilterProperties( _
    ByVal properties As System.Collections.IDictionary)
        ' Render writes its own tags and colours without calling the base rendering, so these
        ' inherited style settings would not change the output. Removing them hides them from the
        ' property grid.
        properties.Remove("BackColor")
        properties.Remove("BorderColor")
        properties.Remove("BorderStyle")
        properties.Remove("BorderWidth")
        properties.Remove("CssClass")
        properties.Remove("Font")
        properties.Remove("ForeColor")
        properties.Remove("DataBindings")
        properties.Remove("Height")
        properties.Remove("Width")
        properties.Remove("EnableViewState")
        properties.Remove("AccessKey")

    End Sub
End Class
