' STAND-IN: a small replacement for System.Web.Mobile (ASP.NET mobile controls), whose Mono
' assembly holds no types. Only what 016 MobileBiorhythm and its page use is here, rendered as
' plain HTML. Its own assembly name (SystemWebMobileStandIn) keeps Mono's empty System.Web.Mobile
' from being the one loaded.
Imports System.Collections.Generic
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace System.Web.UI.MobileControls

    ''' <summary>
    ''' A page of Forms that shows one of them, the active form: the first by default, or the one a
    ''' Link to "#FormId" names.
    ''' </summary>
    Public Class MobilePage
        Inherits Page

        Friend Const ActiveFormKey As String = "__ActiveForm"
        Private fActive As Form

        Public Property ActiveForm() As Form
            Get
                Return fActive
            End Get
            Set(ByVal Value As Form)
                fActive = Value
                For Each f As Form In Forms(Me)
                    f.Visible = f Is Value
                Next
                Value.RaiseActivate()
            End Set
        End Property

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            Dim all As List(Of Form) = Forms(Me)
            Dim wanted As String = Request.QueryString(ActiveFormKey)
            Dim f As Form = all.Find(Function(x) x.ID = wanted)
            If all.Count > 0 Then ActiveForm = If(f, all(0))
            MyBase.OnLoad(e)
        End Sub

        Private Shared Function Forms(ByVal parent As Control) As List(Of Form)
            Dim all As New List(Of Form)
            For Each c As Control In parent.Controls
                If TypeOf c Is Form Then all.Add(CType(c, Form)) Else all.AddRange(Forms(c))
            Next
            Return all
        End Function
    End Class

    ''' <summary>
    ''' A server form; only the page's active form is shown.
    ''' </summary>
    Public Class Form
        Inherits System.Web.UI.HtmlControls.HtmlForm

        Public Event Activate As EventHandler

        Friend Sub RaiseActivate()
            RaiseEvent Activate(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class Label
        Inherits System.Web.UI.WebControls.Label
    End Class

    Public Class TextBox
        Inherits System.Web.UI.WebControls.TextBox
    End Class

    ''' <summary>
    ''' A link; a NavigateUrl of "#FormId" shows that form of this page.
    ''' </summary>
    Public Class Link
        Inherits HyperLink

        Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
            Dim sUrl As String = NavigateUrl
            If sUrl.StartsWith("#") Then
                NavigateUrl = Page.Request.Path & "?" & MobilePage.ActiveFormKey & "=" & HttpUtility.UrlEncode(sUrl.Substring(1))
            End If
            MyBase.AddAttributesToRender(writer)
            NavigateUrl = sUrl
        End Sub
    End Class

    ''' <summary>
    ''' A list of text items, one per line.
    ''' </summary>
    Public Class List
        Inherits WebControl

        Private ReadOnly lcItems As New ListItemCollection

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Ul)
        End Sub

        Public ReadOnly Property Items() As ListItemCollection
            Get
                Return lcItems
            End Get
        End Property

        Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
            For Each item As ListItem In lcItems
                writer.RenderBeginTag(HtmlTextWriterTag.Li)
                writer.WriteEncodedText(item.Text)
                writer.RenderEndTag()
            Next
        End Sub
    End Class

End Namespace
