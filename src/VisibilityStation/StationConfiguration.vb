' Holds the station's settings as typed properties on a Westwind AppConfiguration, so the base
' class can read and write them through a configuration provider. The constructor fills every
' backing field from the private constants via SetDefaults, so the object has complete values
' before anything is loaded. OnCreateDefaultProvider is called by the base class when it needs a
' provider. It points that provider at an XML file under a fixed directory, creating the directory
' first if it is absent. HostAddress is the only derived value; it joins the stored host address
' and port.
Imports Westwind.Utilities.Configuration

Namespace VisibilityStation
Public Class StationConfiguration
	Inherits AppConfiguration

#Region " Private Constants "

	Private Const DEFAULT_SECTION_NAME As String = "VisibilityStation"

	Private Const DEFAULT_HOST_IP_ADRS As String = "172.16.31.64"
	Private Const DEFAULT_HOST_PORT As Integer = 14220
	Private Const DEFAULT_FTDI_SERIAL_NUMBER As String = "VszE3PyWU0sG/AwIowG+JPE7SRSE1dmElTzA26m7uJo="
	Private Const DEFAULT_RG900_SERIAL_NUMBER As String = "xxx"
	''' <summary>
	''' The default power of 18 dBm lies inside the 5.0 to 31.5 span given by DEFAULT_MIN_TX_DBM and
	''' DEFAULT_MAX_TX_DBM. Nothing in this class keeps a stored power inside that span.
	''' </summary>
	Private Const DEFAULT_RG900_TX_POWER_dBm As Double = 18D
	Private Const DEFAULT_ENBALE_DEBUG_IO As Boolean = False
	Private Const DEFAULT_USE_MULTIANTENNA As Boolean = False
	Private Const DEFAULT_HID_INSTALL_PATH As String = "192.168.0.251"
	Private Const DEFAULT_ENABLE_AUTOMATIC_HID_PATCH As Boolean = False
	Private Const DEFAULT_HID_SERIAL_NUM As String = "xxx"
	Private Const DEFAULT_INSTALLED_RESOURCE_CODE As String = "xxx"
	Private Const DEFAULT_PRINTER_IP_ADDRESS As String = "127.0.0.1"
	Private Const DEFAULT_IS_REWMJ As Boolean = False
	Private Const DEFAULT_ACTIVATION_KEY As String = ""
	Private Const DEFAULT_LICENSE_KEY As String = ""
	''' <summary>
	''' Public together with the file name so other code can locate the settings file. The trailing
	''' slash lets OnCreateDefaultProvider join the two by plain concatenation, giving
	''' /var/lib/VisibilityStation/VisibilityStation.config.xml.
	''' </summary>
	Public Const ROOT_DRIVE_NAME As String = "/var/lib/VisibilityStation/"
	Public Const STATION_CFG_FILE_NAME_XML As String = "VisibilityStation.config.xml"
	Private Const DEFAULT_PASSWORD As String = ""
	Private Const DEFAULT_USER_NAME As String = ""
	Private Const DEFAULT_STATION_NAME As String = "Station"
	Private Const DEFAULT_IS_RFID As Boolean = True
	Private Const DEFAULT_MAX_TX_DBM As Double = 31.5
	Private Const DEFAULT_MIN_TX_DBM As Double = 5.0
	Private Const DEFAULT_TRAQ_DEVICE_CAL_ON_STARTUP As Integer = 0
	Private Const DEFAULT_BAUD_RATE As Integer = 115200
	Private Const DEFAULT_READ_TIME_US As Integer = 500000

#End Region ' Private Constants

#Region " Private Members "

	''' <summary>
	''' Backing fields for the properties below. The accessors pass values straight through with no
	''' checks, so any value is kept exactly as given, including Nothing for the strings.
	''' </summary>
	Private _RG900_SerialNumber As String
	Private _RG900_TxPower_dBm As Double
	Private _HostIPAdrs As String
	Private _HostPort As Integer
	Private _UseMultiAntenna As Boolean
	Private _InstalledResourceCode As String
	Private _VerboseLoggingEnabled As Boolean
	Private _PrinterIPAddress As String
	Private _RunStationAsReWMJ As Boolean
	Private _ActivationKey As String
	Private _LicenseKey As String
	Private _Password As String
	Private _UserName As String
	Private _StationName As String
	Private _IsRFID As Boolean
	Private _MaxTxDbmValue As Double
	Private _MinTxDbmValue As Double
	Private _TraqDeviceCalOnStartup As Integer
	Private _BaudRate As Integer
	Private _ReadTimeUS As Integer

#End Region ' Private Members

#Region " Properties "

	Public Property RG900_SerialNumber() As String
		Get
			Return Me._RG900_SerialNumber
		End Get
		Set(value As String)
			Me._RG900_SerialNumber = value
		End Set
	End Property
	Public Property RG900_TxPower_dBm() As Double
		Get
			Return Me._RG900_TxPower_dBm
		End Get
		Set(value As Double)
			Me._RG900_TxPower_dBm = value
		End Set
	End Property
	Public Property HostIPAdrs() As String
		Get
			Return Me._HostIPAdrs
		End Get
		Set(value As String)
			Me._HostIPAdrs = value
		End Set
	End Property
	Public Property HostPort() As Integer
		Get
			Return Me._HostPort
		End Get
		Set(value As Integer)
			Me._HostPort = value
		End Set
	End Property
	Public Property UseMultiAntenna() As Boolean
		Get
			Return Me._UseMultiAntenna
		End Get
		Set(value As Boolean)
			Me._UseMultiAntenna = value
		End Set
	End Property
	Public Property InstalledResourceCode() As String
		Get
			Return Me._InstalledResourceCode
		End Get
		Set(value As String)
			Me._InstalledResourceCode = value
		End Set
	End Property
	Public Property VerboseLoggingEnabled() As Boolean
		Get
			Return Me._VerboseLoggingEnabled
		End Get
		Set(value As Boolean)
			Me._VerboseLoggingEnabled = value
		End Set
	End Property
	Public Property PrinterIPAddress() As String
		Get
			Return Me._PrinterIPAddress
		End Get
		Set(value As String)
			Me._PrinterIPAddress = value
		End Set
	End Property
	Public Property RunStationAsReWMJ() As Boolean
		Get
			Return Me._RunStationAsReWMJ
		End Get
		Set(value As Boolean)
			Me._RunStationAsReWMJ = value
		End Set
	End Property
	Public Property ActivationKey() As String
		Get
			Return Me._ActivationKey
		End Get
		Set(value As String)
			Me._ActivationKey = value
		End Set
	End Property
	Public Property LicenseKey() As String
		Get
			Return Me._LicenseKey
		End Get
		Set(value As String)
			Me._LicenseKey = value
		End Set
	End Property
	Public Property Password() As String
		Get
			Return Me._Password
		End Get
		Set(value As String)
			Me._Password = value
		End Set
	End Property
	Public Property UserName() As String
		Get
			Return Me._UserName
		End Get
		Set(value As String)
			Me._UserName = value
		End Set
	End Property
	Public Property StationName() As String
		Get
			Return Me._StationName
		End Get
		Set(value As String)
			Me._StationName = value
		End Set
	End Property
	Public Property IsRFID() As Boolean
		Get
			Return Me._IsRFID
		End Get
		Set(value As Boolean)
			Me._IsRFID = value
		End Set
	End Property
	Public Property MaxTxDbmValue() As Double
		Get
			Return Me._MaxTxDbmValue
		End Get
		Set(value As Double)
			Me._MaxTxDbmValue = value
		End Set
	End Property
	Public Property MinTxDbmValue() As Double
		Get
			Return Me._MinTxDbmValue
		End Get
		Set(value As Double)
			Me._MinTxDbmValue = value
		End Set
	End Property
	Public Property TraqDeviceCalOnStartup() As Integer
		Get
			Return Me._TraqDeviceCalOnStartup
		End Get
		Set(value As Integer)
			Me._TraqDeviceCalOnStartup = value
		End Set
	End Property
	Public Property BaudRate() As Integer
		Get
			Return Me._BaudRate
		End Get
		Set(value As Integer)
			Me._BaudRate = value
		End Set
	End Property
	Public Property ReadTimeUS() As Integer
		Get
			Return Me._ReadTimeUS
		End Get
		Set(value As Integer)
			Me._ReadTimeUS = value
		End Set
	End Property
	''' <summary>
	''' The host as "address:port", the form the host clients take.
	''' </summary>
	Public ReadOnly Property HostAddress() As String
		Get
			' The & operator turns the Integer port into text, so with the default port 14220 the
			' result ends in ":14220".
			Return Me._HostIPAdrs & ":" & Me._HostPort
		End Get
	End Property

