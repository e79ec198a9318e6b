''' <summary>
''' Holds one script's path-offset settings (mode, table number and fixed offset) and moves them
''' between fields and the instrument. The setters only validate and store values, so a change
''' reaches the instrument only through Save. Load parses the second comma field of the FIXEDOFF?,
''' PATHOFF? and PATHTBL? replies. Save writes the fixed offset and table number before it sends the
''' mode.
''' </summary>
Public Class PathOffset

    Private _ScriptNumber As Integer
    Private _gpib As NationalInstruments.VisaNS.MessageBasedSession

    ''' <summary>
    ''' These defaults stay until Load or a setter changes them.
    ''' </summary>
    Private _Mode As PathOffsetModes = PathOffsetModes.OFF
    Private _TableNumber As Integer = 1
    Private _FixedOffset As Double = 0

    Public Sub New(ByVal gpib As NationalInstruments.VisaNS.MessageBasedSession, ByVal ScriptNumber As Integer)

        _gpib = gpib
        _ScriptNumber = ScriptNumber

    End Sub

    Public Property Mode() As PathOffsetModes
        Get
            Return _Mode
        End Get
        Set(ByVal value As PathOffsetModes)
            _Mode = value
        End Set
    End Property

    Public Property TableNumber() As Integer
        Get
            Return _TableNumber
        End Get
        Set(ByVal value As Integer)
            ' The range is 1 to 5 inclusive.
            If value >= 1 And value <= 5 Then
                _TableNumber = value
            Else
                Throw New ArgumentException("Invalid Table number. 1 to 5 only")
            End If
        End Set
    End Property

    Public Property FixedOffset() As Double
        Get
            Return _FixedOffset
        End Get
        Set(ByVal value As Double)
            ' The range is 0 down to -40 inclusive, so any positive offset is rejected.
            If value <= 0 And value >= -40 Then
                _FixedOffset = value
            Else
                Throw New ArgumentException("Invalid Fixed Offset. 0 to -40.0 only")
            End If
        End Set
    End Property

    Public Sub Load()

        Dim Resp As String
        Resp = _gpib.Query("FIXEDOFF? " & _ScriptNumber)
        ' Load assigns the fields directly, so instrument values skip the setter range checks.
        _FixedOffset = Double.Parse(Resp.Split(","c)(1), System.Globalization.CultureInfo.InvariantCulture)


        Resp = _gpib.Query("PATHOFF? " & _ScriptNumber)
        ' A reply other than OFF, FIXED or TABLE leaves _Mode unchanged.
        Select Case Resp.Split(","c)(1).Trim()

            Case "OFF"
                _Mode = PathOffsetModes.OFF
            Case "FIXED"
                _Mode = PathOffsetModes.FIXED
            Case "TABLE"
                _Mode = PathOffsetModes.TABLE

        End Select

        Resp = _gpib.Query("PATHTBL? " & _ScriptNumber)
        ' The table number is parsed with the current culture and no 1 to 5 check.
        _TableNumber = Integer.Parse(Resp.Split(","c)(1))


    End Sub
    Public Sub Save()

        ' The invariant culture matches Load's parsing, so an offset of -12.5 on script 3 is sent
        ' as "FIXEDOFF 3,-12.5".
        _gpib.Write("FIXEDOFF " & _ScriptNumber & "," & _FixedOffset.ToString(System.Globalization.CultureInfo.InvariantCulture))
        _gpib.Write("PATHTBL " & _ScriptNumber & "," & _TableNumber)

        Select Case _Mode
            Case PathOffsetModes.OFF
                _gpib.Write("PATHOFF " & _ScriptNumber & ",OFF")
            Case PathOffsetModes.FIXED
                _gpib.Write("PATHOFF " & _ScriptNumber & ",FIXED")
            Case PathOffsetModes.TABLE
                _gpib.Write("PATHOFF " & _ScriptNumber & ",TABLE")
        End Select


    End Sub

End Class
