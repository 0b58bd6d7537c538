Imports System.Management

Public Class frm_SMART

    ''' <summary>
    ''' Sets the OK result before closing, so a caller using ShowDialog sees OK.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frm_SMART_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objManagementScope As ManagementScope = New ManagementScope("root\WMI")
        ' Connect throws if the namespace cannot be reached; nothing here catches it, so the
        ' exception leaves the Load handler.
        objManagementScope.Connect()

        Dim objObjectQuery As ObjectQuery = New ObjectQuery("Select * From MSStorageDriver_FailurePredictData")
        Dim objObjectSearcher = New ManagementObjectSearcher(objManagementScope, objObjectQuery)

        Dim TempDrive As Integer, j As Integer, k As Integer
        Dim raw As Long
        Dim VendorSpecific() As Byte

        TempDrive = 0
        ' Drive N is the N-th instance returned, as in Form1.GetCurrentDriveTemperature.
        Dim objManagementObjectCollection As ManagementObjectCollection = objObjectSearcher.Get
        For Each objManagementObject As ManagementObject In objManagementObjectCollection
            ' Instances are matched by their position in the returned order, so if fewer instances
            ' come back than the selected index, no rows are added.
            If TempDrive = Form1.selecteddrive Then
                VendorSpecific = objManagementObject("VendorSpecific")
                j = 2
                ' Entries of 12 bytes from byte 2: ID, flags (2 bytes), current, worst, then the
                ' raw value in six bytes, least significant first; an ID of 0 ends the list.
                Do While VendorSpecific(j) <> 0
                    raw = 0
                    ' Reads the six raw bytes from most significant down, e.g. bytes 162 and 8 at
                    ' j+5 and j+6 give 8 * 256 + 162 = 2210.
                    For k = j + 10 To j + 5 Step -1
                        raw = raw * 256 + VendorSpecific(k)
                    Next
                    ' The columns are ID, current, worst and raw; the two flag bytes are not
                    ' shown.
                    ListView1.Items.Add(New ListViewItem(New String() {VendorSpecific(j), VendorSpecific(j + 3), VendorSpecific(j + 4), raw}))
                    j = j + 12
                Loop
                ' Stops after the selected drive, so later instances are not read.
                Exit For
            End If
            TempDrive = TempDrive + 1
        Next
        objManagementObjectCollection.Dispose()
        objObjectSearcher.Dispose()
    End Sub
End Class
