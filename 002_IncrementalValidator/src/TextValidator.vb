Imports System.ComponentModel
Imports System.Text.RegularExpressions

''' <summary>
''' Each ProvideProperty name is served by the matching Get and Set pair below.
''' </summary>
<ProvideProperty("ErrorColor", GetType(System.Windows.Forms.Control)), _
ProvideProperty("RequiredField", GetType(System.Windows.Forms.Control)), _
ProvideProperty("RegularExpression", GetType(System.Windows.Forms.Control))> _
Public Class TextValidator
    Inherits System.ComponentModel.Component
    Implements IExtenderProvider

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' Runs the parameterless constructor first so the component is initialized before it joins
        ' the container.
        MyClass.New()
        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base class is disposed whether or not managed resources were released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    '  Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    'handle CanExtend in the Extender Provider Interface
    Public Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
        ' Only TextBox controls are extended; any other control gets no properties and no handler.
        If (TypeOf extendee Is TextBox) Then
            addPropertyValue(CType(extendee, Control))         'create extended properties
            ' The box's back color at the time it is extended is kept as its valid color and
            ' restored after each successful check.
            addPropertyValue(CType(extendee, Control)).validColor = CType(extendee, Control).BackColor
            Return True                     'return true to extend this object
        End If
        Return False                        'return false to not extend this object
    End Function

    'declaration of extended properties for each control
    Friend htTextProps As New Hashtable

    'declare and define enabled property: if set to false, disable extensions
    Private m_isEnabled As Boolean = True

    <CategoryAttribute("Extended Validation"), _
    DescriptionAttribute("Enable validation on all Textbox controls?"), _
    DefaultValue(True)> _
    Property Enabled() As Boolean
        Get
            Return Me.m_isEnabled
        End Get
        Set(ByVal Value As Boolean)
            m_isEnabled = Value
        End Set
    End Property

    'declare and define requiredField property for each textbox control
    <DescriptionAttribute("Is this a required field?"), _
    CategoryAttribute("Extended Validation"), _
    DefaultValue(False)> _
    Function GetRequiredField(ByVal ctrl As Control) As Boolean
        If (htTextProps.Contains(ctrl)) Then
            Return CType(htTextProps(ctrl), TextExtendedProperties).Required
        End If
        Return False
    End Function

    Sub SetRequiredField(ByVal ctrl As Control, ByVal value As Boolean)
        addPropertyValue(ctrl).Required = value
    End Sub

    'declare and define the errorColor property for each textbox control
    <CategoryAttribute("Extended Validation"), _
    DescriptionAttribute("Background color on Invalid entry."), _
    DefaultValue("White")> _
    Function GetErrorColor(ByVal ctrl As Control) As Color
        If (htTextProps.Contains(ctrl)) Then
            ' An entry created without SetErrorColor holds an empty Color, not White.
            Return CType(htTextProps(ctrl), TextExtendedProperties).errColor
        End If
        Return System.Drawing.Color.White
    End Function

    Sub SetErrorColor(ByVal ctrl As Control, ByVal value As Color)
        addPropertyValue(ctrl).errColor = value
    End Sub

    'declare and define the regularExpression property for each textbox control
    <CategoryAttribute("Extended Validation"), _
    DescriptionAttribute("A Validated Entry"), _
    DefaultValue("None")> _
    Function GetRegularExpression(ByVal ctrl As Control) As ValidateStrings
        If (htTextProps.Contains(ctrl)) Then
            Return CType(CType(htTextProps(ctrl), TextExtendedProperties).regularExp, Integer)
        End If
        Return CType(String.Empty, Integer)
    End Function

    Sub SetRegularExpression(ByVal ctrl As Control, ByVal value As ValidateStrings)
        addPropertyValue(ctrl).regularExp = value
    End Sub

    'Private subroutine to add propertyvalue pair to the hash table
    Private Function addPropertyValue(ByVal ctrl As Control) As TextExtendedProperties
        ' Returning the existing entry keeps one entry and one handler per control.
        If (htTextProps.Contains(ctrl)) Then  'ctrl is already in the hash table
            Return CType(htTextProps(ctrl), TextExtendedProperties)
        End If

        'add ctrl as new key with property values
        Dim tempBoxProps As New TextExtendedProperties
        htTextProps.Add(ctrl, tempBoxProps)         'add ctrl to hashTable with tempBoxProps
        ' The handler is attached only when a control's entry is first created, so each control is
        ' validated once per Validating event.
        AddHandler ctrl.Validating, AddressOf tbValidateHandler
        Return tempBoxProps
    End Function

    'handle the validating event
    Private Sub tbValidateHandler(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim TextValidateControl As Control                        'declare textbox control
        Dim errString As String
        ' When disabled, no check runs and the back color is left as it is.
        If (Not m_isEnabled) Then Exit Sub        'do nothing if validation is not enabled
        TextValidateControl = CType(sender, Control)        'set control to the sender
        errString = ValidateProps(TextValidateControl)      'pass to validation routine
        If errString <> String.Empty Then                       'display the error message
            ' Cancelling Validating keeps focus in the box until the entry passes.
            e.Cancel = True
            MessageBox.Show(errString, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    'validate the control based on properties assigned by the user
    Private Function ValidateProps(ByVal ctrl As Control) As String
        Dim ctrlProps As TextExtendedProperties
        ' An entry always exists here, because the handler is attached only alongside one.
        ctrlProps = CType(htTextProps(ctrl), TextExtendedProperties)
        If ctrlProps.Required Then
            ' A required but empty box fails before any pattern check.
            If ctrl.Text.Length < 1 Then
                ctrl.BackColor = ctrlProps.errColor
                Return "This field requires an entry."
            End If
        End If
        'check for a regular expression: if none, return string.empty
        ' The = and <> operators treat a regularExp still Nothing (no pattern set) as empty.
        If ctrlProps.regularExp <> String.Empty Or ctrlProps.regularExp = "None" Then

            ' Each Case is a numeric string because an enum value stored in the String field
            ' becomes its number, so USPhone is "1" through InternetEmail as "5"; None ("0") falls
            ' to Case Else.
            Select Case ctrlProps.regularExp
                'match the regular expression first to the input pattern
                Case CStr(ValidateStrings.USPhone)
                    ' Anchored, so the whole text must be the number: "x555-1234y" fails.
                    Dim phoneObj As New Regex("^((\(\d{3}\) ?)|(\d{3}-))?\d{3}-\d{4}$")
                    Dim phoneMatch As Match = phoneObj.Match(ctrl.Text)
                    If (Not phoneMatch.Success) Then
                        ctrl.BackColor = ctrlProps.errColor
                        Return "This field requires a valid phone number."
                    End If


                Case CStr(ValidateStrings.SocialSecurity)
                    Dim socSecObj As New Regex("^\d{3}-\d{2}-\d{4}$")
                    Dim socSecMatch As Match = socSecObj.Match(ctrl.Text)
                    If (Not socSecMatch.Success) Then
                        ctrl.BackColor = ctrlProps.errColor
                        Return "This field requires a Social Security Number."
                    End If

                Case CStr(ValidateStrings.ZipCode)
                    ' Accepts only five digits with an optional four-digit suffix, for example
                    ' "12345" or "12345-6789".
                    Dim zipObj As New Regex("^\d{5}(-\d{4})?$")
                    Dim zipMatch As Match = zipObj.Match(ctrl.Text)
                    If (Not zipMatch.Success) Then
                        ctrl.BackColor = ctrlProps.errColor
                        Return "This field requires a valid Zip Code."
                    End If

                Case CStr(ValidateStrings.URL)
                    Dim urlObj As New Regex("http://([\w-]+\.)+[\w-]+(/[\w-./?%&=]*)?")
                    Dim urlMatch As Match = urlObj.Match(ctrl.Text)
                    If (Not urlMatch.Success) Then
                        ctrl.BackColor = ctrlProps.errColor
                        Return "This field requires a valid Web Address."
                    End If

                Case CStr(ValidateStrings.InternetEmail)
                    Dim eMailObj As New Regex("\w+([-+.]\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*")
                    Dim eMailMatch As Match = eMailObj.Match(ctrl.Text)
                    If (Not eMailMatch.Success) Then
                        ctrl.BackColor = ctrlProps.errColor
                        Return "This field requires a valid email address."
                    End If

                Case Else                                           'No regular expression passes ValidateProps
            End Select
        End If
        'Entry validates if required is false or if string matches regex
        ctrl.BackColor = ctrlProps.validColor
        Return String.Empty
    End Function
End Class

''' <summary>
''' Per-control settings; regularExp stays Nothing until a pattern is set.
''' </summary>
Friend Class TextExtendedProperties
    Public Required As Boolean

    Public errColor As Color
    Public validColor As Color

    Public regularExp As String

    Public Sub New()

    End Sub

End Class

Public Enum ValidateStrings
    None
    USPhone
    SocialSecurity
    ZipCode
    URL
    InternetEmail
End Enum
