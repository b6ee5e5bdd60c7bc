' Stand-in for the serial I2C adapter and its driver, which can't be had here. It keeps the state
' that the driver's calls give the adapter and prints it to standard output, and it plays the bus
' master: each line read from standard input is one master transaction (see README.md).

''' <summary>Opens, closes and resets the stand-in adapter.</summary>
Public Class Device

    Friend Shared Is_Open As Boolean
    Private Shared Master_Thread As Threading.Thread

    Public Shared Function Initialize_PICkitSerial() As Boolean

        Is_Open = True
        If Master_Thread Is Nothing Then
            Master_Thread = New Threading.Thread(AddressOf Read_Master_Lines)
            Master_Thread.IsBackground = True
            Master_Thread.Start()
        End If
        Return True

    End Function

    Private Shared Sub Read_Master_Lines()

        Dim Line As String = Console.ReadLine()
        Do While Line IsNot Nothing
            I2CS.Master_Transaction(Line)
            Line = Console.ReadLine()
        Loop

    End Sub

    Public Shared Sub Cleanup()

        Is_Open = False

    End Sub

    ''' <summary>Ends the pending read without an answer.</summary>
    Public Shared Sub Reset_Control_Block()

        Console.WriteLine("master read nothing")

    End Sub

End Class

''' <summary>The adapter as an I2C slave: its modes, its address and the master's events.</summary>
Public Class I2CS

    Public Shared Event Receive(ByVal Slave_Addr As Byte)
    Public Shared Event Read(ByVal Slave_Addr As Byte, ByVal Byte_Count As UInt16, ByRef Data() As Byte)
    Public Shared Event Write(ByVal Slave_Addr As Byte, ByVal Byte_Count As UInt16, ByRef Data() As Byte)
    Public Shared Event [Error]()

    ' What the adapter holds, as the last configuration left it.
    Private Shared Mode As String = "No"
    Private Shared Slave_Address As Byte
    Private Shared Address_Mask As Byte
    Private Shared Default_First_Byte As Byte
    Private Shared Default_Next_Bytes As Byte
    Private Shared Auto_Table() As Byte = {}

    ' "w AA B1 B2 ...", "r AA N" or "w AA B1 ... r N", in hex.
    Private Shared ReadOnly Transaction As New Regex(
        "^\s*(w\s+(?<addr>[0-9a-f]{1,2})(?<written>(\s+[0-9a-f]{1,2})*)(\s+r\s+(?<count>[0-9a-f]{1,4}))?|r\s+(?<addr>[0-9a-f]{1,2})\s+(?<count>[0-9a-f]{1,4}))\s*$",
        RegexOptions.IgnoreCase)

    Public Shared Function Configure_PICkitSerial_For_I2CSlave_Interactive_Mode(ByVal Slave_Addr As Byte, ByVal Mask As Byte) As Boolean

        Return Configure("Interactive", Slave_Addr, Mask)

    End Function

    Public Shared Function Configure_PICkitSerial_For_I2CSlave_Default_Mode(ByVal Slave_Addr As Byte, ByVal Mask As Byte,
                                                                           ByVal First_Byte As Byte, ByVal Next_Bytes As Byte) As Boolean

        If Not Device.Is_Open Then Return False
        Default_First_Byte = First_Byte
        Default_Next_Bytes = Next_Bytes
        Return Configure("Default", Slave_Addr, Mask)

    End Function

    Public Shared Function Configure_PICkitSerial_For_I2CSlave_Auto_Mode(ByVal Slave_Addr As Byte, ByVal Mask As Byte, ByVal Byte_Count As Integer,
                                                                        ByVal Data() As Byte, ByRef Error_String As String) As Boolean

        If Not Device.Is_Open Then
            Error_String = "adapter not open"
            Return False
        End If
        Auto_Table = Data.Take(Byte_Count).ToArray()
        Return Configure("Auto", Slave_Addr, Mask)

    End Function

    Public Shared Function Set_I2CSlave_Address_and_Mask(ByVal Slave_Addr As Byte, ByVal Mask As Byte) As Boolean

        Return Configure(Mode, Slave_Addr, Mask)

    End Function

    ''' <summary>Hands the bytes to the master that is reading.</summary>
    Public Shared Function Send_Bytes(ByVal Byte_Count As Integer, ByVal Data() As Byte, ByRef Error_String As String) As Boolean

        If Not Device.Is_Open Then
            Error_String = "adapter not open"
            Return False
        End If
        Console.WriteLine("master read: " & Hex_Bytes(Data.Take(Byte_Count)))
        Return True

    End Function

    Private Shared Function Configure(ByVal New_Mode As String, ByVal Slave_Addr As Byte, ByVal Mask As Byte) As Boolean

        If Not Device.Is_Open Then Return False
        Mode = New_Mode
        Slave_Address = Slave_Addr
        Address_Mask = Mask

        Dim State As String = "adapter: " & Mode & " mode, slave 0x" & Slave_Addr.ToString("x2") & ", mask 0x" & Mask.ToString("x2")
        If Mode = "Default" Then
            State &= ", byte 0 = 0x" & Default_First_Byte.ToString("x2") & ", bytes 1-N = 0x" & Default_Next_Bytes.ToString("x2")
        ElseIf Mode = "Auto" Then
            State &= ", table = " & Hex_Bytes(Auto_Table)
        End If
        Console.WriteLine(State)
        Return True

    End Function

    ''' <summary>Plays the bus master for one line of the form above; any other line is a bus error.</summary>
    Public Shared Sub Master_Transaction(ByVal Line As String)

        Dim Found As Match = Transaction.Match(Line)
        If Not Found.Success Then
            RaiseEvent [Error]()
            Return
        End If

        Dim Addr As Byte = Convert.ToByte(Found.Groups("addr").Value, 16)
        Dim Written() As Byte = Found.Groups("written").Value.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries) _
                                     .Select(Function(Text) Convert.ToByte(Text, 16)).ToArray()
        Dim Reads As Boolean = Found.Groups("count").Success

        ' The mask's set bits are don't-care.
        If Not Device.Is_Open OrElse ((Addr Xor Slave_Address) And Not Address_Mask) <> 0 Then
            Console.WriteLine("no slave answered at 0x" & Addr.ToString("x2"))
        ElseIf Mode = "Interactive" Then
            If Not Reads Then
                RaiseEvent Write(Addr, Written.Length, Written)
            ElseIf Not Found.Groups("written").Success Then
                RaiseEvent Receive(Addr)
            Else
                RaiseEvent Read(Addr, Written.Length, Written)
            End If
        ElseIf Mode = "Default" And Reads Then
            Dim Count As Integer = Convert.ToUInt16(Found.Groups("count").Value, 16)
            Console.WriteLine("master read: " & Hex_Bytes(Enumerable.Range(0, Count).Select(Function(i) If(i = 0, Default_First_Byte, Default_Next_Bytes))))
        End If

    End Sub

    Private Shared Function Hex_Bytes(ByVal Data As IEnumerable(Of Byte)) As String

        Return String.Join(" ", Data.Select(Function(Value) Value.ToString("x2")))

    End Function

End Class
