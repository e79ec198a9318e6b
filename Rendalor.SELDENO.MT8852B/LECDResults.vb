' Reads carrier frequency offset and drift results from an instrument over a VISA message-based
' session and turns them into one HTML report section. GetResults reads the instrument's port,
' option list and firmware version, picks a result command from the enabled packet type and
' firmware level, and passes the reply to one of four LECDResult slots (low, mid, high, summary).
' The option list, the initial-drift flag and the packet-type replies are kept in fields that the
' properties and Detail read later, so GetResults should run before HTMLReport for the label
' column to match the results. LimitsTxt reads the same instrument state again by itself each time
' it is called.
Imports NationalInstruments.VisaNS

Public Class LECDResults

    ''' <summary>
    ''' Session passed in by the constructor and used for every query in this class; the class never
    ''' opens or closes it.
    ''' </summary>
    Private _gpib As MessageBasedSession

    ''' <summary>
    ''' Raw reply to OPTSTATUS?, overwritten on each GetResults call; option codes are later found
    ''' in it by substring tests.
    ''' </summary>
    Public _OptionList As String
    ''' <summary>
    ''' Holds the text "False" or "True": assigning a Boolean stores its string form, and comparing
    ''' it with a Boolean converts it back. GetResults only ever sets it to True.
    ''' </summary>
    Public _ShowInitialDrift As String = False
    ''' <summary>
    ''' Reply to the 2LE packet-type configuration query; stays "" unless option 60 or 35 was
    ''' listed, and is only tested for the substring "TRUE".
    ''' </summary>
    Public _LEICD2LE As String = ""
    ''' <summary>
    ''' Reply to the LR8 packet-type configuration query; stays "" unless option 61, 62 or 36 was
    ''' listed.
    ''' </summary>
    Private _LEICDLR8 As String = ""

    ''' <summary>
    ''' Four slots: GetResults fills 0 for low, 1 for mid, 2 for high and 3 for the multi-frequency
    ''' summary.
    ''' </summary>
    Private Results(3) As LECDResult

    ''' <summary>
    ''' Creates every slot up front, so the indexer, AnyValid and HTMLReport can read them before
    ''' any GetResults call.
    ''' </summary>
    Public Sub New(ByVal gpib As MessageBasedSession)
        _gpib = gpib
        Results(0) = New LECDResult
        Results(1) = New LECDResult
        Results(2) = New LECDResult
        Results(3) = New LECDResult
    End Sub

    ReadOnly Property OptionList() As String
        Get
            Return _OptionList
        End Get
    End Property

    ''' <summary>
    ''' Returns the text form of the flag; callers that test it as a Boolean rely on the
    ''' string-to-Boolean conversion.
    ''' </summary>
    ReadOnly Property ShowInitialDrift() As String
        Get
            Return _ShowInitialDrift
        End Get
    End Property

    ReadOnly Property LEICD2LE() As String
        Get
            Return _LEICD2LE
        End Get
    End Property

    ReadOnly Property LEICDLR8() As String
        Get
            Return _LEICDLR8
        End Get
    End Property

    ''' <summary>
    ''' Uses the enum argument's underlying value directly as the array index, so a value outside 0
    ''' to 3 raises an IndexOutOfRangeException.
    ''' </summary>
    Default ReadOnly Property Result(ByVal idx As TestCaseFreqConfig.FREQS) As LECDResult
        Get
            Return Me.Results(idx)
        End Get
    End Property

    ''' <summary>
    ''' True when at least one of the low, mid and high slots reports Valid; the summary slot in
    ''' index 3 is not considered.
    ''' </summary>
    Public Function AnyValid() As Boolean

        Dim validity As Boolean = False

        validity = validity Or Me.Results(0).Valid
        validity = validity Or Me.Results(1).Valid
        validity = validity Or Me.Results(2).Valid

        Return validity

    End Function

    ''' <summary>
    ''' Queries port, options and firmware version, then the packet-type settings those options
    ''' allow, then sends one result command chosen by packet type, drift flag and frequency. The
    ''' trimmed reply goes to the matching slot's SetResult, and that call's return value is passed
    ''' back.
    ''' </summary>
    Public Function GetResults(ByVal freq As TestCaseFreqConfig.FREQS) As Boolean
        Dim respChunk As String = Nothing
        Dim result As LECDResult = Nothing
        ' The port is taken as the second space-separated token of the SCPTSEL? reply; a reply
        ' with no space makes Power(1) throw.
        Dim SCPT As String = _gpib.Query("SCPTSEL?")
        Dim Power() As String = SCPT.Split(" ")
        Dim cPort As String = Power(1).Trim
        _OptionList = _gpib.Query("OPTSTATUS?")
        Dim VersionNumber As String
        Dim identifier() As String
        ' The firmware version is the fourth comma-separated field of the *IDN? reply, so the
        ' reply needs at least four fields.
        Dim version As String = _gpib.Query("*IDN?").Trim
        identifier = version.Split(",")
        VersionNumber = identifier(3)
        Dim Ver() As String
        Dim temp As String = VersionNumber.Trim
        ' If the VersionNumber is 3.01.004 it will split to "3","01","004"
        Ver = temp.Split(".")
        ' The version must have at least three dot-separated parts, or Ver(2) throws.
        Dim chk1 As String = Ver(0)
        Dim chk2 As String = Ver(1)
        Dim chk3 As String = Ver(2)
        'If chk1 has 2 numbers remove the 1st number
        If chk1.Length = 2 Then
            ' For example "15" becomes "5".
            chk1 = chk1.Remove(0, 1)
        End If
        ' Cuts the third part down to its first three characters: "00712" becomes "007" and "0071"
        ' becomes "007". The length-5 check runs first, so a trimmed value is already three long
        ' and the length-4 check does not apply to it.
        If chk3.Length = 5 Then
            chk3 = chk3.Remove(3, 2)
        End If
        If chk3.Length = 4 Then
            chk3 = chk3.Remove(3, 1)
        End If

        ' This is a text comparison, not a numeric one; a single-digit first part from "5" to "9"
        ' passes.
        If chk1 >= "5" Then
            _ShowInitialDrift = True
        End If

        ' Also enables drift for 4.00.x when the third part is at least "007" as text. For
        ' example, "4.00.008" gives "4", "00" and "008", and "008" >= "007" is true.
        If chk1 = "4" And chk2 = "00" And chk3 >= "007" Then
            _ShowInitialDrift = True
        End If

        ' Local replies for the two CTE packet types; they stay "" unless option 37 is listed.
        Dim BLECTE As String = ""
        Dim _2leCTE As String = ""
        ' Contains is a plain substring test on the whole OPTSTATUS? reply.
        If OptionList.Contains("60") Or OptionList.Contains("35") Then
            _LEICD2LE = _gpib.Query("LEICDCFG? " & cPort & ", LEPKTTYPE,2LE")
        End If

        If OptionList.Contains("61") Or OptionList.Contains("62") Or OptionList.Contains("36") Then
            _LEICDLR8 = _gpib.Query("LEICDCFG? " & cPort & ", LEPKTTYPE,LR8")
        End If

        If OptionList.Contains("37") Then
            BLECTE = _gpib.Query("LEICDCFG? " & cPort & ", LEPKTTYPE,BLECTE")
            _2leCTE = _gpib.Query("LEICDCFG? " & cPort & ", LEPKTTYPE,2LECTE")
        End If


        ' The first matching branch wins, in this order: 2LE, LR8, BLECTE, 2LECTE, then plain
        ' LEICD. BLECTE and 2LECTE are only chosen when drift is shown; otherwise those settings
        ' fall through to the plain branch.
        If LEICD2LE.Contains("TRUE") And ShowInitialDrift = False Then
            ' Low, mid and high use a per-hop XRESULT query with HOPOFFL, HOPOFFM or HOPOFFH.
            ' MULTI uses ORESULT and fills the summary slot. Any other value throws before any
            ' slot is touched.
            Select Case freq
                Case TestCaseFreqConfig.FREQS.LOW
                    respChunk = _gpib.Query("XRESULT LEICD2M, HOPOFFL").Trim
                    result = Me.Results(0)
                Case TestCaseFreqConfig.FREQS.MID
                    respChunk = _gpib.Query("XRESULT LEICD2M, HOPOFFM").Trim
                    result = Me.Results(1)
                Case TestCaseFreqConfig.FREQS.HIGH
                    respChunk = _gpib.Query("XRESULT LEICD2M, HOPOFFH").Trim
                    result = Me.Results(2)
                Case TestCaseFreqConfig.FREQS.MULTI
                    respChunk = _gpib.Query("ORESULT TEST,0,LEICD2M").Trim()
                    result = Me.Results(3)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        ElseIf LEICD2LE.Contains("TRUE") And ShowInitialDrift = True Then
            ' The drift form adds ", 1" to each XRESULT query and uses 1 instead of 0 in the
            ' ORESULT query. The slot mapping is unchanged.
            Select Case freq
                Case TestCaseFreqConfig.FREQS.LOW
                    respChunk = _gpib.Query("XRESULT LEICD2M, HOPOFFL, 1").Trim
                    result = Me.Results(0)
                Case TestCaseFreqConfig.FREQS.MID
                    respChunk = _gpib.Query("XRESULT LEICD2M, HOPOFFM, 1").Trim
                    result = Me.Results(1)
                Case TestCaseFreqConfig.FREQS.HIGH
                    respChunk = _gpib.Query("XRESULT LEICD2M, HOPOFFH, 1").Trim
                    result = Me.Results(2)
                Case TestCaseFreqConfig.FREQS.MULTI
                    respChunk = _gpib.Query("ORESULT TEST,1,LEICD2M").Trim()
                    result = Me.Results(3)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        ElseIf LEICDLR8.Contains("TRUE") And ShowInitialDrift = False Then
            Select Case freq
                Case TestCaseFreqConfig.FREQS.LOW
                    respChunk = _gpib.Query("XRESULT LEICDLR8, HOPOFFL").Trim
                    result = Me.Results(0)
                Case TestCaseFreqConfig.FREQS.MID
                    respChunk = _gpib.Query("XRESULT LEICDLR8, HOPOFFM").Trim
                    result = Me.Results(1)
                Case TestCaseFreqConfig.FREQS.HIGH
                    respChunk = _gpib.Query("XRESULT LEICDLR8, HOPOFFH").Trim
                    result = Me.Results(2)
                Case TestCaseFreqConfig.FREQS.MULTI
                    respChunk = _gpib.Query("ORESULT TEST,0,LEICDLR8").Trim()
                    result = Me.Results(3)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        ElseIf LEICDLR8.Contains("TRUE") And ShowInitialDrift = True Then
            Select Case freq
                Case TestCaseFreqConfig.FREQS.LOW
                    respChunk = _gpib.Query("XRESULT LEICDLR8, HOPOFFL, 1").Trim
                    result = Me.Results(0)
                Case TestCaseFreqConfig.FREQS.MID
                    respChunk = _gpib.Query("XRESULT LEICDLR8, HOPOFFM, 1").Trim
                    result = Me.Results(1)
                Case TestCaseFreqConfig.FREQS.HIGH
                    respChunk = _gpib.Query("XRESULT LEICDLR8, HOPOFFH, 1").Trim
                    result = Me.Results(2)
                Case TestCaseFreqConfig.FREQS.MULTI
                    respChunk = _gpib.Query("ORESULT TEST,1,LEICDLR8").Trim()
                    result = Me.Results(3)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        ElseIf BLECTE.Contains("TRUE") And ShowInitialDrift = True Then
            Select Case freq
                Case TestCaseFreqConfig.FREQS.LOW
                    respChunk = _gpib.Query("XRESULT LEICDBLECTE, HOPOFFL, 1").Trim
                    result = Me.Results(0)
                Case TestCaseFreqConfig.FREQS.MID
                    respChunk = _gpib.Query("XRESULT LEICDBLECTE, HOPOFFM, 1").Trim
                    result = Me.Results(1)
                Case TestCaseFreqConfig.FREQS.HIGH
                    respChunk = _gpib.Query("XRESULT LEICDBLECTE, HOPOFFH, 1").Trim
                    result = Me.Results(2)
                Case TestCaseFreqConfig.FREQS.MULTI
                    respChunk = _gpib.Query("ORESULT TEST,1,LEICDBLECTE").Trim()
                    result = Me.Results(3)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        ElseIf _2leCTE.Contains("TRUE") And ShowInitialDrift = True Then
            Select Case freq
                Case TestCaseFreqConfig.FREQS.LOW
                    respChunk = _gpib.Query("XRESULT LEICD2LECTE, HOPOFFL, 1").Trim
                    result = Me.Results(0)
                Case TestCaseFreqConfig.FREQS.MID
                    respChunk = _gpib.Query("XRESULT LEICD2LECTE, HOPOFFM, 1").Trim
                    result = Me.Results(1)
                Case TestCaseFreqConfig.FREQS.HIGH
                    respChunk = _gpib.Query("XRESULT LEICD2LECTE, HOPOFFH, 1").Trim
                    result = Me.Results(2)
                Case TestCaseFreqConfig.FREQS.MULTI
                    respChunk = _gpib.Query("ORESULT TEST,1,LEICD2LECTE").Trim()
                    result = Me.Results(3)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        ElseIf ShowInitialDrift = False Then
            Select Case freq
                Case TestCaseFreqConfig.FREQS.LOW
                    respChunk = _gpib.Query("XRESULT LEICD, HOPOFFL").Trim
                    result = Me.Results(0)
                Case TestCaseFreqConfig.FREQS.MID
                    respChunk = _gpib.Query("XRESULT LEICD, HOPOFFM").Trim
                    result = Me.Results(1)
                Case TestCaseFreqConfig.FREQS.HIGH
                    respChunk = _gpib.Query("XRESULT LEICD, HOPOFFH").Trim
                    result = Me.Results(2)
                Case TestCaseFreqConfig.FREQS.MULTI
                    respChunk = _gpib.Query("ORESULT TEST,0,LEICD").Trim()
                    result = Me.Results(3)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        ElseIf ShowInitialDrift = True Then
            Select Case freq
                Case TestCaseFreqConfig.FREQS.LOW
                    respChunk = _gpib.Query("XRESULT LEICD, HOPOFFL, 1").Trim
                    result = Me.Results(0)
                Case TestCaseFreqConfig.FREQS.MID
                    respChunk = _gpib.Query("XRESULT LEICD, HOPOFFM, 1").Trim
                    result = Me.Results(1)
                Case TestCaseFreqConfig.FREQS.HIGH
                    respChunk = _gpib.Query("XRESULT LEICD, HOPOFFH, 1").Trim
                    result = Me.Results(2)
                Case TestCaseFreqConfig.FREQS.MULTI
                    respChunk = _gpib.Query("ORESULT TEST,1,LEICD").Trim()
                    result = Me.Results(3)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        End If

        ' The reply is stored in the chosen slot by SetResult, and whatever it returns becomes
        ' this method's result.
        Return result.SetResult(respChunk)

    End Function


    ''' <summary>
    ''' Builds a heading and a single table row with five columns: labels from Detail, the low, mid
    ''' and high slots, then the limits. Each column is its own nested table, and the columns line
    ''' up only because they have matching row counts.
    ''' </summary>
    Public Function HTMLReport(ByVal limits As LELimits) As String

        Dim chunk As String

        chunk = "<i><u><strong>Carrier Frequency Offset and Drift</strong></u></i></p>"

        chunk += "<table border='0' width='100%'><tr>"
        chunk += "<td width='25%'>" & Detail() & "</td>"
        ' The summary slot (index 3) is not rendered here.
        chunk += "<td width='13%'>" & Results(0).HTMLReport("Low") & "</td>"
        chunk += "<td width='13%'>" & Results(1).HTMLReport("Medium") & "</td>"
        chunk += "<td width='13%'>" & Results(2).HTMLReport("High") & "</td>"
        ' LimitsTxt sends instrument queries, so building this report needs the session to be
        ' open.
        chunk += "<td width='25%'>" & Me.LimitsTxt(limits) & "</td>"
        chunk += "</tr></table><br /><br />"

        Return chunk

    End Function

    ''' <summary>
    ''' Returns the label column. It has 11 rows when initial drift is shown and 10 otherwise, and
    ''' the first row is blank so the labels line up with the Limits heading row in LimitsTxt.
    ''' </summary>
    Private Function Detail() As String

        ' Reads the LR8 reply and the drift flag saved by the last GetResults call, not fresh
        ' instrument state.
        If LEICDLR8.Contains("TRUE") Then
            ' The drift variant inserts an Initial Drift Rate row between Max -ve Frequency Offset
            ' and Drift Rate, so it lines up with the initial drift rate limit.
            If ShowInitialDrift Then
                Dim AllBLE2 As String
                AllBLE2 = "<table border='0' width='100%'><tr><td><font size='2'>&nbsp;</font></td></tr><tr>" & _
                           "<td><font size='2'>Average Frequency Offset</font></td></tr><tr><td><font size='2'>Max +ve Frequency Offset" & _
                           "</font></td></tr><tr><td><font size='2'>Max -ve Frequency Offset</font></td></tr>" & _
                           "<tr><td><font size='2'>Initial Drift Rate</font></td></tr><tr><td><font size='2'>Drift Rate</font></td></tr><tr>" & _
                            "<td><font size='2'>Max Drift</font></td></tr><tr>" & _
                            "<td><font size='2'>Average Drift</font></td></tr><tr>" & _
                            "<td><font size='2'>Total Packets Failed</font></td></tr><tr>" & _
                            "<td><font size='2'>Total Packets Tested</font></td></tr><tr>" & _
                            "<td><font size='2'>Overall Result</font></td></tr></table>"
                Return AllBLE2


            Else
                Dim AllBLE3 As String
                AllBLE3 = "<table border='0' width='100%'><tr><td><font size='2'>&nbsp;</font></td></tr><tr>" & _
                           "<td><font size='2'>Average Frequency Offset</font></td></tr><tr><td><font size='2'>Max +ve Frequency Offset" & _
                           "</font></td></tr><tr><td><font size='2'>Max -ve Frequency Offset</font></td></tr>" & _
                           "<tr><td><font size='2'>Drift Rate</font></td></tr><tr>" & _
                            "<td><font size='2'>Max Drift</font></td></tr><tr>" & _
                            "<td><font size='2'>Average Drift</font></td></tr><tr>" & _
                            "<td><font size='2'>Total Packets Failed</font></td></tr><tr>" & _
                            "<td><font size='2'>Total Packets Tested</font></td></tr><tr>" & _
                            "<td><font size='2'>Overall Result</font></td></tr></table>"
                Return AllBLE3
            End If


        Else
            ' Same layout rules as the LR8 branch: 11 rows with initial drift, 10 without.
            If ShowInitialDrift Then
                Dim AllBLE As String
                AllBLE = "<table border='0' width='100%'><tr><td><font size='2'>&nbsp;</font></td></tr><tr>" & _
                            "<td><font size='2'>Average Frequency Offset</font></td></tr><tr><td><font size='2'>Max +ve Frequency Offset" & _
                             "</font></td></tr><tr><td><font size='2'>Max -ve Frequency Offset</font></td></tr>" & _
                             "<tr><td><font size='2'>Initial Drift Rate</font></td></tr><tr><td><font size='2'>Drift Rate</font></td></tr><tr>" & _
                              "<td><font size='2'>Max Drift</font></td></tr><tr>" & _
                              "<td><font size='2'>Average Drift</font></td></tr><tr>" & _
                              "<td><font size='2'>Total Packets Failed</font></td></tr><tr>" & _
                              "<td><font size='2'>Total Packets Tested</font></td></tr><tr>" & _
                              "<td><font size='2'>Overall Result</font></td></tr></table>"
                Return AllBLE

            Else
                Dim AllBLE1 As String
                AllBLE1 = "<table border='0' width='100%'><tr><td><font size='2'>&nbsp;</font></td></tr><tr>" & _
                    "<td><font size='2'>Average Frequency Offset</font></td></tr><tr><td><font size='2'>Max +ve Frequency Offset" & _
                     "</font></td></tr><tr><td><font size='2'>Max -ve Frequency Offset</font></td></tr>" & _
                     "<tr><td><font size='2'>Drift Rate</font></td></tr><tr>" & _
                      "<td><font size='2'>Max Drift</font></td></tr><tr>" & _
                      "<td><font size='2'>Average Drift</font></td></tr><tr>" & _
                      "<td><font size='2'>Total Packets Failed</font></td></tr><tr>" & _
                      "<td><font size='2'>Total Packets Tested</font></td></tr><tr>" & _
                      "<td><font size='2'>Overall Result</font></td></tr></table>"
                Return AllBLE1
            End If


        End If

    End Function

    ''' <summary>
    ''' Builds the limits column. It queries port, options, firmware version and packet-type
    ''' settings again, independently of GetResults, so its choice of limits follows the
    ''' instrument's current state.
    ''' </summary>
    Private Function LimitsTxt(ByVal limits As LELimits) As String
        Dim SCPT As String = _gpib.Query("SCPTSEL?")
        Dim Power() As String = SCPT.Split(" ")
        Dim cPort As String = Power(1).Trim
        Dim OptionList1 As String = _gpib.Query("OPTSTATUS?")
        Dim CE2lePacket As String = ""
        Dim CELR8Packet As String = ""
        Dim CEBlePacket As String = ""
        Dim CE2LeCTE As String = ""

        ' A local flag, so computing it here leaves _ShowInitialDrift unchanged.
        Dim ShowInitialDrift1 As Boolean = False

        Dim VersionNumber1 As String
        Dim identifier1() As String
        Dim version1 As String = _gpib.Query("*IDN?").Trim
        identifier1 = version1.Split(",")
        VersionNumber1 = identifier1(3)
        Dim Ver1() As String
        Dim temp1 As String = VersionNumber1.Trim
        ' If the VersionNumber is 3.01.004 it will split to "3","01","004"
        Ver1 = temp1.Split(".")
        Dim chk1 As String = Ver1(0)
        Dim chk2 As String = Ver1(1)
        Dim chk3 As String = Ver1(2)
        'If chk1 has 2 numbers remove the 1st number
        If chk1.Length = 2 Then
            ' Same version trimming and thresholds as in GetResults, so both reach the same drift
            ' decision for the same *IDN? reply.
            chk1 = chk1.Remove(0, 1)
        End If
        If chk3.Length = 5 Then
            chk3 = chk3.Remove(3, 2)
        End If
        If chk3.Length = 4 Then
            chk3 = chk3.Remove(3, 1)
        End If

        If chk1 >= "5" Then
            ShowInitialDrift1 = True
        End If

        If chk1 = "4" And chk2 = "00" And chk3 >= "007" Then
            ShowInitialDrift1 = True
        End If


        If OptionList1.Contains("60") Or OptionList1.Contains("35") Then
            ' Option tests mirror those in GetResults, again as substring matches on the reply.
            CE2lePacket = _gpib.Query("LEICDCFG? " & cPort & ", LEPKTTYPE,2LE")
        End If

        If OptionList1.Contains("61") Or OptionList1.Contains("62") Or OptionList1.Contains("36") Then
            CELR8Packet = _gpib.Query("LEICDCFG? " & cPort & ", LEPKTTYPE,LR8")
        End If

        ' This check reads OptionList1, the list just read above.
        If OptionList1.Contains("37") Then
            CEBlePacket = _gpib.Query("LEICDCFG? " & cPort & ", LEPKTTYPE,BLECTE")
            CE2LeCTE = _gpib.Query("LEICDCFG? " & cPort & ", LEPKTTYPE,2LECTE")
        End If
        ' Without initial drift, the standard limits are always used, whatever packet type is
        ' enabled.
        If ShowInitialDrift1 Then

            ' Limit sets are chosen in the order LR8, BLECTE, 2LECTE, then standard. No separate
            ' limit set exists for 2LE.
            If CELR8Packet.Contains("TRUE") Then
                Dim CEBle3 As String
                ' Eleven rows: heading, blank (beside Average Frequency Offset), the two offset
                ' limits, initial drift rate, drift rate and drift limits, then four blanks beside
                ' Average Drift, the two packet counts and Overall Result.
                CEBle3 = "<table border='0' width='100%'><tr><td><font size='2'><b><u>Limits</u></b></font></td></tr>" & _
                        "<tr><td><font size='2'>&nbsp;</font></td></tr><tr><td><font size='2'>&le; " & limits.MaxBLRPos & _
                         " kHz</font></td></tr><tr><td><font size='2'>&le; " & limits.MaxBLRNeg & _
                        " kHz</font></td></tr><tr><td><font size='2'>&lt; " & limits.InitialBLRDriftRate & _
                        " kHz</font></td></tr><tr><td><font size='2'>&lt; " & limits.BLRDriftRate & _
                        " kHz</font></td></tr><tr><td><font size='2'>&lt; " & limits.BLRDrift & _
                        " kHz</font></td></tr><tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                        "<tr><td><font size='2'>&nbsp;</font></td></tr><tr>" & _
                        "<td><font size='2'>&nbsp;</font></td></tr><tr>" & _
                        "<td><font size='2'>&nbsp;</font></td></tr></table>"

                Return CEBle3
            ElseIf CEBlePacket.Contains("TRUE") Then
                Dim CEBle4 As String
                ' Same 11-row layout as the LR8 table, filled from the CTE limit properties.
                CEBle4 = "<table border='0' width='100%'><tr><td><font size='2'><b><u>Limits</u></b></font></td></tr>" & _
                           "<tr><td><font size='2'>&nbsp;</font></td></tr><tr><td><font size='2'>&le; " & limits.MaxCTEPos & _
                           " kHz</font></td></tr><tr><td><font size='2'>&le; " & limits.MaxCTENeg & _
                           " kHz</font></td></tr><tr><td><font size='2'>&lt; " & limits.InitialCTEDriftRate & _
                           " kHz</font></td></tr><tr><td><font size='2'>&lt; " & limits.CTEDriftRate & _
                           " kHz</font></td></tr><tr><td><font size='2'>&lt; " & limits.CTEDrift & _
                           " kHz</font></td></tr><tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                           "<tr><td><font size='2'>&nbsp;</font></td></tr><tr>" & _
                           "<td><font size='2'>&nbsp;</font></td></tr><tr>" & _
                           "<td><font size='2'>&nbsp;</font></td></tr></table>"

                Return CEBle4
            ElseIf CE2LeCTE.Contains("TRUE") Then
                Dim Cte2Le As String
                ' Same 11-row layout, filled from the CTE2 limit properties.
                Cte2Le = "<table border='0' width='100%'><tr><td><font size='2'><b><u>Limits</u></b></font></td></tr>" & _
                         "<tr><td><font size='2'>&nbsp;</font></td></tr><tr><td><font size='2'>&le; " & limits.MaxCTE2Pos & _
                         " kHz</font></td></tr><tr><td><font size='2'>&le; " & limits.MaxCTE2Neg & _
                         " kHz</font></td></tr><tr><td><font size='2'>&lt; " & limits.InitialCTE2DriftRate & _
                         " kHz</font></td></tr><tr><td><font size='2'>&lt; " & limits.CTE2driftRate & _
                         " kHz</font></td></tr><tr><td><font size='2'>&lt; " & limits.CTE2Drift & _
                         " kHz</font></td></tr><tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                         "<tr><td><font size='2'>&nbsp;</font></td></tr><tr>" & _
                         "<td><font size='2'>&nbsp;</font></td></tr><tr>" & _
                         "<td><font size='2'>&nbsp;</font></td></tr></table>"

                Return Cte2Le
            Else
                Dim limitTxt1 As String
                ' Standard limits with the initial drift row; only the standard sets label the
                ' drift rate in kHz per 50 µs.
                limitTxt1 = "<table border='0' width='100%'><tr><td><font size='2'><b><u>Limits</u></b></font></td></tr>" & _
                         "<tr><td><font size='2'>&nbsp;</font></td></tr><tr><td><font size='2'>&le; " & limits.MaxPos & _
                          " kHz</font></td></tr><tr><td><font size='2'>&le; " & limits.MaxNeg & _
                          " kHz</font></td></tr><tr><td><font size='2'>&lt; " & limits.InitialBLEDriftRate & _
                           " kHz</font></td></tr><tr><td><font size='2'>&lt; " & limits.DriftRate & _
                           " kHz / 50 &micro;s</font></td></tr><tr><td><font size='2'>&lt; " & limits.Drift & _
                            " kHz</font></td></tr><tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                            "<tr><td><font size='2'>&nbsp;</font></td></tr><tr>" & _
                            "<td><font size='2'>&nbsp;</font></td></tr><tr>" & _
                            "<td><font size='2'>&nbsp;</font></td></tr></table>"
                Return limitTxt1

            End If

        Else
            Dim limitTxt As String
            ' Ten rows with no initial drift row, matching the 10-row label column Detail returns
            ' when drift is not shown.
            limitTxt = "<table border='0' width='100%'><tr><td><font size='2'><b><u>Limits</u></b></font></td></tr>" & _
                     "<tr><td><font size='2'>&nbsp;</font></td></tr><tr><td><font size='2'>&le; " & limits.MaxPos & _
                      " kHz</font></td></tr><tr><td><font size='2'>&le; " & limits.MaxNeg & _
                      " kHz</font></td></tr><tr><td><font size='2'>&lt; " & limits.DriftRate & _
                       " kHz / 50 &micro;s</font></td></tr><tr><td><font size='2'>&lt; " & limits.Drift & _
                        " kHz</font></td></tr><tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                        "<tr><td><font size='2'>&nbsp;</font></td></tr><tr>" & _
                        "<td><font size='2'>&nbsp;</font></td></tr><tr>" & _
                        "<td><font size='2'>&nbsp;</font></td></tr></table>"

            Return limitTxt
        End If

    End Function

End Class
