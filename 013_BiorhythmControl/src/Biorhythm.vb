' Draws a fixed-size chart of three sine curves, with cycles of 23, 28 and 33 days, over the
' fifteen days from a week before to a week after today. Clicking the corner button explains
' today's three values in a message box. Setting Birthdate turns the birth date into a day count
' against the date captured at construction, refills the three point arrays through updateArrays
' and invalidates, so OnPaint only draws precomputed points. The constructor sets the layout
' fields and sizes the arrays before the first updateArrays call, since every point position
' depends on iFromLeft and iFromTop.
Option Strict On
Option Explicit On
Imports System
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing


''' <summary>
''' LicenseManager.Validate in the constructor consults this file-based provider, so keys are
''' checked by BioLicenseProvider.IsKeyValid, not by BioRegistryLicense.
''' </summary>
<LicenseProvider(GetType(BioLicenseProvider))> _
Public Class Biorhythm

    ''' <summary>
    ''' Holds DateTime's default value until Birthdate is set, and idaysAlive stays 0 until then.
    ''' </summary>
    Private dDateOfBirth As System.DateTime
    ''' <summary>
    ''' Captured once in the constructor; the day count, the curves and the message box measure
    ''' against it, while the painted "Today" text reads the clock again.
    ''' </summary>
    Private dToday As System.DateTime
    ''' <summary>
    ''' Fifteen points per curve, with index 7 being today: x = iFromLeft + 15·i, and y = baseline
    ''' minus half the rhythm value.
    ''' </summary>
    Private pPhysical() As PointF
    Private pEmotional() As PointF
    Private pIntellectual() As PointF
    ''' <summary>
    ''' Whole days from birth to dToday, negative for a birth date after it.
    ''' </summary>
    Private idaysAlive As Integer
    Private iFromLeft As Single
    ''' <summary>
    ''' Y of the zero line; the chart box spans 55 pixels above and below it, and ±100 maps to ±50
    ''' pixels.
    ''' </summary>
    Private iFromTop As Single
    ''' <summary>
    ''' Fixed control size, enforced by OnResize and returned by DefaultSize.
    ''' </summary>
    Private sSize As Size
    Private sButtonSize As Size
    ''' <summary>
    ''' The same rectangle is painted in OnPaint and hit-tested in OnMouseDown.
    ''' </summary>
    Private rButtonRectangle As Rectangle
    Private s As String ' simple message
    Private _License As License

    Public Sub New()
        MyBase.New()
        ' No instance is made without a valid licence key.
        _License = LicenseManager.Validate(GetType(Biorhythm), Me)

        'This call is required by the Component Designer.
        InitializeComponent()

        dToday = Date.Today
        ' The labels start 70 pixels above the baseline and the "Today" text ends some 75 below
        ' it; the scale labels start 215 pixels right of the chart.
        iFromLeft = 8
        ' A baseline at 75 puts the legends at y 5 and the date text at y 135, both inside the
        ' 160-pixel height.
        iFromTop = 75
        sSize = New Size(288, 160)
        Me.Size = sSize
        ' The combo button sits in the top right corner.
        sButtonSize = New Size(16, 16)
        ' With a 288-wide control and a 16-wide button, the button's left edge is at x 272.
        rButtonRectangle = New Rectangle(New Point(sSize.Width - sButtonSize.Width, 0), sButtonSize)
        ' One point a day, from seven days back to seven days ahead.
        ReDim pPhysical(14)
        ReDim pEmotional(14)
        ReDim pIntellectual(14)
        ' Runs with idaysAlive still 0, so before Birthdate is set the curves show days −7 to 7
        ' from birth.
        updateArrays()
    End Sub

    ''' <summary>
    ''' Draws only from the precomputed arrays and fixed offsets, so a new birth date shows only
    ''' after updateArrays has run and the control is invalidated.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        MyBase.OnPaint(pe)
        Dim g As Graphics = pe.Graphics

        ' Background Rectangle:
        Dim rChart As Rectangle = New Rectangle(CType(iFromLeft, Integer), CType(iFromTop - 55, Integer), 210, 110)
        ' The box spans y 20 to 130 and x 8 to 218, five pixels beyond the ±50 swing of the
        ' curves.
        g.FillRectangle(Brushes.Bisque, rChart)
        ' Draw the rectangle to the graphics.
        g.DrawRectangle(Pens.Black, rChart)

        ' Bottom Line:
        With g
            ' The baseline at y 75 is the zero value of every rhythm.
            .DrawLine(Pens.Black, iFromLeft, iFromTop, iFromLeft + 210, iFromTop)
            ' Draw Rhythms:
            .DrawCurve(Pens.Red, pEmotional)
            .DrawCurve(Pens.Blue, pPhysical)
            .DrawCurve(Pens.Green, pIntellectual)
        End With
        Dim x As Integer = 0
        ' Draws ticks for x 0 to 13 at 8, 23 … 203; tick 7 lands at 113, the same x as array index
        ' 7, and also gets the full-height today line.
        Do While x <= 13
            g.DrawLine(Pens.Black, x * 15 + iFromLeft, iFromTop - 5, x * 15 + iFromLeft, iFromTop + 5)
            If x = 7 Then
                ' A custom-width pen is created and disposed on each paint.
                Dim pTodayLine As Pen = New Pen(Color.DarkMagenta, 3)
                g.DrawLine(pTodayLine, x * 15 + iFromLeft, iFromTop - 55, x * 15 + iFromLeft, iFromTop + 55)
                pTodayLine.Dispose()
            End If
            x += 1
        Loop
        ' Text:
        Dim s As String = "Today: " & Date.Today.ToLongDateString
        ' Each read of GenericTypographic makes a new StringFormat, so one is kept and disposed.
        Dim sf As StringFormat = StringFormat.GenericTypographic
        ' The measured width is used to centre the text.
        Dim sz As SizeF = g.MeasureString(s, Font, Integer.MaxValue, sf)
        Dim iText As Integer
        iText = CInt(sz.Width)
        ' Centres the date on x 113, the today line; for example, text 120 wide starts at 53.
        g.DrawString(s, Font, Brushes.Black, CType(iFromLeft + 105 - iText / 2, Single), iFromTop + 60)
        ' Scale labels sit 5 pixels right of the chart border, near the heights of +100 (y 25),
        ' zero (y 75) and −100 (y 125).
        g.DrawString("+100", Font, Brushes.Black, iFromLeft + 215, iFromTop - 62)
        g.DrawString("Neutral", Font, Brushes.Black, iFromLeft + 215, iFromTop - 7)
        g.DrawString("-100", Font, Brushes.Black, iFromLeft + 215, iFromTop + 48)
        ' The legends share one row: Emotional left-aligned, Physical centred on today, and
        ' Intellectual right-aligned to the chart edge at 218.
        g.DrawString("Emotional", Font, Brushes.Red, iFromLeft, iFromTop - 70)
        s = "Physical"
        sz = g.MeasureString(s, Font, Integer.MaxValue, sf)
        iText = CInt(sz.Width)
        g.DrawString(s, Font, Brushes.Blue, CType(iFromLeft + 105 - iText / 2, Single), iFromTop - 70)
        s = "Intellectual"
        sz = g.MeasureString(s, Font, Integer.MaxValue, sf)
        iText = CInt(sz.Width)
        g.DrawString(s, Font, Brushes.Green, iFromLeft + 210 - iText, iFromTop - 70)
        ' Draw Button:
        ControlPaint.DrawComboButton(g, rButtonRectangle, ButtonState.Normal)
        ' Disposed after its last use in MeasureString.
        sf.Dispose()
    End Sub
    ''' <summary>
    ''' Setting recomputes the day count against dToday, e.g. born ten days before dToday gives 10,
    ''' then refreshes the points and repaints.
    ''' </summary>
    <Category("Birthday"), Description("Enter the birthday to generate biorythms")> _
    Public Property Birthdate() As DateTime
        Get
            Return dDateOfBirth
        End Get
        Set(ByVal Value As DateTime)
            dDateOfBirth = Value
            idaysAlive = CInt(DateDiff(DateInterval.Day, dDateOfBirth, dToday))
            updateArrays()
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Degrees to radians, e.g. 90 gives about 1.5708; GetValue turns the Decimal result back into
    ''' Double for Math.Sin.
    ''' </summary>
    Private Function DegreeToRadian(ByVal degrees As Decimal) As Decimal
        Return CType(Convert.ToDouble(degrees) * Math.PI / 180, Decimal)
    End Function
    ''' <summary>
    ''' Returns 100·sin(360°·days/Cycle), rounded to a whole number in −100..100; the date argument
    ''' is not used. Example: Cycle 23 and days 6 give 93.9°, sin 0.998, result 100; whole multiples
    ''' of Cycle give 0.
    ''' </summary>
    Private Function GetValue(ByVal daysAliveNow As Integer, ByVal datefor As DateTime, ByVal Cycle As Integer) As Integer
        Return CType(Math.Sin(Convert.ToDouble(DegreeToRadian(CType(daysAliveNow * (360 / Cycle), Decimal)))) * 100, Integer)
    End Function
    ''' <summary>
    ''' Physical, emotional and intellectual use cycles of 23, 28 and 33 days.
    ''' </summary>
    Private Function PhysicalValue(ByVal daysAliveNow As Integer, ByVal datefor As DateTime) As Integer
        Return GetValue(daysAliveNow, datefor, 23)
    End Function
    Private Function EmotionalValue(ByVal daysAliveNow As Integer, ByVal datefor As DateTime) As Integer
        Return GetValue(daysAliveNow, datefor, 28)
    End Function
    Private Function IntellectualValue(ByVal daysAliveNow As Integer, ByVal datefor As DateTime) As Integer
        Return GetValue(daysAliveNow, datefor, 33)
    End Function
    ''' <summary>
    ''' Walks from seven days before dToday to seven days after it, so index i holds day idaysAlive
    ''' − 7 + i; dNow advances in step but the value functions ignore it.
    ''' </summary>
    Private Sub updateArrays()
        ' Create time span
        Dim span As New TimeSpan(7, 0, 0, 0)

        ' Past seven days
        Dim dNow As DateTime = dToday.Subtract(span)
        ' Day count for index 0; with idaysAlive 10, the points cover days 3 to 17.
        Dim dNowAliveDays As Integer = idaysAlive - 7
        For i As Integer = 0 To 14
            Dim Qsin As Integer


            ' Physical: 
            ' Get the values for today:
            Qsin = PhysicalValue(dNowAliveDays, dNow)
            ' Adjust for 100 to be equal to 50 pixels 
            pPhysical(i) = New PointF(iFromLeft + (i * 15), CSng(iFromTop - Qsin * 0.5))

            ' Emotional:
            Qsin = EmotionalValue(dNowAliveDays, dNow)
            ' Adjust for 100 to be equal to 50 pixels 
            pEmotional(i) = New PointF(iFromLeft + (i * 15), CSng(iFromTop - Qsin * 0.5))

            ' Intellectual:
            Qsin = IntellectualValue(dNowAliveDays, dNow)
            ' Adjust for 100 to be equal to 50 pixels 
            pIntellectual(i) = New PointF(iFromLeft + (i * 15), CSng(iFromTop - Qsin * 0.5))
            dNowAliveDays += 1
            ' Add one day
            dNow = dNow.AddDays(1)

        Next
    End Sub
    ''' <summary>
    ''' Forces the width and height back to sSize after any resize, so the fixed-pixel layout in
    ''' OnPaint always fits; Invalidate repaints the whole surface.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        Me.Width = sSize.Width
        Me.Height = sSize.Height
        Invalidate()
        MyBase.OnResize(e)
    End Sub
    ''' <summary>
    ''' Acts only on presses inside the combo button: it draws the button pushed, shows a reading
    ''' for each rhythm and, after the modal box closes, draws the button normal again.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If rButtonRectangle.Contains(e.X, e.Y) Then
            ' Draws directly on the control outside OnPaint; this Graphics is disposed at the end
            ' of the branch.
            Dim g As Graphics = CreateGraphics()
            ControlPaint.DrawComboButton(g, rButtonRectangle, ButtonState.Pushed)
            ' Uses idaysAlive itself, the same day as the plotted index 7.
            Dim ipEmotional As Integer = EmotionalValue(idaysAlive, dToday)
            Dim ipPhysical As Integer = PhysicalValue(idaysAlive, dToday)
            Dim ipIntellectual As Integer = IntellectualValue(idaysAlive, dToday)
            Dim s1 As String
            Dim s2 As String
            Dim s3 As String
            Dim sAll As String
            s1 = "Emotional: " & ipEmotional.ToString & "  The emotional rhythm cycle lasts for 28 days and determine your moods, optimisms, cheerfulness, creativity, well-being and your emotional sensitivity."
            ' Bands run −100..−50 very negative, −49..−1 negative, 0 critical, and 1..50 positive,
            ' with Case Else, given GetValue's range, covering 51..100; e.g. 50 is positive and 51
            ' very positive.
            Select Case ipEmotional
                Case -100 To -50
                    s1 = s1 & " You are in a very negative phase and inclined to be withdrawn and less cooperative. You may also be very irritated and negative about those things that occur in your everyday life."
                Case -49 To -1
                    s1 = s1 & " You are in a negative phase and can be slightly inclined to be withdrawn, less cooperative, also can be irritated and negative about everyday things."
                Case 0
                    s1 = s1 & " Today is a transition from one phase to the other is called a critical day because it is then that we are most prone to accident, instability and error. "
                    s1 = s1 & " This period may last for up to 48 hours, so it is important to be aware of when these critical days are going to occur so that you can plan ahead and effectively make an adjustment. "
                Case 1 To 50
                    s1 = s1 & " You are in a positive phase and inclined to be outgoing and cooperative."
                Case Else
                    s1 = s1 & " You are in a very positive phase and at your emotional peak. You will be inclined to be very outgoing and cooperative. Little things will not bother you."
            End Select
            s2 = "Physical: " & ipPhysical.ToString & "  The physical rhythm cycle is the shortest with a duration of 23 days, it is responsible for strength, stamina, drive, confidence, energy, aggressiveness and courage."
            Select Case ipPhysical
                Case -100 To -50
                    s2 = s2 & " You are in a very negative phase and might not feel physically fit to work on projects requiring physical strength and endurance."
                Case -49 To -1
                    s2 = s2 & " You are in a negative phase and might not feel physically fit to work on projects requiring physical strength and endurance."
                Case 0
                    s2 = s2 & " Today is a transition from one phase to the other is called a critical day because it is then that we are most prone to accident, instability and error. "
                    s2 = s2 & " This period may last for up to 48 hours, so it is important to be aware of when these critical days are going to occur so that you can plan ahead and effectively make an adjustment. "
                Case 1 To 50
                    s2 = s2 & " You are in a positive phase and will feel physically fit to work on projects requiring physical strength and endurance."
                Case Else
                    s2 = s2 & " You are in a very positive phase and at your physical peak. You will feel very physically fit to work on projects requiring physical strength and endurance."
            End Select
            s3 = "Intellectual: " & ipIntellectual.ToString & "  The intellectual is the longest rhythm cycle, lasting 33 days and it influence your powers of reason, perception, acuity, judgement, decision-making and common sense. "
            Select Case ipIntellectual
                Case -100 To -50
                    s3 = s3 & " You are in a very negative phase and might not be able to focus or hold attention on major projects requiring mental sharpness."
                Case -49 To -1
                    s3 = s3 & " You are in a negative phase and might not have a small problem being able to focus or hold attention on major projects requiring mental sharpness."
                Case 0
                    s3 = s3 & " Today is a transition from one phase to the other is called a critical day because it is then that we are most prone to accident, instability and error. "
                    s3 = s3 & " This period may last for up to 48 hours, so it is important to be aware of when these critical days are going to occur so that you can plan ahead and effectively make an adjustment. "
                Case 1 To 50
                    s3 = s3 & " You are in a positive phase and should be able to focus or hold attention on major projects requiring mental sharpness."
                Case Else
                    s3 = s3 & " You are in a very positive phase and at your intellectual peak. This is the time to take on projects requiring mental sharpness and clear thinking."
            End Select
            ' Blank lines separate the three readings, and the lived-day count comes last.
            sAll = s1 & vbCrLf & vbCrLf & s2 & vbCrLf & vbCrLf & s3 & vbCrLf & vbCrLf
            sAll = sAll & String.Format("You have lived {0} days", idaysAlive)
            Dim sTitle As String = dToday.ToLongDateString & "    Born: " & dDateOfBirth.ToLongDateString
            MessageBox.Show(sAll, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Restores the normal button look once MessageBox.Show returns.
            ControlPaint.DrawComboButton(g, rButtonRectangle, ButtonState.Normal)
            g.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Returns the same fixed size that OnResize enforces.
    ''' </summary>
    Protected Overrides ReadOnly Property DefaultSize() As System.Drawing.Size
        Get
            Return sSize
        End Get
    End Property
End Class
