''' <summary>
''' Integer-backed option and status code sets used across the program. Several enums add alias
''' members equal to an earlier member, so two names share one number and a stored value cannot show
''' which name was written. The values are codes, not quantities: BaudRates members are indices 0 to
''' 10, so baud9600 holds 3, not 9600.
''' </summary>
Public Enum BaudRates As Integer
    baud1200 = 0
    baud2400 = 1
    baud4800 = 2
    baud9600 = 3
    baud19200 = 4
    baud38400 = 5
    baud57600 = 6
    baud115200 = 7
    baud230400 = 8
    baud460800 = 9
    baud921600 = 10
End Enum

''' <summary>
''' Codes 0 to 23 are distinct and the members after them are aliases. For example, DSPOVERRANGE and
''' DSPSYNCFRQIQOVERRANGE both equal OverRange, which is 8, so turning 8 back into a name gives only
''' one of the three.
''' </summary>
Public Enum DSPSTATUS_ENUM As Integer
    OK = 0
    SearchingForChannel = 1
    SearchingSyncWord = 2
    IncorrectPacketLength = 3
    NoPayload = 4
    AutoRanging = 5
    IncorrectPacket = 6
    IncorrectPacketType = 7
    OverRange = 8
    UnderRange = 9
    InvalidPayload = 10
    ErrorFindingStartofPacketUsingPowerProfile = 11
    ErrorLocatingP0 = 12
    LocationOfP0SyncWordExceedsLimits = 13
    ErrorLocatingEDRSyncWord = 14
    LocationOfEDRSyncWordExceedsLimits = 15
    ErrorDecodingPacketTypeField = 16
    ModulationModeNotSpecified = 17
    SpecifiedDQPSKModulationTypeDoesNotMatch = 18
    Specified8DPSKModulationTypeDoesNotMatch = 19
    InvalidPacketTypeDecoded = 20
    UnknownPacketTypeDecoded = 21
    ExpectedAndMeasuredPacketLengthsDiffer = 22
    InsufficientBlocksInPacketForMeasurement = 23
    DSPOVERRANGE = OverRange
    DSPUNDERRANGE = UnderRange
    DSPSYNCWORDTYPEERROR = SearchingSyncWord
    CTETYPEERROR = IncorrectPacketType
    DSPSYNCFRQIQOVERRANGE = OverRange
    DSPSYNCFRQIQUNDERRANGE = UnderRange
    DSPSYNCFAIL = ErrorLocatingP0
End Enum

''' <summary>
''' There are six distinct values, 0 to 5, and the rest are aliases of them; SCPI and NoEUTControl
''' are both 5, the same as EUTAddrSrcNone.
''' </summary>
Public Enum EUTAddressSource As Integer
    EUTAddrSrcRS232 = 0
    EUTAddrSrcBLE2WIRE = 1
    EUTAddrSrcUSB = 2
    EUTAddrSrcUSBADAPTOR = 3
    EUTAddrSrcUSBADAPTOR_2_Wire = 4
    EUTAddrSrcNone = 5
    SCPI = EUTAddrSrcNone
    NoEUTControl = EUTAddrSrcNone
    RS_232 = EUTAddrSrcRS232
    RS232 = EUTAddrSrcRS232
    USB = EUTAddrSrcUSB
    RS_232_2_WIRE = EUTAddrSrcBLE2WIRE
    BLE2Wire = EUTAddrSrcBLE2WIRE
    UART_USB_ADAPTOR = EUTAddrSrcUSBADAPTOR
    USBAdaptor = EUTAddrSrcUSBADAPTOR
    UART_USB_ADAPTOR_2_WIRE = EUTAddrSrcUSBADAPTOR_2_Wire
    USBAdaptor_2_wire = EUTAddrSrcUSBADAPTOR_2_Wire
End Enum

Public Enum FSKBandwidth As Integer
    MHZ_1p3 = 0
    MHZ_2p0 = 1
End Enum

Public Enum HCICOMMSTATUS_ENUM As Integer
    OK = 0
    UnknownHCICommand = 1
    NoConnection = 2
    HardwareFailure = 3
    PagingTimeout = 4
    ConnectionTimeOut = 5
    UnsupportedFeatureParameter = 6
    ConnectionEndedByUser = 7
    LowResourceConnectionEnded = 8
    PowerOffConnectionEnded = 9
    LocalHostConnectedEnded = 10
    UnsupportedRemoteFeasture = 11
    RoelChangeNotAllowed = 12
    LMPResponseTimeOut = 13
    IQModemDACSaturation = 14
End Enum

''' <summary>
''' Numbering starts at 81, so a field of this type left at its default of 0 matches no member. The
''' last two members are aliases of 89 and 86.
''' </summary>
Public Enum HCIERROR_ENUM As Integer
    MessageFromStateControllerUnknown = 81
    CommandFromStateControllerUnknown = 82
    FailedToCreatePicoNet = 83
    DisconnectReturnedFail = 84
    FailedToCommunicateToHCICommPort = 85
    TimeOutOnReplyFromBBPHCI = 86
    HCILinkReturnedFail = 87
    MissingEventInProtocol = 88
    TimedOutWaitingForDSPMeasurements = 89
    DidNotReceiveTXLBEndEvent = 90
    EUTNotInTestMode = 91
    CoreReturnedHardwareErrorEvent = 92
    HCICommandNotImplemented = 93
    SYNCorInvalidPacketLengthError = 94
    DSPNotCommunicating = 95
    MaxPowerNotReached = 96
    MinPowerNotReached = 97
    CONNECTMEASUREMENTEND_ARGERR = TimedOutWaitingForDSPMeasurements
    LOGCTRLCMD_TIMEOUT = TimeOutOnReplyFromBBPHCI
End Enum

Public Enum PacketNumberMode As Integer
    Random = 0
    Fixed = 1
End Enum

''' <summary>
''' TABLE, which is 2, has no alias; the four extra names all map to OFF or FIXED.
''' </summary>
Public Enum PathOffsetModes As Integer
    OFF = 0
    FIXED = 1
    TABLE = 2
    NoOffset = OFF
    OFFSET_OFF = OFF
    FixedOffset = FIXED
    OFFSET_FIXED = FIXED
End Enum

Public Enum Ranges As Integer
    AUTO = 0
    Range1 = 1
    Range2 = 2
    Range3 = 3
    Range4 = 4
    Range5 = 5
    Range6 = 6
End Enum

''' <summary>
''' No member is 0, so the default value has no name. RATE_1M is an alias of captureBLE, which is 1.
''' </summary>
Public Enum TXCAPTURERATE As Integer
    captureBLE = 1
    capture2LE = 2
    RATE_1M = captureBLE
End Enum

Public Enum USBPort As Integer
    A = 0
    B = 1
    C = 2
    D = 3
End Enum

Public Enum handshaking As Integer
    RTSCTS = 0
    NONE = 1
End Enum
