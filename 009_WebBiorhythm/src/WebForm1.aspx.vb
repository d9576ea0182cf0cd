Imports System.Drawing

''' <summary>
''' Each request gets a new page instance, so these fields start empty on every postback.
''' Button1_Click recomputes all of them before drawing.
''' </summary>
Public Class WebForm1
    Inherits System.Web.UI.Page


#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents DropDownList1 As System.Web.UI.WebControls.DropDownList
    Protected WithEvents Calendar1 As System.Web.UI.WebControls.Calendar
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button
    Protected WithEvents Image1 As System.Web.UI.WebControls.Image
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents TextBox1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    'Declare our variables
    Dim dDateOfBirth As DateTime, dToday As DateTime = Today
    ''' <summary>
    ''' One point per day over a 15-day window. Index 7 is today, and updateArrays fills indices 0
    ''' to 14.
    ''' </summary>
    Dim pPhysical(14), pEmotional(14), pIntellectual(14) As PointF
    Dim idaysAlive As Integer
    ''' <summary>
    ''' Left edge and zero line of the chart: the labels 70 pixels above the line, the "Today" text
    ''' 60 below it and the scale 215 to the right all fall inside the 300x175 image.
    ''' </summary>
    Dim sFromLeft As Single = 20, sFromTop As Single = 80
    Dim sSize As Size
    ''' <summary>
    ''' Image numbers come from Page.Cache, which is shared by every visitor to the application, so
    ''' each is taken and saved under imageLock.
    ''' </summary>
    Dim iImageNumber As Integer
    Private Shared ReadOnly imageLock As New Object

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        'Populate the drop down list with the years we want to allow the user to be born in.

        If Not Page.IsPostBack Then
            updateDropdown()
            Calendar1.TodaysDate = Today
            Calendar1.SelectedDate = Today
            ' The shared counter starts at 0 once; a later visitor's first view leaves it alone, so
            ' no one overwrites another visitor's chart file.
            If Page.Cache.Item("iImageNumber") Is Nothing Then Page.Cache.Item("iImageNumber") = 0
        End If

        ' Results are hidden on every request and only Button1_Click shows them again, so changing
        ' the year or date leaves no chart from an earlier date on screen.
        Image1.Visible = False
        Label1.Visible = False
        TextBox1.Visible = False

    End Sub

    ''' <summary>
    ''' Draws the chart into a 300x175 image, saves it as a file under the site and points Image1 at
    ''' it. updateArrays must run first, or the curves drawn will be stale.
    ''' </summary>
    Private Sub buildBitmap()
        Dim iBitmap As Bitmap
        Dim sImageFile As string
        iBitmap = New Bitmap(300, 175, Imaging.PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(iBitmap)
        Dim iTextWidth As Integer
        Dim sText As String
        Dim sSize As SizeF

        'Size our image
        Dim srcRect As Rectangle = New Rectangle(0, 0, 600, 200)

        'Fill the entire image with white
        g.FillRectangle(Brushes.White, srcRect)

        'Draw a bisque background for the chart
        srcRect = New Rectangle(sFromLeft, sFromTop - 55, 210, 110)
        ' The box is 210 wide (14 steps of 15 pixels) and 110 high (±55). A ±100 value is scaled
        ' by 0.5 to ±50, which leaves 5 pixels of margin.
        g.FillRectangle(Brushes.Bisque, srcRect)

        'Draw a border around the chart
        g.DrawRectangle(Pens.Black, srcRect)

        'Draw the graph
        With g
            'Draw the horizontal rule on the zero line (this is represented by the "critical day")
            .DrawLine(Pens.Black, sFromLeft, sFromTop, sFromLeft + 210, sFromTop)

            ' Draw the three curves

            .DrawCurve(Pens.Red, pEmotional)
            ' Curves are drawn in this order, so where they cross the later colour lies on top.
            .DrawCurve(Pens.Blue, pPhysical)
            .DrawCurve(Pens.Green, pIntellectual)

        End With


        Dim i As Integer
        'Draw the "day" indicators, with today highlighted.
        For i = 0 To 13
            'Small little vertical rule
            g.DrawLine(Pens.Black, i * 15 + sFromLeft, sFromTop - 5, i * 15 + sFromLeft, sFromTop + 5)
            ' Tick 7 is at sFromLeft + 105, the middle of the box and the same x as point 7
            ' (today) in each curve array.
            If i = 7 Then
                'Big fat "today" vertical rule
                Dim p As New Pen(Color.DarkMagenta, 3)
                g.DrawLine(p, i * 15 + sFromLeft, sFromTop - 55, i * 15 + sFromLeft, sFromTop + 55)
                ' Only pens created here are disposed. The shared Pens and Brushes instances must
                ' not be.
                p.Dispose()
            End If
        Next i

        Dim font As New Font("Arial", 10)
        ' Each read of GenericTypographic makes a new StringFormat, so one is kept and disposed.
        Dim sf As StringFormat = StringFormat.GenericTypographic

        'Draw "Today" text just under the chart. (In the middle, and centered)
        sText = "Today: " & DateTime.Today.ToLongDateString
        ' Passing Integer.MaxValue as the width keeps the text on one line, and GenericTypographic
        ' leaves out padding so the width centres exactly. For example, a 180-pixel-wide text
        ' starts at sFromLeft + 15.
        sSize = g.MeasureString(sText, font, Integer.MaxValue, sf)
        iTextWidth = sSize.Width
        g.DrawString(sText, font, Brushes.Black, CSng(sFromLeft + 105 - (iTextWidth / 2)), sFromTop + 60)

        'Draw the scale to the right (all left aligned)
        g.DrawString("+100", font, Brushes.Black, sFromLeft + 215, sFromTop - 62)
        ' These y offsets are 7 pixels above the +55, 0 and -55 lines, which puts each 10-point
        ' label about level with its line.
        g.DrawString("Neutral", font, Brushes.Black, sFromLeft + 215, sFromTop - 7)
        g.DrawString("-100", font, Brushes.Black, sFromLeft + 215, sFromTop + 48)

        'Draw the three curve labels above the chart
        'first on the left
        g.DrawString("Emotional", font, Brushes.Red, sFromLeft, sFromTop - 70)

        'Second one centered
        sText = "Physical"
        sSize = g.MeasureString(sText, font, Integer.MaxValue, sf)
        iTextWidth = sSize.Width
        g.DrawString(sText, font, Brushes.Blue, CSng(sFromLeft + 105 - (iTextWidth / 2)), sFromTop - 70)

        'Third on the right
        sText = "Intellectual"
        sSize = g.MeasureString(sText, font, Integer.MaxValue, sf)
        iTextWidth = sSize.Width
        ' The text ends at the box's right edge, sFromLeft + 210.
        g.DrawString(sText, font, Brushes.Green, sFromLeft + 210 - iTextWidth, sFromTop - 70)

        'Save our chart in the WWWroot
        SyncLock imageLock
            iImageNumber = CInt(Page.Cache.Item("iImageNumber"))
            ' The leading slash resolves from the site root, so the images folder must exist there
            ' and the worker process must be able to write to it.
            sImageFile = Server.MapPath("/webbiorhythm/images/biorhythm" & iImageNumber & ".bmp")
            If System.IO.File.Exists(sImageFile) = True Then
                System.IO.File.Delete(sImageFile)
            End If

            iBitmap.Save(sImageFile)
            Dim sImagePath As String = "\WebBiorhythm\Images\biorhythm" & iImageNumber & ".bmp"
            Image1.ImageUrl = sImagePath
            ' The counter moves on after each save, so consecutive charts get different file names
            ' and URLs.
            iImageNumber = iImageNumber + 1
            Page.Cache.Item("iImageNumber") = iImageNumber
        End SyncLock

        sf.Dispose()
        font.Dispose()
        iBitmap.Dispose()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' For example, 90 degrees gives about 1.5708. The Double result is returned as Decimal, and
    ''' GetValue converts it back.
    ''' </summary>
    Private Function DegreeToRadian(ByVal degrees As Decimal) As Decimal
        Return (Convert.ToDouble(degrees) * Math.PI / 180)
    End Function

    ''' <summary>
    ''' Scales the sine of the position in the cycle to -100..100, and the conversion to Integer
    ''' rounds it. For example, Cycle 23 on day 6 gives 93.91 degrees, sin 0.9977, result 100. Day 0
    ''' gives 0, and negative days give mirrored values. Cycle must not be zero; callers pass only
    ''' 23, 28 or 33.
    ''' </summary>
    Private Function GetValue(ByVal daysAliveNow As Integer, ByVal datefor As DateTime, ByVal Cycle As Integer) As Integer
        Return (Math.Sin(Convert.ToDouble(DegreeToRadian(daysAliveNow * (360 / Cycle)))) * 100)
    End Function

    ''' <summary>
    ''' The 23-day period is 0 on day 0 and every 11.5 days after, and peaks near day 5.75.
    ''' </summary>
    Private Function PhysicalValue(ByVal daysAliveNow As Integer, ByVal datefor As DateTime) As Integer
        'Returns the physicalfor a given day
        Return GetValue(daysAliveNow, datefor, 23)
    End Function

    ''' <summary>
    ''' The 28-day period peaks at 100 on day 7 and is 0 again on day 14.
    ''' </summary>
    Private Function EmotionalValue(ByVal daysAliveNow As Integer, ByVal datefor As DateTime) As Integer
        'Returns the emotionalness for a given day
        Return GetValue(daysAliveNow, datefor, 28)
    End Function

    ''' <summary>
    ''' The 33-day period peaks near day 8.25.
    ''' </summary>
    Private Function IntellectualValue(ByVal daysAliveNow As Integer, ByVal datefor As DateTime) As Integer
        'Returns the Intellectual value for a given date
        Return GetValue(daysAliveNow, datefor, 33)
    End Function

    ''' <summary>
    ''' Fills 15 points running from 7 days before today to 7 days after. x steps by 15 pixels, and
    ''' y = sFromTop - value * 0.5. For example, a value of 60 sits 30 pixels above the zero line.
    ''' </summary>
    Private Sub updateArrays()
        Dim x As Integer
        Dim iPhysical, iEmotional, iIntellectual As Integer
        Dim iDayCounter As Integer
        Dim dtcounter As DateTime
        Dim interval As New TimeSpan(7, 0, 0, 0)

        dtcounter = dToday.Subtract(interval)
        ' The day count and date move together, so point x uses day idaysAlive - 7 + x.
        iDayCounter = idaysAlive - 7

        For x = 0 To 14
            'Update our arrays
            iPhysical = PhysicalValue(iDayCounter, dtcounter)
            pPhysical(x) = New PointF(sFromLeft + (x * 15), sFromTop - (iPhysical * 0.5))

            iEmotional = EmotionalValue(iDayCounter, dtcounter)
            pEmotional(x) = New PointF(sFromLeft + (x * 15), sFromTop - (iEmotional * 0.5))

            iIntellectual = IntellectualValue(iDayCounter, dtcounter)
            pIntellectual(x) = New PointF(sFromLeft + (x * 15), sFromTop - (iIntellectual * 0.5))
            iDayCounter = iDayCounter + 1
            dtcounter = dtcounter.AddDays(1)
        Next x
    End Sub

    ''' <summary>
    ''' The first entry is a non-numeric prompt, which the selection handler skips through
    ''' IsNumeric. The years run from 1945 to the current year inclusive.
    ''' </summary>
    Private Sub updateDropdown()
        Dim i As Integer
        DropDownList1.Items.Add("Year of birth")
        'Show the years between this one and 1945
        For i = 1945 To Now.Year
            DropDownList1.Items.Add(i)
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        dDateOfBirth = Calendar1.SelectedDate

        ' A DateTime compared with Nothing means DateTime.MinValue, which the Calendar reports
        ' when no day is selected.
        If dDateOfBirth = Nothing Then
            'Validate the date selected
            Exit Sub
        End If

        ' Future birth dates are rejected. A birth date of today is allowed and gives 0 days.
        If dDateOfBirth > Today Then
            Exit Sub
        End If

        idaysAlive = CInt(DateDiff(DateInterval.Day, dDateOfBirth, dToday))
        ' The order matters. Both updateArrays and updateDescription need idaysAlive, and
        ' buildBitmap draws the arrays that updateArrays fills.
        updateArrays()
        buildBitmap()
        updateDescription()

        Image1.Visible = True
        Label1.Text = "Biorhythm for " & dDateOfBirth.ToLongDateString
        Label1.Visible = True

    End Sub

    Private Sub DropDownList1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownList1.SelectedIndexChanged
        Dim day, Month, Year As Integer
        day = Now.Day
        Month = Now.Month
        ' The "Year of birth" prompt is not numeric, so picking it changes nothing.
        If Not IsNumeric(DropDownList1.SelectedItem.Text) Then
            Exit Sub
        End If
        Year = CInt(DropDownList1.SelectedItem.Text)
        ' The day is clamped to fit the chosen year. For example, today being 29 February with
        ' 1946 chosen gives 28 February. Without this, New DateTime throws
        ' ArgumentOutOfRangeException.
        day = Math.Min(day, DateTime.DaysInMonth(Year, Month))
        With Calendar1
            .SelectedDate = New DateTime(Year, Month, day)
            .VisibleDate = New DateTime(Year, Month, day)
        End With

    End Sub

    Private Sub Calendar1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Calendar1.SelectionChanged
        Image1.Visible = False
        Label1.Visible = False
        TextBox1.Visible = False
    End Sub

    ''' <summary>
    ''' The bands are -100..-50, -49..-1, 0, 1..50 and 51..100 (Case Else). The values are whole
    ''' numbers, so no value falls between bands. Case 0 is reached only when the sine rounds to 0,
    ''' as on emotional day 14.
    ''' </summary>
    Private Sub updateDescription()
        Dim erg, prg, irg As Integer
        erg = EmotionalValue(idaysAlive, dToday)
        prg = PhysicalValue(idaysAlive, dToday)
        irg = IntellectualValue(idaysAlive, dToday)

        Dim sEmotional, sPhysical, sIntellectual, sTotal As String

        sEmotional = "Emotional: " & erg.ToString & vbCrLf & vbCrLf
        Select Case erg
            Case -100 To -50
                'Is in a very negative phase and will be inclined to be withdrawn and less cooperative. You may also be very irritated and negative about those things that occur in your everyday life.
                sEmotional = sEmotional & " You are in a very negative phase and inclined to be withdrawn and less cooperative. You may also be very irritated and negative about those things that occur in your everyday life."
                'Prediction One of these critical days occurs between phases (or days of High and Low sums). While the "critical day" is very inconsistent and unpredictable a pattern is preserved over time. Thus, when a "critical day" occurs it will always last for the same length of time. In addition, if you keep a journal of these "critical days", you will see a specific pattern develop. For instance, the quality of the critical day might last longer, two days for example, certain individuals may have critical day that, if it happens in mid-week and is longer, could interfere with the ability to work each day without responding to fatigue, stress or even illness.
            Case -49 To -1
                'Is in a negative phase and may be slightly inclined to be withdrawn, less cooperative, also may be irritated and negative about everyday things.
                sEmotional = sEmotional & " You are in a negative phase and can be slightly inclined to be withdrawn, less cooperative, also can be irritated and negative about everyday things."
            Case 0
                'Today is a transition from one day to the next and is called a critical day because it is then that we are most prone to accident, instability and error.
                sEmotional = sEmotional & " Today is a transition from one phase to the other is called a critical day because it is then that we are most prone to accident, instability and error. "
                sEmotional = sEmotional & " This period may last for up to 48 hours, so it is important to be aware of when these critical days are going to occur so that you can plan ahead and effectively make an adjustment. "
                'Prediction One of these critical days occurs between phases (or days of High and Low sums). While the "critical day" is very inconsistent and unpredictable a pattern is preserved over time. Thus, when a "critical day" occurs it will always last for the same length of time. In addition, if you keep a journal of these "critical days", you will see a specific pattern develop. For instance, the quality of the critical day might last longer, two days for example, certain individuals may have critical day that, if it happens in mid-week and is longer, could interfere with the ability to work each day without responding to fatigue, stress or even illness.
            Case 1 To 50
                'Is in a positive phase and may be inclined to be outgoing and cooperative.
                sEmotional = sEmotional & " You are in a positive phase and inclined to be outgoing and cooperative."
            Case Else
                'Is in a very positive phase and will be at his/her emotional peak. Will be inclined to be very outgoing and cooperative. Little things will not bother this person.
                sEmotional = sEmotional & " You are in a very positive phase and at your emotional peak. You will be inclined to be very outgoing and cooperative. Little things will not bother you."
        End Select

        ' sTotal is still Nothing here, and String.Concat treats it as empty.
        sTotal = String.Concat(sTotal, sEmotional, vbCrLf, vbCrLf)

        sPhysical = "Physical: " & prg.ToString & vbCrLf & vbCrLf
        Select Case prg
            Case -100 To -50
                'Is in a very negative phase and might not feel physically fit to work on projects requiring physical strength and endurance.
                sPhysical = sPhysical & " You are in a very negative phase and might not feel physically fit to work on projects requiring physical strength and endurance."
            Case -49 To -1
                'Is in a negative phase and might not feel physically fit to work on projects requiring physical strength and endurance.
                sPhysical = sPhysical & " You are in a negative phase and might not feel physically fit to work on projects requiring physical strength and endurance."
            Case 0
                'Today is a transition from one day to the next and is called a critical day because of its association with physical ability. 
                sPhysical = sPhysical & " Today is a transition from one phase to the other is called a critical day because it is then that we are most prone to accident, instability and error. "
                sPhysical = sPhysical & " This period may last for up to 48 hours, so it is important to be aware of when these critical days are going to occur so that you can plan ahead and effectively make an adjustment. "
            Case 1 To 50
                'Is in a positive phase and will feel physically fit to undertake projects requiring physical strength and endurance.
                sPhysical = sPhysical & " You are in a positive phase and will feel physically fit to work on projects requiring physical strength and endurance."
            Case Else
                'Is in a very positive phase and at his/her physical peak. Will feel very physically fit to undertake projects requiring physical strength and endurance.
                sPhysical = sPhysical & " You are in a very positive phase and at your physical peak. You will feel very physically fit to work on projects requiring physical strength and endurance."
        End Select

        sTotal = String.Concat(sTotal, sPhysical, vbCrLf, vbCrLf)

        sIntellectual = "Intellectual: " & irg.ToString & vbCrLf & vbCrLf
        Select Case irg
            Case -100 To -50
                'Is in a very negative phase and might not be able to focus or hold attention on major projects requiring mental sharpness. 
                sIntellectual = sIntellectual & " You are in a very negative phase and might not be able to focus or hold attention on major projects requiring mental sharpness."
            Case -49 To -1
                'Is in a negative phase and might not have a small problem being able to focus or hold attention on major projects requiring mental sharpness. 
                sIntellectual = sIntellectual & " You are in a negative phase and might not have a small problem being able to focus or hold attention on major projects requiring mental sharpness."
            Case 0
                'Today is a transition from one phase to the other is called a critical day because this is when we are most prone to accident, instability and error. 
                sIntellectual = sIntellectual & " Today is a transition from one phase to the other is called a critical day because it is then that we are most prone to accident, instability and error. "
                sIntellectual = sIntellectual & " This period may last for up to 48 hours, so it is important to be aware of when these critical days are going to occur so that you can plan ahead and effectively make an adjustment. "
            Case 1 To 50
                'Is in a positive phase and will be able to focus or hold attention on major projects requiring mental sharpness.
                sIntellectual = sIntellectual & " You are in a positive phase and should be able to focus or hold attention on major projects requiring mental sharpness."
            Case Else
                'Is in a very positive phase and at his/her intellectual peak. This is the time to take on projects requiring mental sharpness and clear thinking.
                sIntellectual = sIntellectual & " You are in a very positive phase and at your intellectual peak. This is the time to take on projects requiring mental sharpness and clear thinking."
        End Select

        sTotal = String.Concat(sTotal, sIntellectual, vbCrLf, vbCrLf)

        ' The day count goes last, with no newline after it.
        sTotal &= String.Format("You have lived {0} days", idaysAlive)

        With TextBox1
            .Text = sTotal
            .Visible = True
        End With

    End Sub

    ''' <summary>
    ''' Changing month clears the selection, so pressing Button1 before picking a day draws nothing.
    ''' </summary>
    Private Sub Calendar1_VisibleMonthChanged(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.MonthChangedEventArgs) Handles Calendar1.VisibleMonthChanged
        Calendar1.SelectedDate = Nothing
    End Sub

End Class
