' Runs a PICkit Serial device as an I2C slave through the PICkitS library, and logs every step to
' a colored rich text box. On load, the form initializes the device, configures Interactive mode
' at address 0x10, and then subscribes to the library's slave events. In Interactive mode, the
' Receive and Read handlers answer the master with hex bytes typed into text boxes, and the Write
' handler logs the bytes the master sent. The radio buttons reconfigure the device into Default,
' Interactive or Auto mode using the address in the numeric box. All output goes through
' UpdateTextBox, which moves calls made on other threads onto the UI thread.
Option Explicit On

Public Class Form1

    '/**** Delegates ****/
    Delegate Sub Threaded_Textbox_Update(ByVal pText As String, ByVal pColor As Color)

    '/**** Shared Data ****/
    Dim UpdateTextboxLock As New Windows.Forms.DataObject

    ''' <summary>
    ''' Because this field is declared WithEvents, the Handles clauses below attach to whatever
    ''' instance it holds, and setting it to Nothing detaches them.
    ''' </summary>
    Private WithEvents I2CSEvents As PICkitS.I2CS


    ''' <summary>
    ''' Creating the instance is what connects the four Handles methods to the library's events.
    ''' </summary>
    Sub RegisterEvents()

        Me.I2CSEvents = New PICkitS.I2CS

    End Sub

    Sub UnregisterEvents()

        Me.I2CSEvents = Nothing

    End Sub

    ''' <summary>
    ''' Answers a master's receive with one byte parsed from the Receive box. For example, "3f"
    ''' becomes 0x3F and is logged as "Responded with 3f". Every failure path calls
    ''' Reset_Control_Block before the handler returns.
    ''' </summary>
    Private Sub HandleReceive(ByVal Slave_Addr As Byte) Handles I2CSEvents.Receive

        UpdateTextBox("Receive event triggered." & vbCrLf, Color.Green)

        If TextBox_Interactive_Receive.Text <> "" Then
            Dim TX(0) As Byte
            ' Base-16 parsing throws on non-hex text, or on values above FF such as "100". That
            ' is logged and no response is sent.
            Try
                TX(0) = Convert.ToByte(TextBox_Interactive_Receive.Text, 16)
            Catch ex As Exception
                UpdateTextBox("Receive textbox must hold a hex byte . . ." & vbCrLf, Color.Red)
                PICkitS.Device.Reset_Control_Block()
                Exit Sub
            End Try

            Dim error_string As String = ""

            ' The count of 1 matches the one-element TX array. The logged byte has no leading
            ' zero, so 0x05 prints as "5".
            If PICkitS.I2CS.Send_Bytes(1, TX, error_string) = True Then
                UpdateTextBox("Responded with " & Convert.ToString(TX(0), 16) & vbCrLf, Color.Blue)
            Else
                UpdateTextBox("Error sending response" & vbCrLf, Color.Red)
                PICkitS.Device.Reset_Control_Block()
            End If
        Else
            UpdateTextBox("Receive textbox cannot be blank . . ." & vbCrLf, Color.Red)
            PICkitS.Device.Reset_Control_Block()
        End If

    End Sub

    ''' <summary>
    ''' Answers a master's read with two bytes taken from two boxes. Both must parse before anything
    ''' is sent, and each failure path resets the control block.
    ''' </summary>
    Private Sub HandleRead(ByVal Slave_Addr As Byte, ByVal Byte_Count As UInt16, ByRef Data() As Byte) Handles I2CSEvents.Read

        UpdateTextBox("Read event triggered." & vbCrLf, Color.Green)

        ' Both boxes must be non-blank. Plain And evaluates both sides, which is harmless here
        ' because neither side has side effects.
        If TextBox_Interactive_Read_0.Text <> "" And TextBox_Interactive_Read_1.Text <> "" Then
            Dim TX(1) As Byte
            Try
                TX(0) = Convert.ToByte(TextBox_Interactive_Read_0.Text, 16)
                TX(1) = Convert.ToByte(TextBox_Interactive_Read_1.Text, 16)
            Catch ex As Exception
                UpdateTextBox("Read textboxes must hold hex bytes . . ." & vbCrLf, Color.Red)
                PICkitS.Device.Reset_Control_Block()
                Exit Sub
            End Try

            Dim error_string As String = ""

            If PICkitS.I2CS.Send_Bytes(2, TX, error_string) = True Then
                ' The two bytes are joined without padding or a separator, so 0x0A followed by
                ' 0x05 prints as "a5".
                UpdateTextBox("Responded with " & Convert.ToString(TX(0), 16) & Convert.ToString(TX(1), 16) & vbCrLf, Color.Blue)
            Else
                UpdateTextBox("Error sending response" & vbCrLf, Color.Red)
                PICkitS.Device.Reset_Control_Block()
            End If
        Else
            UpdateTextBox("Read textboxes cannot be blank . . ." & vbCrLf, Color.Red)
            PICkitS.Device.Reset_Control_Block()
        End If

    End Sub

    ''' <summary>
    ''' Logs the first Byte_Count bytes of Data as lowercase hex, each followed by a space; for
    ''' example, {0x01, 0xFF} gives "1 ff ". The arithmetic widens to Integer, so a Byte_Count of 0
    ''' gives a loop to -1 that never runs, and an empty line is logged.
    ''' </summary>
    Private Sub HandleWrite(ByVal Slave_Addr As Byte, ByVal Byte_Count As UInt16, ByRef Data() As Byte) Handles I2CSEvents.Write

        UpdateTextBox("Write event triggered." & vbCrLf, Color.Green)
        Dim write_string As String = ""
        Dim i As Integer = 0
        For i = 0 To Byte_Count - 1
            write_string = write_string + Convert.ToString(Data(i), 16) & " "
        Next

        UpdateTextBox(write_string & vbCrLf, Color.Blue)

    End Sub

    ''' <summary>
    ''' Only logs the event; it does not reset the device.
    ''' </summary>
    Private Sub HandleError() Handles I2CSEvents.Error

        UpdateTextBox("Error event triggered." & vbCrLf, Color.Red)

    End Sub


    ''' <summary>
    ''' The 0x10 address is also written into the numeric box, so the Apply button and the mode
    ''' buttons start from the address the device was configured with.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Slave_Addr As Byte = &H10
        Dim Mask As Byte = &H0

        NumericUpDown_Slave_Addr.Value = Slave_Addr

        If PICkitS.Device.Initialize_PICkitSerial() = True Then
            If PICkitS.I2CS.Configure_PICkitSerial_For_I2CSlave_Interactive_Mode(Slave_Addr, Mask) = True Then
                UpdateTextBox("PICkit Serial correctly configured for Interactive I2C Slave mode with slave address 0x" & Convert.ToString(Slave_Addr, 16) & vbCrLf, Color.Black)
            Else
                UpdateTextBox("Error configuring PICkit Serial for I2C Slave" & vbCrLf, Color.Red)
            End If
        Else
            UpdateTextBox("Error initializing PICkit Serial" & vbCrLf, Color.Red)
        End If

        ' Events are registered even when initialization or configuration failed; the earlier
        ' branches only log.
        RegisterEvents()

    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' The device is cleaned up first, and the handlers are detached afterwards.
        PICkitS.Device.Cleanup()
        UnregisterEvents()

    End Sub

    ''' <summary>
    ''' When called off the UI thread, the method re-invokes itself through Invoke, which blocks
    ''' until the UI thread has run it. On the UI thread, it builds colored RTF in a throwaway
    ''' RichTextBox and pastes that RTF into the display.
    ''' </summary>
    Private Sub UpdateTextBox(ByVal pText As String, ByVal pColor As Color)

        'I haven't been able to work out how to make this thread safe so just do it the old way
        If (Me.InvokeRequired = True) Then
            Dim del As New Threaded_Textbox_Update(AddressOf UpdateTextBox)
            Me.Invoke(del, New Object() {pText, pColor})
        Else
            SyncLock (UpdateTextboxLock)
                'Use an invisible richtextbox to set colours
                Dim temporary_display_copy As New RichTextBox
                temporary_display_copy.Text = pText
                temporary_display_copy.SelectAll()
                temporary_display_copy.SelectionColor = pColor

                ' Assigning SelectedRtf replaces the display's current selection. Because the
                ' caret is moved to the end after each append, new text lands at the end.
                RichTextBox_Display.SelectedRtf = temporary_display_copy.SelectedRtf
                temporary_display_copy.Dispose()

                ' Moving the caret to the end before ScrollToCaret keeps the newest line in view.
                RichTextBox_Display.SelectionStart = RichTextBox_Display.Text.Length
                RichTextBox_Display.ScrollToCaret()
            End SyncLock
        End If

    End Sub


    ''' <summary>
    ''' Changes only the address and mask; the current mode is left as it is.
    ''' </summary>
    Private Sub Button_Apply_Addr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Apply_Addr.Click

        Dim Slave_Addr As Byte = Convert.ToByte(NumericUpDown_Slave_Addr.Value)
        Dim Mask As Byte = &H0

        If PICkitS.I2CS.Set_I2CSlave_Address_and_Mask(Slave_Addr, Mask) = True Then
            UpdateTextBox("Slave address set to 0x" & Convert.ToString(Slave_Addr, 16) & vbCrLf, Color.Black)
        Else
            UpdateTextBox("Error trying to set slave address" & vbCrLf, Color.Red)
        End If

    End Sub

    ''' <summary>
    ''' CheckedChanged also fires on the button being unchecked, so this guard acts only when
    ''' Default becomes the checked option.
    ''' </summary>
    Private Sub RadioButton_Default_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Default.CheckedChanged

        If RadioButton_Default.Checked = True Then
            If TextBox_Default_Byte_0.Text <> "" And TextBox_Default_Bytes_1_N.Text <> "" Then
                Dim Slave_Addr As Byte = Convert.ToByte(NumericUpDown_Slave_Addr.Value)
                Dim Mask As Byte = &H0

                Dim first_byte As Byte
                Dim next_bytes As Byte
                Try
                    first_byte = Convert.ToByte(TextBox_Default_Byte_0.Text, 16)
                    next_bytes = Convert.ToByte(TextBox_Default_Bytes_1_N.Text, 16)
                Catch ex As Exception
                    UpdateTextBox("Default textboxes must hold hex bytes . . ." & vbCrLf, Color.Red)
                    Exit Sub
                End Try

                If PICkitS.I2CS.Configure_PICkitSerial_For_I2CSlave_Default_Mode(Slave_Addr, Mask, first_byte, next_bytes) = True Then
                    UpdateTextBox("PICkit Serial correctly configured for Default I2C Slave mode with slave address 0x" & _
                                  Convert.ToString(Slave_Addr, 16) & vbCrLf, Color.Black)
                Else
                    UpdateTextBox("Error configuring PICkit Serial for Default I2C Slave mode" & vbCrLf, Color.Red)
                End If
            Else
                UpdateTextBox("Default textboxes cannot be blank . . ." & vbCrLf, Color.Red)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Repeats the configuration done at load, but uses the address currently in the numeric box.
    ''' </summary>
    Private Sub RadioButton_Interactive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Interactive.CheckedChanged

        If RadioButton_Interactive.Checked = True Then
            Dim Slave_Addr As Byte = Convert.ToByte(NumericUpDown_Slave_Addr.Value)
            Dim Mask As Byte = &H0

            If PICkitS.I2CS.Configure_PICkitSerial_For_I2CSlave_Interactive_Mode(Slave_Addr, Mask) = True Then
                UpdateTextBox("PICkit Serial correctly configured for Interactive I2C Slave mode with slave address 0x" & _
                              Convert.ToString(Slave_Addr, 16) & vbCrLf, Color.Black)
            Else
                UpdateTextBox("Error configuring PICkit Serial for Interactive I2C Slave mode" & vbCrLf, Color.Red)
            End If
        End If

    End Sub

    Private Sub RadioButton_Auto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Auto.CheckedChanged

        If RadioButton_Auto.Checked = True Then
            Dim Slave_Addr As Byte = Convert.ToByte(NumericUpDown_Slave_Addr.Value)
            Dim Mask As Byte = &H0

            ' A VB upper bound of 20 gives 21 elements. Only indices 0 to 14 are assigned, so
            ' indices 15 to 20 stay zero, and TX_Data.Length passes 21 as the count.
            Dim TX_Data(20) As Byte
            TX_Data(0) = &H20
            TX_Data(1) = &H10
            TX_Data(2) = &H0
            TX_Data(3) = &H0
            TX_Data(4) = &H41
            TX_Data(5) = &H21
            TX_Data(6) = &H2
            TX_Data(7) = &H23
            TX_Data(8) = &H45
            TX_Data(9) = &H40
            TX_Data(10) = &H22
            TX_Data(11) = &H2
            TX_Data(12) = &H67
            TX_Data(13) = &H89
            TX_Data(14) = &H80

            Dim error_string As String = ""

            If PICkitS.I2CS.Configure_PICkitSerial_For_I2CSlave_Auto_Mode(Slave_Addr, Mask, TX_Data.Length, TX_Data, error_string) = True Then
                UpdateTextBox("PICkit Serial correctly configured for Auto I2C Slave mode with slave address 0x" & _
                              Convert.ToString(Slave_Addr, 16) & vbCrLf, Color.Black)
            Else
                UpdateTextBox("Error configuring PICkit Serial for Auto I2C Slave mode" & vbCrLf, Color.Red)
            End If
        End If

    End Sub

End Class
