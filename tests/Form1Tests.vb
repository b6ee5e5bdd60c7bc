''' <summary>
''' Drives Form1 as the program shows it, with the stand-in adapter behind it: what the adapter
''' holds and what the master reads are the lines the stand-in prints to standard output.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly Adapter_Output As New StringWriter
    Private ReadOnly Saved_Output As TextWriter = Console.Out
    Private ReadOnly Form As I2CSlaveExample.Form1

    Public Sub New()
        ' Redirecting before the form is created is what lets the startup test find the startup
        ' line; otherwise that line goes to the real console and Last_Adapter_Line finds nothing.
        Console.SetOut(Adapter_Output)
        Form = New I2CSlaveExample.Form1
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' One test closes the form itself, so Close runs only on a form that is still open.
        If Not Form.IsDisposed Then Form.Close()
        Console.SetOut(Saved_Output)
    End Sub

    Private Function Find(Of T As Control)(ByVal Name As String) As T
        ' With True the search also goes into nested containers; a name that matches nothing fails
        ' on the index.
        Return DirectCast(Form.Controls.Find(Name, True)(0), T)
    End Function

    Private ReadOnly Property Log As String
        Get
            Return Find(Of RichTextBox)("RichTextBox_Display").Text
        End Get
    End Property

    Private Function Colour_Of(ByVal Text As String) As Color
        Dim Display As RichTextBox = Find(Of RichTextBox)("RichTextBox_Display")
        ' RichTextBox.Find selects the first match, so SelectionColor then reads that text's
        ' colour.
        Assert.True(Display.Find(Text) >= 0, "not in the log: " & Text)
        Return Display.SelectionColor
    End Function

    Private Function Last_Adapter_Line() As String
        ' Blank lines are dropped, so Last throws if the adapter printed nothing since the last
        ' clear.
        Return Adapter_Output.ToString().Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Last()
    End Function

    ''' <summary>Fills the box, lets the master send the line and gives what the adapter printed last.</summary>
    Private Function Answer_With(ByVal Box As String, ByVal Text As String, ByVal Line As String) As String
        Find(Of TextBox)(Box).Text = Text
        ' Clearing first makes the returned line the adapter's answer to this one transaction
        ' alone.
        Adapter_Output.GetStringBuilder().Clear()
        PICkitS.I2CS.Master_Transaction(Line)
        Return Last_Adapter_Line()
    End Function

    <Fact>
    Public Sub Start_Configures_Interactive_Mode_At_Address_10()
        Assert.Contains("configured for Interactive I2C Slave mode with slave address 0x10", Log)
        Assert.Equal("10", Find(Of NumericUpDown)("NumericUpDown_Slave_Addr").Text)
        Assert.Equal("adapter: Interactive mode, slave 0x10, mask 0x00", Last_Adapter_Line())
    End Sub

    <Fact>
    Public Sub Apply_Sets_The_Slave_Address()
        Find(Of NumericUpDown)("NumericUpDown_Slave_Addr").Value = &H22
        Find(Of Button)("Button_Apply_Addr").PerformClick()

        Assert.Equal("adapter: Interactive mode, slave 0x22, mask 0x00", Last_Adapter_Line())
        Assert.Contains("Slave address set to 0x22", Log)
    End Sub

    <Fact>
    Public Sub Default_Mode_Holds_Both_Bytes()
        Find(Of TextBox)("TextBox_Default_Byte_0").Text = "1"
        Find(Of TextBox)("TextBox_Default_Bytes_1_N").Text = "a2"
        Find(Of RadioButton)("RadioButton_Default").Checked = True

        Assert.Equal("adapter: Default mode, slave 0x10, mask 0x00, byte 0 = 0x01, bytes 1-N = 0xa2", Last_Adapter_Line())
        Assert.Contains("configured for Default I2C Slave mode with slave address 0x10", Log)
    End Sub

    <Fact>
    Public Sub Default_Mode_With_A_Blank_Or_Bad_Box_Leaves_The_Adapter()
        Find(Of TextBox)("TextBox_Default_Byte_0").Text = "1"
        Find(Of RadioButton)("RadioButton_Default").Checked = True

        ' Only byte 0 is filled and the other box is blank, so the adapter must keep the startup
        ' configuration.
        Assert.Equal(Color.Red.ToArgb(), Colour_Of("Default textboxes cannot be blank . . .").ToArgb())
        Assert.Equal("adapter: Interactive mode, slave 0x10, mask 0x00", Last_Adapter_Line())

        Find(Of TextBox)("TextBox_Default_Bytes_1_N").Text = "zz"
        ' Going back to Interactive first makes the next check of Default fire again; the assert
        ' below then shows that Default printed nothing after it.
        Find(Of RadioButton)("RadioButton_Interactive").Checked = True
        Find(Of RadioButton)("RadioButton_Default").Checked = True

        Assert.Equal(Color.Red.ToArgb(), Colour_Of("Default textboxes must hold hex bytes . . .").ToArgb())
        Assert.Equal("adapter: Interactive mode, slave 0x10, mask 0x00", Last_Adapter_Line())
    End Sub

    <Fact>
    Public Sub Interactive_Mode_After_Another_Mode()
        Find(Of RadioButton)("RadioButton_Auto").Checked = True
        Find(Of RadioButton)("RadioButton_Interactive").Checked = True

        Assert.Equal("adapter: Interactive mode, slave 0x10, mask 0x00", Last_Adapter_Line())
    End Sub

    <Fact>
    Public Sub Auto_Mode_Holds_The_21_Byte_Table()
        Find(Of RadioButton)("RadioButton_Auto").Checked = True

        Assert.Equal("adapter: Auto mode, slave 0x10, mask 0x00, table = " &
                     "20 10 00 00 41 21 02 23 45 40 22 02 67 89 80 00 00 00 00 00 00", Last_Adapter_Line())
        Assert.Contains("configured for Auto I2C Slave mode with slave address 0x10", Log)
    End Sub

    <Fact>
    Public Sub Closing_The_Window_Closes_The_Adapter()
        Form.Close()

        ' Configure returns False once Device.Is_Open is cleared, so False shows that closing the
        ' form ran Cleanup.
        Assert.False(PICkitS.I2CS.Set_I2CSlave_Address_and_Mask(&H10, &H0))
    End Sub

    <Fact>
    Public Sub Master_Write_Is_Logged_In_Hex()
        ' With no "r" part this is a write, so Interactive mode raises Write with bytes 0a and ff;
        ' the log shows them unpadded, each followed by a space.
        PICkitS.I2CS.Master_Transaction("w 10 0a ff")

        Assert.Contains("Write event triggered.", Log)
        Assert.Contains("a ff " & vbLf, Log)
    End Sub

    <Fact>
    Public Sub Master_Receive_Is_Answered_From_Its_Box()
        ' "r 10 1" has no written bytes, so Receive is raised; a blank box or "100", which is over
        ' a byte, ends the read with Reset_Control_Block instead.
        Assert.Equal("master read: 5a", Answer_With("TextBox_Interactive_Receive", "5a", "r 10 1"))
        Assert.Contains("Responded with 5a", Log)

        Assert.Equal("master read nothing", Answer_With("TextBox_Interactive_Receive", "", "r 10 1"))
        Assert.Equal(Color.Red.ToArgb(), Colour_Of("Receive textbox cannot be blank . . .").ToArgb())

        Assert.Equal("master read nothing", Answer_With("TextBox_Interactive_Receive", "100", "r 10 1"))
        Assert.Equal(Color.Red.ToArgb(), Colour_Of("Receive textbox must hold a hex byte . . .").ToArgb())
    End Sub

    <Fact>
    Public Sub Master_Read_Is_Answered_From_Both_Boxes()
        Find(Of TextBox)("TextBox_Interactive_Read_0").Text = "12"
        ' A write followed by "r" raises Read with the written byte 00, and the answer is box 0
        ' then box 1.
        Assert.Equal("master read: 12 34", Answer_With("TextBox_Interactive_Read_1", "34", "w 10 00 r 2"))
        Assert.Contains("Read event triggered.", Log)

        Assert.Equal("master read nothing", Answer_With("TextBox_Interactive_Read_1", "", "w 10 00 r 2"))
        Assert.Equal(Color.Red.ToArgb(), Colour_Of("Read textboxes cannot be blank . . .").ToArgb())

        Assert.Equal("master read nothing", Answer_With("TextBox_Interactive_Read_1", "zz", "w 10 00 r 2"))
        Assert.Equal(Color.Red.ToArgb(), Colour_Of("Read textboxes must hold hex bytes . . .").ToArgb())
    End Sub

    <Fact>
    Public Sub Transaction_To_Another_Address_Raises_Nothing()
        ' 0x11 Xor 0x10 is 0x01, and with mask 0 no bit is don't-care, so no slave answers and no
        ' event is raised.
        PICkitS.I2CS.Master_Transaction("w 11 01")
        PICkitS.I2CS.Master_Transaction("r 11 1")

        Assert.DoesNotContain("triggered", Log)
    End Sub

    <Fact>
    Public Sub Line_That_Is_No_Transaction_Logs_The_Error()
        PICkitS.I2CS.Master_Transaction("x 10")

        Assert.Equal(Color.Red.ToArgb(), Colour_Of("Error event triggered.").ToArgb())
    End Sub

    <Fact>
    Public Sub Transaction_From_Another_Thread_Reaches_The_Log()
        ' The loop pumps the UI thread's messages while the master thread runs, so any work its
        ' handler passes to the UI thread can finish. The ten-second limit makes a stuck thread
        ' fail the assert instead of hanging the test.
        Dim Master As New Threading.Thread(Sub() PICkitS.I2CS.Master_Transaction("w 10 5"))
        Master.Start()
        Dim Deadline As Date = Now.AddSeconds(10)
        Do While Master.IsAlive And Now < Deadline
            Application.DoEvents()
        Loop

        Assert.False(Master.IsAlive)
        Assert.Contains("5 " & vbLf, Log)
    End Sub

End Class
