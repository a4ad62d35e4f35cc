''' <summary>
''' Lists attached devices in a combo box, opens the chosen one, switches it to a bit mode and then
''' polls its pin levels on a timer, showing the two lowest bits on radio buttons. The status and
''' handle variables are declared outside this class and shared by every handler. The handlers must
''' run in order: Button1 lists devices and enables Button2, and Button2 opens the device and starts
''' the timer. Button3 and closing the form both set the bit mode back to 0.
''' </summary>
Public Class Form1
    Dim DeviceCount%
    Dim DeviceIndex%
    Dim TempDevString$
    ''' <summary>
    ''' Filled by each timer read and passed to Show_Input.
    ''' </summary>
    Dim PinLevels As Byte


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        FT_Status = FT_GetNumberOfDevices(DeviceCount, vbNullChar, &H80000000)
        If FT_Status <> 0 Then
            Exit Sub
        Else
            ' Close does not end this handler, so with a count of zero the loop below runs no
            ' times.
            If DeviceCount < 1 Then 'Close if no devices are present
                MsgBox("No Devices Detected")
                Me.Close()
            End If
            ComboBox1.Items.Clear()
            Dim i As Short
            'Then retrieve a list of attached devices's Serial number and Description
            For i = 0 To DeviceCount - 1
                'First get serial number
                DeviceIndex = i
                TempDevString = Space(16)
                FT_Status = FT_GetDeviceString(DeviceIndex, TempDevString, &H40000001)
                If FT_Status <> 0 Then Exit Sub
                ' The text is cut at the first null character: "ABC" followed by a null gives an
                ' InStr result of 4, so 3 characters are kept.
                FT_Serial_Number = Strings.Left(TempDevString, InStr(1, TempDevString, vbNullChar) - 1)
                'Then Get Device Description

                TempDevString = Space(64)
                FT_Status = FT_GetDeviceString(DeviceIndex, TempDevString, &H40000002)
                If FT_Status <> 0 Then Exit Sub
                FT_Description = Strings.Left(TempDevString, InStr(1, TempDevString, vbNullChar) - 1)
                'Add device to device combo box
                ComboBox1.Items.Add(i + 1 & " --- " & FT_Serial_Number & " --- " & FT_Description)
                ' Set again on every pass, so the first device stays preselected.
                ComboBox1.Text = CStr(Me.ComboBox1.Items(0))
                Label1.BackColor = Color.GreenYellow
            Next i
            Button2.Enabled = True
        End If


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'The combobox will contain three data types
        'Count --------------- Serial Number ----------------- Description
        Dim SelectedDevice As Short
        ' Entries were added in the same order as the device indices, so the combo box position is
        ' used directly as the device index.
        SelectedDevice = ComboBox1.SelectedIndex
        FT_Status = FT_OpenByIndex(SelectedDevice, FT_Handle)
        If FT_Status <> 0 Then
            MsgBox("Failed to open device.")
            Exit Sub
        End If

        ' Each failure after the open closes the handle before returning.
        FT_Status = FT_Purge(FT_Handle, 3)
        If FT_Status <> 0 Then
            FT_Close(FT_Handle)
            MsgBox("Failed to open device.")
            Exit Sub
        End If

        FT_Status = FT_SetBitMode(FT_Handle, 0, 1)

        If FT_Status <> 0 Then
            FT_Close(FT_Handle)
            MsgBox("Bit Mode Failed")
            Exit Sub
        End If

        ' Locks the list and open buttons while the timer polls the open handle.
        Button2.Enabled = False
        Button1.Enabled = False
        Timer1.Enabled = True

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        FT_Status = FT_GetBitMode(FT_Handle, PinLevels)
        If FT_Status <> 0 Then
            ' Stopped before the dialog so that ticks during the modal message box cannot raise
            ' more failure dialogs.
            Timer1.Enabled = False
            MsgBox("Read Failed") : Exit Sub
        Else
            Show_Input(PinLevels)
        End If

    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        FT_Status = FT_SetBitMode(FT_Handle, 0, 0)

        If FT_Status <> 0 Then
            MsgBox("Bit Mode Failed")
        End If

    End Sub

    Private Sub Show_Input(ByVal pins As Byte)
        ' If pins = 2, bit 0 is clear and bit 1 is set, so RadioButton1 is cleared and
        ' RadioButton2 is checked.
        RadioButton1.Checked = (pins And 1) <> 0
        RadioButton2.Checked = (pins And 2) <> 0

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        FT_Status = FT_SetBitMode(FT_Handle, 0, 0)

        If FT_Status <> 0 Then
            MsgBox("Bit Mode Failed")
        End If
        ' Closing raises FormClosing, which resets the bit mode again.
        Me.Close()
    End Sub

End Class
