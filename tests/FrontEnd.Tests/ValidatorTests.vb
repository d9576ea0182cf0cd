Imports System.ComponentModel
Imports System.Reflection
Imports IncrementalValidator

''' <summary>
''' TextValidator as the example form sets it up; Validating is raised as a focus change raises it.
''' </summary>
Public Class ValidatorTests

    ''' <summary>Returns whether Validating was cancelled.</summary>
    Private Shared Function Validate(ByVal box As Control) As Boolean
        ' A new CancelEventArgs starts with Cancel False, so True comes back only if a Validating
        ' handler cancelled.
        Dim e As New CancelEventArgs()
        ' OnValidating is protected on Control; invoking it by reflection raises Validating
        ' without moving focus.
        GetType(Control).GetMethod("OnValidating", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {e})
        Return e.Cancel
    End Function

    Private Shared Function Validator(ByVal f As Form) As TextValidator
        ' The form keeps its TextValidator in a non-public instance property, so it is read by
        ' reflection.
        Return CType(f.GetType().GetProperty("TextValidator1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), TextValidator)
    End Function

    <Fact>
    Public Sub ARequiredEmptyBoxFailsInTheErrorColourAndAValidEntryRestoresItsColour()
        Using closer As New MessageBoxCloser(), f = WindowsTests.Shown(New ValidatorExample.Form1())
            Dim name = f.Controls("txtName")
            ' The box's own colour is kept to check that a valid entry puts it back.
            Dim own = name.BackColor
            ' An empty required box must cancel, turn LightPink and show exactly one message with
            ' the required-field text.
            Assert.True(Validate(name))
            Assert.Equal(Color.LightPink, name.BackColor)
            Assert.Equal({"This field requires an entry."}, closer.Texts)
            name.Text = "Ann"
            Assert.False(Validate(name))
            Assert.Equal(own, name.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub ABoxGivenNoPatternPassesOnceItHoldsText()
        Using closer As New MessageBoxCloser(), f = WindowsTests.Shown(New ValidatorExample.Form1())
            ' A box added at run time with only SetRequiredField and no pattern must pass without
            ' any message once it holds text.
            Dim box As New TextBox()
            f.Controls.Add(box)
            Validator(f).SetRequiredField(box, True)
            box.Text = "Ann"
            Assert.False(Validate(box))
            Assert.Empty(closer.Texts)
        End Using
    End Sub

    ''' <summary>
    ''' Each row puts one pattern on txtPhone: the bad value must cancel with one message, and the
    ''' good value must then pass without adding a second.
    ''' </summary>
    <Theory>
    <InlineData(ValidateStrings.USPhone, "(555) 555-0123", "555-01")>
    <InlineData(ValidateStrings.SocialSecurity, "123-45-6789", "123456789")>
    <InlineData(ValidateStrings.ZipCode, "12345-6789", "1234")>
    <InlineData(ValidateStrings.URL, "http://www.example.com/a?b=c", "www example com")>
    <InlineData(ValidateStrings.InternetEmail, "ann@example.com", "ann at example")>
    Public Sub EachPatternAcceptsAMatchAndRefusesAnythingElse(ByVal pattern As ValidateStrings, ByVal good As String, ByVal bad As String)
        Using closer As New MessageBoxCloser(), f = WindowsTests.Shown(New ValidatorExample.Form1())
            Dim box = f.Controls("txtPhone")
            Validator(f).SetRegularExpression(box, pattern)
            box.Text = bad
            Assert.True(Validate(box))
            Assert.Equal(1, closer.Texts.Count)
            box.Text = good
            Assert.False(Validate(box))
            Assert.Equal(1, closer.Texts.Count)
        End Using
    End Sub

    <Fact>
    Public Sub NothingIsCheckedWhenDisabled()
        Using closer As New MessageBoxCloser(), f = WindowsTests.Shown(New ValidatorExample.Form1())
            ' With the validator disabled, neither the empty required name nor the bad address may
            ' cancel or show a message.
            Validator(f).Enabled = False
            f.Controls("txtEmail").Text = "not an address"
            Assert.False(Validate(f.Controls("txtName")))
            Assert.False(Validate(f.Controls("txtEmail")))
            Assert.Empty(closer.Texts)
        End Using
    End Sub

End Class
