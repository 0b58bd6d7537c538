Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports hdTEMPLogger.My
Imports Xunit

' Each test starts Form1 as My.Application does: the drive as the command line, then the
' default instance shown. Drive 0 is at 35 degrees and drive 1 at 41 in the WMI stand-in's data.
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own folder name.
    ''' </summary>
    Private ReadOnly temp As String = Path.Combine(Path.GetTempPath(), "hdTEMPLogger-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' Set before any ManagementScope is built, because the scope reads WMI_DIR in its
        ' constructor.
        Environment.SetEnvironmentVariable("WMI_DIR", temp)
        SetDrive(0, 35)
        SetDrive(1, 41)
        ' Logs live beside the executable and outlast a test, so old ones are removed to leave
        ' only the rows this test writes.
        For Each old In Directory.GetFiles(Application.StartupPath, "HDTEMP*.log")
            File.Delete(old)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only forms that already have a window are closed, so no window is created during
        ' cleanup.
        For Each form As Form In New Form() {MyProject.Forms.frm_SMART, MyProject.Forms.frm_Chart, MyProject.Forms.Form1}
            If form.IsHandleCreated Then form.Close()
        Next
        Directory.Delete(temp, True)
    End Sub

    ' Drive n gets attribute 9 (2210 hours) and, unless temperature is Nothing, 194 with the
    ' temperature in the first raw byte, 20 and 50 (min and max) in higher ones.
    Private Sub SetDrive(ByVal n As Integer, ByVal temperature As Integer?)
        ' Bytes left at zero end the attribute list after the last entry that is written.
        Dim b(511) As Byte
        ' Attribute 9 at offset 2 has current and worst 97, and raw bytes &HA2 then 8, read as 8 *
        ' 256 + 162 = 2210.
        b(2) = 9 : b(5) = 97 : b(6) = 97 : b(7) = &HA2 : b(8) = 8
        ' Raw bytes 19, 21 and 23 give temperature + 20 * 65536 + 50 * 4294967296, which the
        ' attribute-list test expects.
        If temperature.HasValue Then b(14) = 194 : b(17) = temperature : b(18) = 50 : b(19) = temperature : b(21) = 20 : b(23) = 50
        ' Instance folders are sorted by name, so folder n is the n-th drive.
        Dim folder = Path.Combine(temp, "root", "WMI", "MSStorageDriver_FailurePredictData", n.ToString())
        Directory.CreateDirectory(folder)
        File.WriteAllBytes(Path.Combine(folder, "VendorSpecific"), b)
    End Sub

    Private Function Start(ByVal drive As String) As hdTEMPLogger.Form1
        ' Writes the non-public command line through reflection, so Form1 receives the drive as
        ' its only argument.
        GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .SetValue(MyProject.Application, New ReadOnlyCollection(Of String)({drive}))
        Dim form = MyProject.Forms.Form1
        form.Show()
        Return form
    End Function

    Private Shared Function LogPath(ByVal drive As String) As String
        ' The name uses today's date, so it matches the file written during the same day.
        Return Path.Combine(Application.StartupPath, "HDTEMP" & drive & "_" & Now.ToString("yyyyMMdd") & ".log")
    End Function

    ' Reads the log while Form1 keeps it open for writing.
    Private Shared Function LogRows(ByVal drive As String) As String()
        ' FileShare.ReadWrite lets this open succeed while Form1 holds the file open for writing.
        Using reader As New StreamReader(New FileStream(LogPath(drive), FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            ' Splits on either line ending and drops empty entries, so a trailing newline adds no
            ' row.
            Return reader.ReadToEnd().Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    <Fact>
    Public Sub Start_LogsTheSelectedDrivesTemperatureBesideTheExe()
        Start("1")
        ' Exactly one row is expected, written at start, with the time and the temperature
        ' separated by semicolons.
        Dim row = Assert.Single(LogRows("1")).Split(";"c)
        Assert.Equal("41", row(1))
        Assert.InRange(Date.Parse(row(0)), Now.AddMinutes(-1), Now)
    End Sub

    <Theory>
    <InlineData("1")>
    <InlineData("2")>
    Public Sub Start_DriveWithoutTemperatureOrNotThere_LogsZero(ByVal drive As String)
        ' Drive 1 loses attribute 194, and drive 2 has no instance folder at all.
        SetDrive(1, Nothing)
        Start(drive)
        Assert.EndsWith(";0", Assert.Single(LogRows(drive)))
    End Sub

    <Fact>
    Public Sub ShowSMART_ListsTheSelectedDrivesAttributes()
        Start("1").ShowSMARTToolStripMenuItem.PerformClick()
        Dim rows = MyProject.Forms.frm_SMART.ListView1.Items.Cast(Of ListViewItem)() _
            .Select(Function(item) String.Join(" ", item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text)))
        ' 41 + 20 * 65536 + 50 * 4294967296 = 214749675561.
        Assert.Equal({"9 97 97 2210", "194 41 50 " & (41L + 20L * 65536 + 50L * 4294967296L)}, rows)
    End Sub

    <Fact>
    Public Sub ShowChart_DrawsTheLineThroughTheReadings()
        ' Readings 60, 40 and 20 minutes ago; the start adds 41 now. The chart spans 29..42
        ' degrees over 480 pixels and now - 70 to now + 10 minutes over 640.
        Dim t = Now.AddMilliseconds(-Now.Millisecond)
        ' Dropping the milliseconds keeps the written times exact, because "G" keeps only whole
        ' seconds.
        File.WriteAllLines(LogPath("1"), {t.AddMinutes(-60).ToString("G") & ";30", t.AddMinutes(-40).ToString("G") & ";40", t.AddMinutes(-20).ToString("G") & ";35"})
        Start("1").ShowChartToolStripMenuItem.PerformClick()
        Dim box = MyProject.Forms.frm_Chart.PictureBox1
        Dim picture As New Bitmap(box.Width, box.Height)
        box.DrawToBitmap(picture, New Rectangle(0, 0, box.Width, box.Height))
        ' x is 8 pixels per minute from now - 70, so -60, -40, -20 and 0 minutes give 80, 240, 400
        ' and 560; y is 480 - (t - 29) * 480 / 13, so 30 gives 443 and 41 gives 37.
        For Each point In {New Point(80, 443), New Point(240, 74), New Point(400, 258), New Point(560, 37)}
            Assert.Equal(Color.Blue.ToArgb(), picture.GetPixel(point.X, point.Y).ToArgb())
        Next
        ' This pixel lies well below the line's point at x 240 (y 74), so it must not be blue.
        Assert.NotEqual(Color.Blue.ToArgb(), picture.GetPixel(240, 300).ToArgb())
    End Sub

    <Fact>
    Public Sub TimerTick_AppendsTheCurrentTemperature()
        Dim form = Start("1")
        SetDrive(1, 44)
        ' A short interval lets a tick happen soon; DoEvents lets it run while the loop waits, for
        ' up to ten seconds.
        form.Timer1.Interval = 50
        Dim deadline = Now.AddSeconds(10)
        Do While LogRows("1").Length < 2 AndAlso Now < deadline
            Application.DoEvents()
        Loop
        Assert.EndsWith(";44", LogRows("1")(1))
    End Sub

    <Fact>
    Public Sub ShowLog_OpensTheLogInNotepad()
        ' A Notepad that writes down what it was given stands in SYSTEMROOT.
        File.WriteAllText(Path.Combine(temp, "Notepad.exe"), "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > """ & temp & "/shown.tmp""; mv """ & temp & "/shown.tmp"" """ & temp & "/shown""" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(temp, "Notepad.exe")).WaitForExit()
        Environment.SetEnvironmentVariable("SYSTEMROOT", temp)
        Dim form = Start("1")
        form.ShowLogToolStripMenuItem.PerformClick()
        Dim deadline = Now.AddSeconds(10)
        Do Until File.Exists(Path.Combine(temp, "shown")) OrElse Now > deadline
            Threading.Thread.Sleep(50)
        Loop
        Assert.Equal(form.sFilename, File.ReadAllText(Path.Combine(temp, "shown")))
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheLogAndTheTrayIcon()
        Dim form = Start("1")
        form.ExitToolStripMenuItem.PerformClick()
        Assert.True(form.IsDisposed)
        Assert.Null(form.NotifyIcon1.Icon)
        ' Opening with FileShare.None succeeds only once no other handle to the log is open;
        ' otherwise it throws.
        File.Open(LogPath("1"), FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
        ' Exit writes no row of its own.
        Assert.Single(LogRows("1"))
    End Sub
End Class
