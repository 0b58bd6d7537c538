''' <summary>
''' Loads semicolon-separated date;temperature records from the file named by Form1.sFilename into a
''' growable array, on form load and again through RefreshData. ReadData also records the minimum
''' and maximum of both values and pads them. The PictureBox paint handler scales everything to a
''' 640x480 area: it draws one gridline per degree, one per full hour, and a blue line through the
''' records in file order. ReadData must run before painting, because the paint code divides by the
''' ranges it sets.
''' </summary>
Public Class frm_Chart
    Public Structure TDatensatz
        Public d As Date
        Public t As Integer
    End Structure

    Dim maxtemp As Integer
    Dim mintemp As Integer
    Dim mintime As Date
    Dim maxtime As Date
    Dim maxa As Integer
    ''' <summary>
    ''' Only the first maxa entries are valid; the array keeps its size across rereads and grows in
    ''' steps of 1000.
    ''' </summary>
    Dim a(1000) As TDatensatz

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frm_Chart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReadData()
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim g As Graphics
        Dim myPen As Pen
        Dim minutes As Integer
        Dim diff As Integer
        Dim x As Integer
        Dim y As Integer
        Dim i As Integer
        Dim f As Font

        g = e.Graphics
        f = New Font("Arial", 8)

        diff = maxtemp - mintemp

        'Temperaturskalierung
        For i = mintemp To maxtemp
            ' Example with mintemp 19 and maxtemp 25 (diff 6): i = 22 gives y = 480 - 480*3/6 =
            ' 240, the middle height.
            y = CInt(480 - 480 * (i - mintemp) / diff)
            g.DrawLine(Pens.Gray, 16, y, 640, y)
            g.DrawString(i.ToString, f, Brushes.Black, New Point(0, y - 6))
        Next

        minutes = DateDiff(DateInterval.Minute, mintime, maxtime)
        ' Cuts mintime down to its full hour and then steps one hour on. For mintime 08:50 the
        ' first gridline is 09:00, which is 10 minutes in, so x = 640*10/minutes.
        Dim stunde As Date = DateSerial(mintime.Year, mintime.Month, mintime.Day) & " " & TimeSerial(mintime.Hour, 0, 0)
        stunde = DateAdd(DateInterval.Hour, 1, stunde)
        For i = DateDiff(DateInterval.Minute, mintime, stunde) To minutes Step 60
            x = CInt((640 * i) / minutes)
            Dim t As String = stunde.ToShortTimeString
            stunde = DateAdd(DateInterval.Hour, 1, stunde)
            g.DrawLine(Pens.Gray, x, 0, x, 480)
            g.DrawString(t, f, Brushes.Black, New Point(x, 480 - f.Height - 2))
        Next

        myPen = New Pen(Color.Blue, 3)
        For i = 1 To maxa - 1
            Dim x1 As Single
            Dim x2 As Single
            Dim y1 As Single
            Dim y2 As Single

            ' x is the number of minutes since mintime, scaled so that the range up to maxtime
            ' fills 640 pixels.
            x1 = ((DateDiff(DateInterval.Minute, mintime, a(i - 1).d) * 640) / minutes)
            x2 = ((DateDiff(DateInterval.Minute, mintime, a(i).d) * 640) / minutes)

            y1 = 480 - ((a(i - 1).t - mintemp) * 480 / diff)
            y2 = 480 - ((a(i).t - mintemp) * 480 / diff)

            g.DrawLine(myPen, x1, y1, x2, y2)
        Next
        myPen.Dispose()
        f.Dispose()
    End Sub

    Private Sub ReadData()
        ' FileShare.ReadWrite lets the file be read while another process still has it open for
        ' writing.
        Dim fs As IO.FileStream = New IO.FileStream(Form1.sFilename, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
        Dim I1 As IO.StreamReader = New IO.StreamReader(fs)
        Dim tempstring As String
        Dim templine() As String
        Dim i = 0

        Try
            Do
                tempstring = I1.ReadLine()
                If tempstring IsNot Nothing Then
                    templine = tempstring.Split(";")
                    If i > a.GetUpperBound(0) Then
                        ReDim Preserve a(a.GetUpperBound(0) + 1000)
                    End If
                    ' The date and temperature text is converted implicitly, so parsing follows
                    ' the current culture.
                    a(i).d = templine(0)
                    a(i).t = templine(1)
                    i = i + 1
                End If
            Loop Until tempstring Is Nothing
        Finally
            I1.Close()
        End Try

        maxa = i
        maxtemp = 0
        mintemp = 100
        maxtime = "1.1.1900"
        mintime = "31.12.9999"
        For i = 0 To (maxa - 1)
            If a(i).t > maxtemp Then
                maxtemp = a(i).t
            End If
            If a(i).t < mintemp Then
                mintemp = a(i).t
            End If
            If a(i).d > maxtime Then
                maxtime = a(i).d
            End If
            If a(i).d < mintime Then
                mintime = a(i).d
            End If
        Next

        ' The one-degree and ten-minute padding keeps the extreme points inside the drawing area.
        mintemp = mintemp - 1
        maxtemp = maxtemp + 1

        mintime = DateAdd(DateInterval.Minute, -10, mintime)
        maxtime = DateAdd(DateInterval.Minute, 10, maxtime)
    End Sub

    Public Sub RefreshData()
        ' Rereading overwrites the array from index 0, and the new maxa hides any older entries
        ' left beyond it.
        ReadData()
        PictureBox1.Refresh()
    End Sub
End Class
