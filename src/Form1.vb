' Logs one hard drive's temperature, read from the WMI SMART failure-predict data, to a daily text
' file and draws the value as text on the tray icon. On load, the form picks a drive index and
' opens the log for appending. It then logs once, starts the timer and hides itself. Each tick
' logs again and refreshes the chart form if it is open. The writer f stays open from load until
' the form closes, so LogTemperature may run only after Form1_Load has opened it.
Imports System.IO
Imports System.Management
Imports System.Text
Imports System.Runtime.InteropServices

Public Class Form1
    Public sFilename As String 'string
    Dim f As StreamWriter
    Public s1 As System.IO.FileStream
    ''' <summary>
    ''' Holds either the command-line string or the integer 0, and is compared with integers by late
    ''' binding in GetCurrentDriveTemperature.
    ''' </summary>
    Public selecteddrive As Object

#Region "Icon from text - helpers"
    ''' <summary>
    ''' Releases the unmanaged icon handle that LogTemperature creates with GetHicon.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal handle As IntPtr) As Boolean ' From Windows Includes
#End Region


    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        NotifyIcon1.Dispose()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The timer stops first so no tick writes to the writer after it is closed.
        Timer1.Enabled = False
        f.Close()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Exactly one argument selects the drive index; no arguments or several fall back to drive
        ' 0.
        If My.Application.CommandLineArgs.Count = 1 Then
            selecteddrive = My.Application.CommandLineArgs(0)
        Else
            selecteddrive = 0
        End If

        NotifyIcon1.Text = "hdTEMPLogger drive " & selecteddrive

        sFilename = GetNextFilename() 'fileName with current date

        Label1.Text = sFilename 'logger save to this file...

        ' open file stream for writing
        f = My.Computer.FileSystem.OpenTextFileWriter(sFilename, True, System.Text.Encoding.ASCII)
        LogTemperature() 'first run
        Timer1.Enabled = True
        Visible = False
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Function GetNextFilename()
        ' The name is fixed at load, so a run that passes midnight keeps writing to the earlier
        ' day's HDTEMP<drive>_<yyyyMMdd>.log file.
        Return Application.StartupPath + "\HDTEMP" + selecteddrive.ToString + "_" + Now.ToString("yyyyMMdd") + ".log"
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        LogTemperature()

        If frm_Chart.Visible = True Then
            frm_Chart.RefreshData()
        End If

    End Sub

    Private Function GetPath(ByVal s As String)
        ' For "C:\a\b.log" this gives "C:\a"; a string without a backslash makes LastIndexOf
        ' return -1, and Substring throws.
        Return s.Substring(0, s.LastIndexOf("\"))
    End Function

    Private Function GetCurrentDriveTemperature()

        Dim objManagementScope As ManagementScope = New ManagementScope("root\WMI")
        ' Connect to management scope.
        objManagementScope.Connect()

        Dim objObjectQuery As ObjectQuery = New ObjectQuery("Select * From MSStorageDriver_FailurePredictData")
        Dim objObjectSearcher = New ManagementObjectSearcher(objManagementScope, objObjectQuery)   ' Create the Object Searcher based on the above scope and Query.
        Dim objManagementObjectCollection As ManagementObjectCollection = objObjectSearcher.Get        ' Get the object collection based on the above query 

        Dim i As Integer, TempDrive As Integer, TempTemperature As Integer, j As Integer
        Dim objManagementObject As ManagementObject
        Dim VendorSpecific() As Byte
        TempTemperature = 0
        TempDrive = 0
        ' Drives are counted in the order WMI returns them, and TempDrive is the index of the
        ' current one.
        For Each objManagementObject In objManagementObjectCollection
            i = 0
            VendorSpecific = objManagementObject("VendorSpecific")
            ' The scan starts at offset 2 and steps 12 bytes, reading each step's first byte as an
            ' attribute ID until it meets a zero ID.
            j = 2
            Do While VendorSpecific(j) <> 0
                If VendorSpecific(j) = 194 Then 'value 194 (temperature) has to be at VendorSpecific(j) = 194 position in array
                    i = VendorSpecific(j + 5)
                    ' Earlier drives are scanned but their values are discarded.
                    If TempDrive = selecteddrive Then TempTemperature = i
                    Exit Do
                End If
                j = j + 12
            Loop

            ' For drive 1, the first object leaves TempDrive at 1, and the second object's value
            ' is kept before the loop exits.
            If selecteddrive = TempDrive Then Exit For

            TempDrive = TempDrive + 1

        Next
        objManagementObjectCollection.Dispose()
        objObjectSearcher.Dispose()

        ' Returns 0 if the index is past the last drive or the drive has no ID 194 entry.
        GetCurrentDriveTemperature = TempTemperature

    End Function

    Private Sub ShowLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowLogToolStripMenuItem.Click
        ' Quotes around the path keep a StartupPath containing spaces as one argument.
        Shell(Environ("SYSTEMROOT") & "\" & "Notepad.exe" & " """ & sFilename & """", AppWinStyle.NormalFocus)

    End Sub

    Private Sub LogTemperature()
        Dim CurTemp = GetCurrentDriveTemperature()

        ' add new row to file
        f.WriteLine(Now.ToString("G") & ";" & CurTemp)
        ' Flushing every row lets Notepad and the chart see current data while the file stays
        ' open.
        f.Flush()

        '-----------------------------------------------------------

        'Icon drawing
        Dim newBitmap As Bitmap
        Dim small, small2 As System.Drawing.Icon
        Dim myFont As Font
        Dim graphic As Graphics
        Dim objBrush As System.Drawing.SolidBrush

        small = My.Resources.temp2
        newBitmap = small.ToBitmap
        ' Create graphics context and font.
        graphic = Graphics.FromImage(newBitmap)
        myFont = New Font("Arial", 8, FontStyle.Regular)
        objBrush = New SolidBrush(Color.FromArgb(0, 255, 0))

        ' Draw text on Bitmap.
        graphic.DrawString(CurTemp & "°", myFont, System.Drawing.Brushes.Black, -1, -1)
        graphic.DrawString(CurTemp & "°", myFont, objBrush, -2, -2)

        ' Icon.FromHandle does not take ownership of the GetHicon handle, so DestroyIcon frees it
        ' below.
        small2 = System.Drawing.Icon.FromHandle(newBitmap.GetHicon())
        NotifyIcon1.Icon = small2
        DestroyIcon(small2.Handle)
        small2.Dispose()
        graphic.Dispose()
        myFont.Dispose()
        objBrush.Dispose()
        newBitmap.Dispose()

        '-----------------------------------------------------------

    End Sub

    Private Sub ShowChartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowChartToolStripMenuItem.Click
        frm_Chart.Show()
    End Sub

    Private Sub ShowSMARTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowSMARTToolStripMenuItem.Click
        frm_SMART.Show()
    End Sub
End Class
