' Stand-in for the RFID reader hardware: the FTDI USB bus (RenleTro.FTDI) and the ThingMagic Mercury
' reader module (RenleTro.RFID.ThingMagic). The reader's field is a plain text file, one EPC in hex a
' line, named by the environment variable VS_RFID_FIELD: while that file exists the bus lists one
' reader, and every inventory reports the tags whose lines stand in the file at that moment.
Imports System.IO

Namespace RenleTro.FTDI

    Public Class FTDI
        ''' <summary>(USB vendor id &lt;&lt; 16) Or product id of the stand-in reader's FTDI chip.</summary>
        Public Const UM245R As UInteger = &H4036001UI
        Public Const TMUSBSERIAL As UInteger = &H4036001UI
        ''' <summary>The FTDI serial number of the stand-in reader.</summary>
        Public Const ReaderSerial As String = "FTVS0001"

        Public Enum StatusCode
            OK = 0
            FT_OK = 0
            Success = 0
            IOError = 4
        End Enum

        Public Enum DeviceID As UInteger
            FTDI2232H = &H4036001UI
        End Enum

        Public Enum Data_Bits
            FT_BITS_8 = 8
        End Enum

        Public Enum Parity
            FT_PARITY_NONE = 0
        End Enum

        Public Enum Stop_Bits
            FT_STOP_BITS_1 = 0
        End Enum

        Public Class DeviceInfo
            Public ID As UInteger
            Public SerialNumber As String
        End Class

        ''' <summary>The tag-field file, or Nothing when the variable is not set.</summary>
        Public Shared Function FieldFile() As String
            Dim path = Environment.GetEnvironmentVariable("VS_RFID_FIELD")
            Return If(String.IsNullOrWhiteSpace(path), Nothing, path)
        End Function

        Friend Shared Function ReaderPresent() As Boolean
            Return FieldFile() IsNot Nothing AndAlso File.Exists(FieldFile())
        End Function

        Public Shared Function ListDevices(ByRef devices As List(Of DeviceInfo), ByRef status As StatusCode) As Boolean
            devices = New List(Of DeviceInfo)
            If ReaderPresent() Then devices.Add(New DeviceInfo With {.ID = UM245R, .SerialNumber = ReaderSerial})
            status = StatusCode.OK
            Return True
        End Function

        Public Shared Function GetDeviceList(ByRef devices As List(Of DeviceInfo), ByRef status As StatusCode) As Boolean
            Return ListDevices(devices, status)
        End Function

        Public Shared Function GetDeviceInfoList(ByRef devices As List(Of DeviceInfo), ByRef status As StatusCode) As Boolean
            Return ListDevices(devices, status)
        End Function

        Public Shared Function GetDeviceByIndex(index As Integer, ByRef info As DeviceInfo) As Boolean
            Dim devices As List(Of DeviceInfo) = Nothing
            ListDevices(devices, Nothing)
            info = If(index < devices.Count, devices(index), Nothing)
            Return info IsNot Nothing
        End Function
    End Class

End Namespace

Namespace RenleTro.RFID.ThingMagic

    Public Enum Antennas
        Antenna1 = 1
        ONE = 1
        Antenna2 = 2
    End Enum

    Public Enum AntennaSelection
        Automatic = 0
        Antenna1 = 1
        Antenna2 = 2
    End Enum

    Public Enum RegionCodes
        NORTH_AMERICA = 1
    End Enum

    Public Enum ReaderConfigCode
        CountryCode
        HIGH_SPEED_tuning
        AntennaDetection
        PowerSupply
    End Enum

    Public Enum ProtocolValue
        InventorySession
        TgtPrime
        InventoryTarget
        Q
    End Enum

    <Flags> Public Enum MetaDataFlags
        Protocol = 1
        TxPower = 2
        All = &HFFFF
    End Enum

    Public Enum MemoryLocation
        UserData = 0
    End Enum

    Public Class ReaderInformation
        Public HardwareVersion As Integer = 5
    End Class

    ''' <summary>USB serial link to the reader with this FTDI serial number.</summary>
    Public Class FTDIUSBConnection
        Public ReadOnly SerialNumber As String
        Public ReadOnly BaudRate As Integer

        Public Sub New(serialNumber As String, baudRate As Integer, dataBits As RenleTro.FTDI.FTDI.Data_Bits,
                       parity As RenleTro.FTDI.FTDI.Parity, stopBits As RenleTro.FTDI.FTDI.Stop_Bits)
            Me.SerialNumber = serialNumber
            Me.BaudRate = baudRate
        End Sub
    End Class

    ''' <summary>The reader module. Commands return True on success; on failure CommError is non-zero.</summary>
    Public Class MercuryComm
        Public Const ModuleSerial As String = "M6E-VS-0001"
        Private mOpen As Boolean
        Private mLastTags As New List(Of C1G2.RFIDTag)
        Private mCommError As Integer
        Private mReadPower As UShort
        Private ReadOnly mInfo As New ReaderInformation

        Public Sub Init(comPort As String)
            Init(comPort, 115200)
        End Sub

        ''' <summary>The stand-in answers on a COM port named like its FTDI serial number.</summary>
        Public Sub Init(comPort As String, baudRate As Integer)
            ' The baud rate is not used here. The port opens only when its name equals
            ' ReaderSerial and the field file exists, whereas a real serial link has to run at the
            ' reader's own baud rate.
            mOpen = comPort = RenleTro.FTDI.FTDI.ReaderSerial AndAlso RenleTro.FTDI.FTDI.ReaderPresent()
            mCommError = If(mOpen, 0, 1)
        End Sub

        Public Sub Init(connection As FTDIUSBConnection)
            Init(connection.SerialNumber, connection.BaudRate)
        End Sub

        Public ReadOnly Property IsInitialized As Boolean
            Get
                Return mOpen
            End Get
        End Property

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return mOpen AndAlso RenleTro.FTDI.FTDI.ReaderPresent()
            End Get
        End Property

        Public Sub Dispose()
            mOpen = False
        End Sub

        Public ReadOnly Property SerialNumber As String
            Get
                Return If(mOpen, ModuleSerial, Nothing)
            End Get
        End Property

        Public ReadOnly Property CommError As Integer
            Get
                Return mCommError
            End Get
        End Property

        Public ReadOnly Property ReaderInfo As ReaderInformation
            Get
                Return mInfo
            End Get
        End Property

        Public ReadOnly Property MetaContent As Integer
            Get
                Return MetaDataFlags.All
            End Get
        End Property

        Public ReadOnly Property MinTxPower_dBm As Double
            Get
                Return 5.0
            End Get
        End Property

        Public ReadOnly Property MaxTxPower_dBm As Double
            Get
                Return 31.5
            End Get
        End Property

        ''' <summary>True while the port is open and the device is still on the bus; else the link is lost.</summary>
        Private Function Answer() As Boolean
            If IsConnected Then
                mCommError = 0
                Return True
            End If
            mOpen = False
            mCommError = 1
            Return False
        End Function

        Public Function GetRegion(ByRef region As RegionCodes) As Boolean
            region = RegionCodes.NORTH_AMERICA
            Return Answer()
        End Function

        Public Function set_AntennaConfig(config As Integer) As Boolean
            Return Answer()
        End Function

        ''' <summary>
        ''' The region argument is ignored, so GetRegion keeps giving NORTH_AMERICA. On a real
        ''' reader, the region set here is the one that reads back.
        ''' </summary>
        Public Function SetRegion(region As RegionCodes) As Boolean
            Return Answer()
        End Function

        Public Function ConfigReaderOptions(code As ReaderConfigCode, value As Integer) As Boolean
            Return Answer()
        End Function

        Public Function GetReaderInfo() As Boolean
            Return Answer()
        End Function

        ''' <summary>Power in hundredths of a dBm, refused outside the reader's limits.</summary>
        Public Function SetReadTxPower(power As UShort) As Boolean
            ' The stored power never changes which tags an inventory reports. On real hardware,
            ' the transmit power sets how far away a tag can still be read.
            If power < MinTxPower_dBm * 100 OrElse power > MaxTxPower_dBm * 100 Then Return False
            mReadPower = power
            Return Answer()
        End Function

        Public Function SetWriteTxPower(power As UShort) As Boolean
            Return power >= MinTxPower_dBm * 100 AndAlso power <= MaxTxPower_dBm * 100 AndAlso Answer()
        End Function

        Public Function SetAntenna(txAntenna As Antennas, rxAntenna As Antennas) As Boolean
            Return Answer()
        End Function

        Public Function SetGen2Protocol(parameter As ProtocolValue, [option] As Byte, value1 As Byte?, value2 As Byte?) As Boolean
            Return Answer()
        End Function

        Public Function GetTemp(ByRef degreesC As Byte) As Boolean
            ' This temperature is always the fixed 35, unlike a real reader, which reports the
            ' module's measured temperature.
            degreesC = 35
            Return Answer()
        End Function

        Private mIndicator As Integer

        ''' <summary>Sets the indicator (LED) output; 0 is off.</summary>
        Public Function SetIndicator(value As Integer) As Boolean
            If Not Answer() Then Return False
            mIndicator = value
            Return True
        End Function

        Public Function Set_uBaudRate(baudRate As Integer) As Boolean
            Return Answer()
        End Function

        ''' <summary>Runs an inventory: the tags are the EPC lines of the field file now.</summary>
        Public Function GetTagsFound(timeout_ms As UShort, ByRef tagCount As Byte) As Boolean
            ' The timeout is ignored and the tag set is taken from the file at once, whereas a
            ' real inventory searches over the air for up to that time.
            tagCount = 0
            If Not Answer() Then Return False
            Try
                mLastTags = ReadField().Select(Function(line) New C1G2.RFIDTag(line)).ToList()
            Catch ex As IOException
                mLastTags = New List(Of C1G2.RFIDTag)
            End Try
            tagCount = CByte(Math.Min(mLastTags.Count, 255))
            Return True
        End Function

        Public Function ReadSingleTagISO6B(antenna As AntennaSelection, bank As C1G2.MemoryBank, address As Integer, antennaIndex As Byte,
                                           timeout_ms As UShort, ByRef tagCount As Byte) As Boolean
            ' The antenna, bank, address and antenna index are ignored. This runs the same
            ' file-based inventory as GetTagsFound instead of reading tag memory.
            Return GetTagsFound(timeout_ms, tagCount)
        End Function

        Public Function GetTagData(flags As MetaDataFlags, ByRef tags As List(Of C1G2.RFIDTag)) As Boolean
            tags = New List(Of C1G2.RFIDTag)(mLastTags)
            Return Answer()
        End Function

        ''' <summary>Writes words into the EPC bank (word 2 is the first EPC word) of the one tag in the field.</summary>
        Public Function WriteTagEpcHex(antenna As Integer, bank As C1G2.MemoryBank, wordAddress As Integer, data As UShort()) As Boolean
            If Not Answer() Then Return False
            Dim lines = File.ReadAllLines(RenleTro.FTDI.FTDI.FieldFile()).ToList()
            Dim tagLines = lines.Select(Function(l, i) New With {.Line = l.Trim(), .Index = i}).Where(Function(x) x.Line.Length > 0).ToList()
            If tagLines.Count <> 1 OrElse bank <> C1G2.MemoryBank.Epc OrElse wordAddress < 2 Then Return False
            Dim words = C1G2.RFIDTag.HexToBytes(tagLines(0).Line).ToList()
            Dim start = (wordAddress - 2) * 2
            While words.Count < start + data.Length * 2
                words.Add(0)
            End While
            For i = 0 To data.Length - 1
                words(start + i * 2) = CByte(data(i) >> 8)
                words(start + i * 2 + 1) = CByte(data(i) And &HFF)
            Next
            lines(tagLines(0).Index) = BitConverter.ToString(words.ToArray()).Replace("-", "")
            File.WriteAllLines(RenleTro.FTDI.FTDI.FieldFile(), lines)
            Return True
        End Function

        Private Shared Function ReadField() As IEnumerable(Of String)
            Return File.ReadAllLines(RenleTro.FTDI.FTDI.FieldFile()).Select(Function(l) l.Trim()).
                Where(Function(l) l.Length > 0 AndAlso l.All(AddressOf Uri.IsHexDigit)).Distinct(StringComparer.OrdinalIgnoreCase)
        End Function
    End Class

End Namespace

Namespace RenleTro.RFID.ThingMagic.C1G2

    Public Enum Session
        S0 = 0
    End Enum

    Public Enum Target
        A = 0
        B = 1
    End Enum

    Public Enum MemoryBank
        Reserved = 0
        Epc = 1
    End Enum

    ''' <summary>The protocol-level data a reader reports for a tag: the air protocol and the EPC bank.</summary>
    Public Class TagProtocol
        Public ReadOnly Name As String = "GEN2"
        Public ReadOnly Epc As Byte()

        Public Sub New(epc As Byte())
            Me.Epc = epc
        End Sub
    End Class

    ''' <summary>One tag seen by the reader.</summary>
    Public Class RFIDTag
        Public ReadOnly EPC As Byte()
        Public ReadOnly EPCString As String
        Public ReadOnly Protocol As TagProtocol
        ''' <summary>The Omega128 id of the tag, blank when it is not an Omega128 tag.</summary>
        Public ReadOnly tag_id As String
        Public ReadOnly UID As String

        Public Sub New(epcHex As String)
            EPC = HexToBytes(epcHex)
            EPCString = BitConverter.ToString(EPC).Replace("-", "")
            Protocol = New TagProtocol(EPC)
            Dim omega = RenleTro.CabineTRACK.Omega.OMEGA128.Parse(EPC)
            tag_id = If(omega Is Nothing, "", omega.Id)
            UID = EPCString
        End Sub

        Public Shared Function CreateList() As List(Of RFIDTag)
            Return New List(Of RFIDTag)
        End Function

        Public Shared Function HexToBytes(hex As String) As Byte()
            hex = hex.Replace(" ", "")
            If hex.Length Mod 2 = 1 Then hex = "0" & hex
            Return Enumerable.Range(0, hex.Length \ 2).Select(Function(i) Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray()
        End Function
    End Class

End Namespace
