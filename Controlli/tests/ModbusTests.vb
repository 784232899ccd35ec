Imports System.IO
Imports System.IO.Ports
Imports System.Linq
Imports Controlli

''' <summary>
''' clsModbus's coil, discrete-input, input-register and single-write calls against a generic
''' slave: Debian's pymodbus, which tests/modbus_slave.py starts at address 1 with the values below.
''' </summary>
Public Class ModbusTests
    Private Const Device = "/dev/ttyUSB18"

    <Fact>
    Public Sub CoilsInputsAndRegistersReadAndWriteOnAGenericSlave()
        ' After the device come the coils, discrete inputs and input registers the slave starts
        ' with, in that order.
        Dim slave = {"/usr/bin/python3", Path.Combine(StandIn.Root, "Controlli/tests/modbus_slave.py"), Device, "1,0,1,1,0,0,0,0,1,1", "0,1,1", "300,65535"}
        Using New StandIn(Device, slave)
            Dim com As New clsSeriale
            com.Serial_Open(Device, 9600, Parity.None, 8, StopBits.One, 1000, Handshake.None)
            Dim log As New clsLog(100)
            Dim modbus As New clsModbus With {.Address = 1, .nRetry = 3, .Timeout = 1000}
            modbus.Modbus_setSerial(com)
            modbus.setLog(log)

            ' Bit-packed, first coil in the least significant bit.
            Assert.Equal("0D-03", BitConverter.ToString(modbus.Read_Coils(0, 10), 3, 2))
            Assert.Equal("06", BitConverter.ToString(modbus.Read_Discrete_Inputs(0, 3), 3, 1))
            Assert.Equal({300, 65535}, modbus.Read_Input_Registers(0, 2))

            ' FF00 turns coil 1 on, so 0D becomes 0F. The 8-byte reply is the slave's echo.
            Assert.Equal(8, modbus.Write_Single_Coil(1, &HFF00).Length)
            Assert.Equal("0F-03", BitConverter.ToString(modbus.Read_Coils(0, 10), 3, 2))
            ' The bytes 80 02 set coil 7 and coil 9 and clear all the others among the ten.
            Assert.Equal(8, modbus.Write_Multiple_Coils(0, 10, {&H80, &H2}).Length)
            Assert.Equal("80-02", BitConverter.ToString(modbus.Read_Coils(0, 10), 3, 2))
            ' 4660 is 0x1234. Reading two holding registers from address 1 gives register 1, still
            ' 0, then register 2.
            Assert.Equal(8, modbus.Write_Single_Register(2, 4660).Length)
            Assert.Equal({0, 4660}, modbus.Read_Holding_Registers(1, 2))

            ' Drains the log so the next check shows that the rejected value (only FF00 or 0000
            ' are used elsewhere) throws without logging anything.
            Do While log.getLog() <> ""
            Loop
            Assert.Throws(Of ApplicationException)(Function() modbus.Write_Single_Coil(1, 1))
            Assert.Equal("", log.getLog())

            ' No slave answers at address 7; after the retries the call returns an empty array
            ' instead of throwing.
            modbus.Address = 7
            Assert.Empty(modbus.Read_Input_Registers(0, 1))
            com.Serial_Close()
        End Using
    End Sub
End Class
