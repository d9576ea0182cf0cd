' Computes three sine-wave scores from the number of days between a fixed birth date and today,
' and lists them on a mobile form. The fields are set when each page instance is created, so the
' day count is current for every request. Form2's PreRender handler passes that count to the three
' cycle functions and then adds the average to the list as a score out of 10.
Imports System.Web.UI.MobileControls

Public Class MobileWebForm1
    Inherits System.Web.UI.MobileControls.MobilePage


    Dim dDateOfBirth As Date = CDate("10/24/80")
    Dim dToday As Date = Date.Parse(Now.Date.ToShortDateString)
    ''' <summary>
    ''' Counts whole days, since both dates are at midnight.
    ''' </summary>
    Dim idaysAlive As Integer = DateDiff(DateInterval.Day, dDateOfBirth, dToday)

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here

    End Sub

    Private Sub Form2_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Form2.Activate

    End Sub

    Private Function DegreeToRadian(ByVal degrees As Decimal) As Decimal
        Return (degrees * Math.PI / 180)
    End Function

    ''' <summary>
    ''' Maps the day count to an angle of days × 360 / Cycle degrees. The sine is scaled to
    ''' −100..100 and rounded to Integer on return. For example, 7 days in a 28-day cycle gives 90°
    ''' and a value of 100.
    ''' </summary>
    Private Function GetValue(ByVal daysAliveNow As Integer, ByVal datefor As Date, ByVal Cycle As Integer) As Integer
        Dim tValue As Double = Math.Sin(DegreeToRadian(daysAliveNow * (360 / Cycle)))
        Return (tValue * 100)
    End Function

    Private Function PhysicalValue(ByVal daysAliveNow As Integer, ByVal datefor As Date) As Integer
        Return GetValue(daysAliveNow, datefor, 23)
    End Function

    Private Function EmotionalValue(ByVal daysAliveNow As Integer, ByVal datefor As Date) As Integer
        Return GetValue(daysAliveNow, datefor, 28)
    End Function
    Private Function IntellectualValue(ByVal daysAliveNow As Integer, ByVal datefor As Date) As Integer
        Return GetValue(daysAliveNow, datefor, 33)
    End Function

    Private Sub Form2_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Form2.PreRender

        Dim P As Integer = PhysicalValue(idaysAlive, Today)
        Dim Emo As Integer = EmotionalValue(idaysAlive, Today)
        Dim I As Integer = IntellectualValue(idaysAlive, Today)


        ' With this format, positive values print plainly, negatives print in parentheses (−42
        ' shows as "(42)"), and zero prints as "Zero".
        List1.Items.Add("Emotional: " & Emo.ToString("#0;(#0);Zero"))
        List1.Items.Add("Physical: " & P.ToString)
        List1.Items.Add("Intellectual: " & I.ToString)

        Dim Total As Double = (Emo + P + I)
        ' Averages the three values and scales to tenths, rounding up. For example, 50 + 20 + 10 =
        ' 80, and 80 / 30 ≈ 2.67 gives 3, within a range of −10 to 10.
        Total = Math.Ceiling(Total / 3 / 10)
        List1.Items.Add("Today: " & Total.ToString & " of 10")
    End Sub

End Class
