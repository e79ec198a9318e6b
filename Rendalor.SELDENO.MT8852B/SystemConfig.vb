' Holds the instrument's system settings (EUT address source, RS232 baud rate, USB adaptor port,
' handshaking, power range, FSK filter, script loop options and selected script) and moves them
' between the fields, the instrument and an XML file. Load queries each SYSCFG setting over a VISA
' message session and maps the text reply onto an enum or a number. The Save methods map the
' fields back to text and write SYSCFG commands. SaveCfgToFile and LoadCfgFromFile copy the public
' properties through XmlSerializer, which leaves out the private session. The instrument methods
' need the session given to the first constructor; with the parameterless one, only the
' ScriptNumber setter skips the session.
Imports NationalInstruments.VisaNS
Imports System.IO
Imports System.Xml.Serialization

<Serializable()> _
Public Class SystemConfig

#Region "System Config Properties"


    ''' <summary>
    ''' Used for every instrument Write and Query. It is not a public property, so XML serialization
    ''' leaves it out and a deserialized copy has none.
    ''' </summary>
    Private _gpib As NationalInstruments.VisaNS.MessageBasedSession
#End Region

#Region "Constructor"

    ''' <summary>
    ''' Keeps the caller's session; nothing in this class opens or closes it.
    ''' </summary>
    Public Sub New(ByVal gpib As NationalInstruments.VisaNS.MessageBasedSession)
        _gpib = gpib
    End Sub
    ''' <summary>
    ''' XmlSerializer creates instances through a public parameterless constructor. An object made
    ''' this way can hold values and use the file methods, but its instrument methods have no
    ''' session.
    ''' </summary>
    Public Sub New()
        _gpib = Nothing
    End Sub

#End Region

#Region "SYSCFG Data Fields"
    ''' <summary>
    ''' These defaults stay in effect until Load, LoadCfgFromFile or a setter replaces them.
    ''' </summary>
    Private _ScriptNumber As Integer = 3
    Private _BaudRate As BaudRates = BaudRates.baud57600
    Private _USBPort As USBPort = Rendalor.SELDENO.MT8852B.USBPort.A
    Private _handshaking As handshaking = Rendalor.SELDENO.MT8852B.handshaking.RTSCTS
    Private _StopOnTestFail As Boolean = False
    Private _LoopContinuously As Boolean = False
    Private _LoopCount As Integer = 10
    Private _Range As Ranges = Ranges.AUTO
    Private _FSKBandwidth As FSKBandwidth = Rendalor.SELDENO.MT8852B.FSKBandwidth.MHZ_1p3
    Private _EUTAddress As EUTAddressSource = EUTAddressSource.EUTAddrSrcNone


    Public Property ScriptNumber() As Integer
        Set(ByVal Value As Integer)
            ' Accepts 1 to 10 inclusive. For example, 0 or 11 throws and leaves the stored number
            ' unchanged.
            If (((Value > 0) And (Value < 11))) Then
                ' The field is updated before the instrument writes, so a write that throws still
                ' leaves the new number stored.
                _ScriptNumber = Value
                If Not _gpib Is Nothing Then
                    ' Switches to script mode, selects the script, then blocks on *OPC? until the
                    ' instrument reports that the commands are complete. Without a session only
                    ' the field changes.
                    _gpib.Write("OPMD SCRIPT") 'Change To Script Operation Mode.
                    _gpib.Write("SCPTSEL " & _ScriptNumber.ToString)
                    _gpib.Query("*OPC?")
                End If
            Else
                Throw New ArgumentException("Invalid Script Number. Range 1 to 10")
            End If
        End Set
        Get
            Return _ScriptNumber
        End Get
    End Property

    Public Property USBPort() As USBPort
        Set(ByVal value As USBPort)
            _USBPort = value
        End Set
        Get
            Return _USBPort
        End Get
    End Property

    'RS232 Baud Rate
    Public Property BaudRate() As BaudRates
        Set(ByVal Value As BaudRates)
            _BaudRate = Value
        End Set
        Get
            Return _BaudRate
        End Get
    End Property

    Public Property handshaking() As handshaking
        Set(ByVal Value As handshaking)
            _handshaking = Value
        End Set
        Get
            Return _handshaking
        End Get
    End Property

    Public Property StopOnTestFail() As Boolean
        Set(ByVal Value As Boolean)
            _StopOnTestFail = Value
        End Set
        Get
            Return _StopOnTestFail
        End Get
    End Property

    Public Property LoopContinuously() As Boolean
        Set(ByVal Value As Boolean)
            _LoopContinuously = Value
        End Set
        Get
            Return _LoopContinuously
        End Get
    End Property

    Public Property LoopCount() As Integer
        Set(ByVal Value As Integer)
            _LoopCount = Value
        End Set
        Get
            Return _LoopCount
        End Get
    End Property

    Public Property Range() As Ranges
        Set(ByVal Value As Ranges)
            _Range = Value
        End Set
        Get
            Return _Range
        End Get
    End Property

    Public Property FSKBandwidth() As FSKBandwidth
        Set(ByVal Value As FSKBandwidth)
            _FSKBandwidth = Value
        End Set
        Get
            Return _FSKBandwidth
        End Get
    End Property

    Public Property EUTAddress() As EUTAddressSource
        Set(ByVal Value As EUTAddressSource)
            _EUTAddress = Value
        End Set
        Get
            Return _EUTAddress
        End Get
    End Property

#End Region

#Region "Read From Instrument"
    ''' <summary>
    ''' Reads each setting with its own query and parses the reply by splitting on commas. A reply
    ''' with fewer fields than the index used raises IndexOutOfRangeException. A value not listed in
    ''' a Select leaves the field as it was. Handshaking is not queried, so it keeps its current
    ''' value.
    ''' </summary>
    Public Sub Load()
        Dim ResponseString As String = _gpib.Query("SYSCFG? EUTSRCE")
        Dim EUTAddr As String
        Dim RS232Baud As String
        Dim PortStr As String
        Dim NowRange As String
        Dim FSKBand As String
        ' Only a reply that carries the echoed header is parsed. For example, "SYSCFG
        ' EUTSRCE,BLE2WIRE" splits to field 1, "BLE2WIRE". Any unrecognised source becomes
        ' EUTAddrSrcNone.
        If (ResponseString.Contains("SYSCFG EUTSRCE,")) Then
            EUTAddr = ResponseString.Split(",")(1).Trim
            Select Case EUTAddr
                Case "USB"
                    EUTAddress = EUTAddressSource.EUTAddrSrcUSB
                Case "RS232"
                    EUTAddress = EUTAddressSource.EUTAddrSrcRS232
                Case "BLE2WIRE"
                    EUTAddress = EUTAddressSource.EUTAddrSrcBLE2WIRE
                Case "USBADAPTOR"
                    EUTAddress = EUTAddressSource.EUTAddrSrcUSBADAPTOR
                ' Both spellings map to the same member, and SaveEUTSource writes it back as
                ' "USBBLE2WIRE".
                Case "USBADAPTOR_2_Wire", "USBBLE2WIRE"
                    EUTAddress = EUTAddressSource.EUTAddrSrcUSBADAPTOR_2_Wire
                Case Else
                    EUTAddress = EUTAddressSource.EUTAddrSrcNone
            End Select
        End If


        ResponseString = _gpib.Query("SYSCFG? EUTRS232")
        ' Unlike the EUT source, the header is not checked before indexing. For example, "SYSCFG
        ' EUTRS232,115200" gives "115200".
        RS232Baud = ResponseString.Split(",")(1).Trim
        Select Case RS232Baud
            Case "1200"
                _BaudRate = BaudRates.baud1200
            Case "2400"
                _BaudRate = BaudRates.baud2400
            Case "4800"
                _BaudRate = BaudRates.baud4800
            Case "9600"
                _BaudRate = BaudRates.baud9600
            Case "19200"
                _BaudRate = BaudRates.baud19200
            Case "38400"
                _BaudRate = BaudRates.baud38400
            Case "57600"
                _BaudRate = BaudRates.baud57600
            Case "115200"
                _BaudRate = BaudRates.baud115200
            Case "230400"
                _BaudRate = BaudRates.baud230400
            Case "460800"
                _BaudRate = BaudRates.baud460800
            Case "921600"
                _BaudRate = BaudRates.baud921600
        End Select

        ResponseString = _gpib.Query("SYSCFG? USBADAPTOR,PORT")
        If ResponseString.Contains("SYSCFG USBADAPTOR,PORT,") Then
            ' The port letter is the third field. For example, "SYSCFG USBADAPTOR,PORT,B" gives
            ' "B".
            PortStr = ResponseString.Split(",")(2).Trim
            Select Case PortStr
                Case "A"
                    _USBPort = Rendalor.SELDENO.MT8852B.USBPort.A
                Case "B"
                    _USBPort = Rendalor.SELDENO.MT8852B.USBPort.B
                Case "C"
                    _USBPort = Rendalor.SELDENO.MT8852B.USBPort.C
                Case "D"
                    _USBPort = Rendalor.SELDENO.MT8852B.USBPort.D
            End Select
        End If

        ResponseString = _gpib.Query("SYSCFG? CONFIG,RANGE")
        ' A reply such as "SYSCFG CONFIG,RANGE,3" yields "3" and so Range3.
        NowRange = ResponseString.Split(",")(2).Trim

        Select Case NowRange
            Case "AUTO"
                _Range = Ranges.AUTO
            Case "1"
                _Range = Ranges.Range1
            Case "2"
                _Range = Ranges.Range2
            Case "3"
                _Range = Ranges.Range3
            Case "4"
                _Range = Ranges.Range4
            Case "5"
                _Range = Ranges.Range5
            Case "6"
                _Range = Ranges.Range6
        End Select

        ResponseString = _gpib.Query("SYSCFG? CONFIG, FILTER")
        FSKBand = ResponseString.Split(",")(2).Trim

        Select Case FSKBand
            Case "1.3MHZ"
                _FSKBandwidth = Rendalor.SELDENO.MT8852B.FSKBandwidth.MHZ_1p3
            Case "2MHZ"
                _FSKBandwidth = Rendalor.SELDENO.MT8852B.FSKBandwidth.MHZ_2p0
        End Select
        ResponseString = _gpib.Query("SYSCFG? SCPTSET, LPSTFAIL")
        ' This header holds no "ON", so any reply containing ON counts as enabled.
        _StopOnTestFail = IIf(ResponseString.Contains("ON"), True, False)
        ResponseString = _gpib.Query("SYSCFG? SCPTSET, LPCONT")
        ' The header itself holds "ON" (LPCONT), so only the value at the end is tested.
        _LoopContinuously = IIf(ResponseString.Trim.EndsWith("ON"), True, False)
        ' Integer.Parse throws FormatException if the third field is not a whole number.
        _LoopCount = Integer.Parse(_gpib.Query("SYSCFG? SCPTSET, LOOPCNT").Split(",")(2).Trim)
        ' This reply is split on a space rather than a comma. For example, "SCPTSEL 4" gives 4.
        ' The field is set directly, so no mode change or select command is sent.
        _ScriptNumber = Integer.Parse(_gpib.Query("SCPTSEL? ").Split(" ")(1).Trim) 'The Real Current Script Number
    End Sub
#End Region


#Region "Save Infomation"

    'Save EUTSource
    Public Sub SaveEUTSource()
        ' With EUTAddrSrcNone nothing is written and the instrument keeps its current source.
        ' "RS232" is only the fallback for a value outside the listed members.
        Dim Source As String = "RS232"
        If Not (_EUTAddress = EUTAddressSource.EUTAddrSrcNone) Then
            Select Case _EUTAddress
                Case EUTAddressSource.EUTAddrSrcBLE2WIRE
                    Source = "BLE2WIRE"
                Case EUTAddressSource.EUTAddrSrcRS232
                    Source = "RS232"
                Case EUTAddressSource.EUTAddrSrcUSB
                    Source = "USB"
                Case EUTAddressSource.EUTAddrSrcUSBADAPTOR
                    Source = "USBADAPTOR"
                Case EUTAddressSource.EUTAddrSrcUSBADAPTOR_2_Wire
                    Source = "USBBLE2WIRE"
            End Select
            _gpib.Write("SYSCFG EUTSRCE, " & Source)
        End If
    End Sub
    'Save The baud Rate
    Public Sub SaveBaudRate()
        ' "57600" is sent if _BaudRate holds a value outside the listed members.
        Dim BaudRateStr As String = "57600"
        Select Case _BaudRate
            Case BaudRates.baud1200
                BaudRateStr = "1200"
            Case BaudRates.baud2400
                BaudRateStr = "2400"
            Case BaudRates.baud4800
                BaudRateStr = "4800"
            Case BaudRates.baud9600
                BaudRateStr = "9600"
            Case BaudRates.baud19200
                BaudRateStr = "19200"
            Case BaudRates.baud38400
                BaudRateStr = "38400"
            Case BaudRates.baud57600
                BaudRateStr = "57600"
            Case BaudRates.baud115200
                BaudRateStr = "115200"
            Case BaudRates.baud230400
                BaudRateStr = "230400"
            Case BaudRates.baud460800
                BaudRateStr = "460800"
            Case BaudRates.baud921600
                BaudRateStr = "921600"
        End Select
        _gpib.Write("SYSCFG EUTRS232," & BaudRateStr)
    End Sub

    Public Sub SaveUSBPort()
        ' Port A is sent for any value outside A to D.
        Dim USBPortStr As String = "A"
        Select Case _USBPort
            Case Rendalor.SELDENO.MT8852B.USBPort.A
                USBPortStr = "A"
            Case Rendalor.SELDENO.MT8852B.USBPort.B
                USBPortStr = "B"
            Case Rendalor.SELDENO.MT8852B.USBPort.C
                USBPortStr = "C"
            Case Rendalor.SELDENO.MT8852B.USBPort.D
                USBPortStr = "D"
        End Select
        _gpib.Write("SYSCFG USBADAPTOR,PORT," & USBPortStr)
    End Sub

    Public Sub SaveHandshaking()
        Dim handStr As String = "RTS/CTS"
        Select Case _handshaking
            Case Rendalor.SELDENO.MT8852B.handshaking.RTSCTS
                handStr = "RTS/CTS"
            Case Rendalor.SELDENO.MT8852B.handshaking.NONE
                handStr = "NONE"
        End Select
        _gpib.Write("SYSCFG EUTHANDSHAKE," & handStr)
    End Sub

    Public Sub SaveRange()
        If (_Range = Ranges.AUTO) Then
            _gpib.Write("SYSCFG CONFIG,RANGE,AUTO")
        Else
            ' Concatenating the enum appends its underlying number as text, not the member name.
            ' For example, Range3 sends the integer that Ranges.Range3 holds.
            _gpib.Write("SYSCFG CONFIG,RANGE," & _Range)
        End If
    End Sub
    ''' <summary>
    ''' Sends the EUT source, baud rate, range and script number only. USB port and handshaking go
    ''' out only through SaveUSBPort and SaveHandshaking, and the FSK filter and loop options are
    ''' not written. The script is selected without OPMD SCRIPT or *OPC?, unlike the ScriptNumber
    ''' setter.
    ''' </summary>
    Public Sub Save()
        SaveEUTSource()
        SaveBaudRate()
        SaveRange()
        ' Set The Script Number For Current Script
        _gpib.Write("SCPTSEL " & _ScriptNumber)
    End Sub


#End Region

#Region "Save Ans Load To File"

    ''' <summary>
    ''' Serialises to memory first, so a serialisation error throws before the file is touched. The
    ''' folder is created when absent, and the StreamWriter overwrites any existing file.
    ''' </summary>
    Public Sub SaveCfgToFile()

        Dim writer As New StringWriter
        ' XmlSerializer writes the public read/write properties, and reading them back runs the
        ' matching setters.
        Dim s As New XmlSerializer(GetType(SystemConfig))
        s.Serialize(writer, Me)

        Dim di As New DirectoryInfo(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Rendalor\BLE")
        If Not di.Exists Then
            di.Create()
        End If
        Dim SaveConfigFile As New StreamWriter(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Rendalor\BLE\MT8852B_SystemConfig.xml")
        SaveConfigFile.Write(writer.ToString)
        SaveConfigFile.Close()
    End Sub

    ''' <summary>
    ''' Returns False on any failure, including a missing file, malformed XML or a stored script
    ''' number outside 1 to 10. Properties copied before a failure keep their new values.
    ''' </summary>
    Public Function LoadCfgFromFile() As Boolean
        Dim reader As StreamReader = Nothing
        Dim SavedSystemConfig As SystemConfig
        Try
            reader = New StreamReader(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Rendalor\BLE\MT8852B_SystemConfig.xml")
            Dim s As New XmlSerializer(GetType(SystemConfig))
            SavedSystemConfig = CType(s.Deserialize(reader), SystemConfig)
            Me.Range = SavedSystemConfig.Range
            Me.BaudRate = SavedSystemConfig.BaudRate
            Me.EUTAddress = SavedSystemConfig.EUTAddress
            Me.FSKBandwidth = SavedSystemConfig.FSKBandwidth
            Me.LoopContinuously = SavedSystemConfig.LoopContinuously
            Me.LoopCount = SavedSystemConfig.LoopCount
            ' Goes through the validating setter. On an instance with a session, this also
            ' switches the instrument to script mode and selects the script.
            Me.ScriptNumber = SavedSystemConfig.ScriptNumber
            Me.StopOnTestFail = SavedSystemConfig.StopOnTestFail
            Me.USBPort = SavedSystemConfig.USBPort
            Me.handshaking = SavedSystemConfig.handshaking
            Return True
        Catch exp As Exception
            Return False
        Finally
            SavedSystemConfig = Nothing
            ' The reader is still Nothing if the StreamReader constructor threw, so it is closed
            ' only when it was opened.
            If Not reader Is Nothing Then
                reader.Close()
            End If
        End Try


    End Function

#End Region

End Class
