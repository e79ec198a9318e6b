Public Class RichTextCreator
    ''' <summary>
    ''' Starts as a private box so the class works on its own; assigning RTBox replaces it, and
    ''' every later write and RichText read then uses the assigned box.
    ''' </summary>
    Private rtbObj As New System.Windows.Forms.RichTextBox

    Private txtInfo As String
    Private font2use As System.Drawing.Font
    Private col2use As System.Drawing.Color
    Private suboffset As Integer
    ''' <summary>
    ''' Point size for the "Symbol" font that AddSymbol uses.
    ''' </summary>
    Private Size As Integer = 8

#Region " Properties "

    Public WriteOnly Property Font() As System.Drawing.Font
        Set(ByVal Value As System.Drawing.Font)
            font2use = Value
        End Set
    End Property

    Public WriteOnly Property colour() As Color
        Set(ByVal Value As System.Drawing.Color)
            col2use = Value
        End Set
    End Property

    Public WriteOnly Property RTBox() As System.Windows.Forms.RichTextBox
        Set(ByVal Value As System.Windows.Forms.RichTextBox)
            rtbObj = Value
        End Set
    End Property

    Public WriteOnly Property Txt() As String
        Set(ByVal Value As String)
            txtInfo = Value
        End Set
    End Property

    Public ReadOnly Property RichText() As String
        Get
            RichText = rtbObj.Rtf
        End Get
    End Property

#End Region

#Region " Subroutines "
    ''' <summary>
    ''' Keeps whatever font, colour and character offset the previous call left.
    ''' </summary>
    Public Overloads Sub AddTxt(ByVal text As String)
        Txt = text
        WriteTxtToRTB()
    End Sub

    ''' <summary>
    ''' The Chr(8) prefix puts the symbol on the current last line. The caller's font is restored
    ''' afterwards, but the colour and offset are left as they were.
    ''' </summary>
    Public Sub AddSymbol(ByVal Symbol As Integer)
        Dim tempfont As Font = font2use

        Me.Font = New Font("Symbol", Size)
        Txt = Chr(8) + Chr(Symbol)
        WriteTxtToRTB()
        Me.Font = tempfont
    End Sub

    Public Overloads Sub AddTxt(ByVal text As String, ByVal font2use As System.Drawing.Font, ByVal col2use As System.Drawing.Color)
        Txt = text
        Me.Font = font2use
        Me.colour = col2use
        suboffset = 0
        WriteTxtToRTB()
    End Sub

    Public Overloads Sub AddTxt(ByVal text As String, ByVal offset As Short)
        Txt = Chr(8) + text
        suboffset = offset
        WriteTxtToRTB()
    End Sub

    ''' <summary>
    ''' Any text equal to "CLEAR" reaches this same branch, so AddTxt("CLEAR") also empties the box.
    ''' </summary>
    Public Sub ClrTxt()
        Txt = "CLEAR"
        WriteTxtToRTB()
    End Sub

    Public Overloads Sub SLTxt(ByVal text As String)
        Txt = Chr(8) + text
        suboffset = 0
        WriteTxtToRTB()
    End Sub

    Public Overloads Sub SLTxt(ByVal text As String, ByVal font2use As System.Drawing.Font, ByVal col2use As System.Drawing.Color)
        Txt = Chr(8) + text
        Me.Font = font2use
        Me.colour = col2use
        suboffset = 0
        WriteTxtToRTB()
    End Sub

    Public Sub WriteTxtToRTB()
        Dim loc As Long

        ' When called off the UI thread, the call re-runs on the control's thread and reads
        ' txtInfo and the other fields as they are at that moment.
        If rtbObj.InvokeRequired Then
            rtbObj.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf WriteTxtToRTB))
            Exit Sub
        End If

        If txtInfo = "CLEAR" Then
            rtbObj.Clear()
            Exit Sub
        End If

        ' A leading Chr(8) means the text continues the last line. It goes in before the final
        ' character, which is the line feed from the previous write. For example, with "ab" plus a
        ' line feed, TextLength is 3 and loc is 2.
        If Left(txtInfo, 1) = Chr(8) Then
            loc = rtbObj.TextLength - 1
            If loc < 0 Then loc = 0
            txtInfo = txtInfo.Remove(0, 1)
        Else
            loc = rtbObj.TextLength
        End If

        ' The text goes in first and is formatted once in, and only then is what the selection
        ' replaces removed: Mono gives inserted text the font of the character before it, and
        ' loses that character's own font if the line break after it goes first. The selection is
        ' collapsed before it moves, which Mono needs.
        Dim replaced As Integer = Math.Min(txtInfo.Length, rtbObj.TextLength - CInt(loc))
        rtbObj.Select(CInt(loc), 0)
        rtbObj.SelectedText = txtInfo + Chr(10)
        Dim finish As Integer = rtbObj.SelectionStart
        rtbObj.Select(CInt(loc), finish - CInt(loc))
        ' Raises or lowers the text by the offset, for superscripts and subscripts.
        rtbObj.SelectionCharOffset = suboffset
        rtbObj.SelectionFont = font2use
        rtbObj.SelectionColor = col2use
        rtbObj.SelectionLength = 0
        rtbObj.Select(finish, replaced)
        rtbObj.SelectedText = ""
    End Sub

#End Region

#Region " Enumerations "
    ''' <summary>
    ''' Character codes for the Symbol font, passed to AddSymbol.
    ''' </summary>
    Public Enum Symbols
        GreaterThanEqualTo = 179
        LessThanEqualTo = 163
        Delta = &H44
        Omega = &H57
        Sum = &H53
        Alpha = &H61
        Beta = &H62
        Gamma = &H67
        Lambda = &H6C
        Theta = &H71
        Mu = &H6D
        Pi = &H70
        Sigma = &H73
        Phi = &H6A
    End Enum
#End Region

End Class