#End Region ' Properties

#Region " Methods "

	''' <summary>
	''' Public, so it can also reset an instance that has already been loaded. It overwrites all
	''' twenty backing fields, replacing any values read from the file.
	''' </summary>
	Public Sub SetDefaults()
		Me._RG900_SerialNumber = DEFAULT_RG900_SERIAL_NUMBER
		Me._RG900_TxPower_dBm = DEFAULT_RG900_TX_POWER_dBm
		Me._HostIPAdrs = DEFAULT_HOST_IP_ADRS
		Me._HostPort = DEFAULT_HOST_PORT
		Me._UseMultiAntenna = DEFAULT_USE_MULTIANTENNA
		Me._InstalledResourceCode = DEFAULT_INSTALLED_RESOURCE_CODE
		' VerboseLoggingEnabled takes its default from DEFAULT_ENBALE_DEBUG_IO, which is False.
		Me._VerboseLoggingEnabled = DEFAULT_ENBALE_DEBUG_IO
		Me._PrinterIPAddress = DEFAULT_PRINTER_IP_ADDRESS
		Me._RunStationAsReWMJ = DEFAULT_IS_REWMJ
		Me._ActivationKey = DEFAULT_ACTIVATION_KEY
		Me._LicenseKey = DEFAULT_LICENSE_KEY
		Me._Password = DEFAULT_PASSWORD
		Me._UserName = DEFAULT_USER_NAME
		Me._StationName = DEFAULT_STATION_NAME
		Me._IsRFID = DEFAULT_IS_RFID
		Me._MaxTxDbmValue = DEFAULT_MAX_TX_DBM
		Me._MinTxDbmValue = DEFAULT_MIN_TX_DBM
		Me._TraqDeviceCalOnStartup = DEFAULT_TRAQ_DEVICE_CAL_ON_STARTUP
		Me._BaudRate = DEFAULT_BAUD_RATE
		Me._ReadTimeUS = DEFAULT_READ_TIME_US
	End Sub
	''' <summary>
	''' The AppConfiguration base class calls this to obtain the provider that loads and saves this
	''' object. The provider is typed on StationConfiguration so it maps the entries in the XML file
	''' onto these properties.
	''' </summary>
	Protected Overloads Overrides Function OnCreateDefaultProvider(ByVal sectionName As String, ByVal configData As Object) As IConfigurationProvider
		Dim provider = New ConfigurationFileConfigurationProvider(Of StationConfiguration)()
		' The target directory must exist before the provider can write the file there.
		' CreateDirectory also builds any missing parent folders; the DirectoryInfo it returns is
		' not used.
		If Not IO.Directory.Exists(ROOT_DRIVE_NAME) Then
			Dim x = IO.Directory.CreateDirectory(ROOT_DRIVE_NAME)
		End If
		'-----------------------------------------------------------------------------------------------------------------------------------------------------
		With provider
			' sectionName is whatever the caller passes in; DEFAULT_SECTION_NAME is not applied
			' here.
			.ConfigurationSection = sectionName
			.ConfigurationFile = ROOT_DRIVE_NAME & STATION_CFG_FILE_NAME_XML
			' The provider uses this key for any properties it is told to encrypt in the file.
			.EncryptionKey = "ENCRYPTION_KEY_PLACEHOLDER"
			' Starts the provider with empty error text; the provider fills ErrorMessage when a
			' load or save fails.
			.ErrorMessage = ""
		End With
		'-----------------------------------------------------------------------------------------------------------------------------------------------------
		Return provider
	End Function

#End Region ' Methods

#Region " Constructors "

	Public Sub New()
		' Runs SetDefaults at construction so every property has a value before the base class
		' loads stored settings over them. MyClass binds the call to this class's own SetDefaults.
		MyClass.SetDefaults()
	End Sub

#End Region ' Constructors

End Class ' StationConfiguration
End Namespace
