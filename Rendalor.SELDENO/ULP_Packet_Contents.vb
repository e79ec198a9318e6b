''' <summary>
''' Shows one packet's fields in labels and keeps the main form's packet-details controls in step
''' with this window. UpdateLabels prints elements 0, 1, 2, 5 and 6 of a string array as given and
''' parses elements 3 and 4 as hex. Closing the window clears the main form's checkbox, button text
''' and shown flag.
''' </summary>
Public Class ULP_Packet_Contents
    Private Sub ULP_Packet_Contents_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.chkPacketContents.Checked = False
        frmMain.ULPPacketDetails.Text = "Show Packet Details"
        frmMain.ULPPacketDetailsShown = False
    End Sub

    Public Sub UpdateLabels(ByVal pktinfo() As String)
        Dim shorterLength As String
        Dim pktlen As Integer 'current packet length

        ' The length comes from hex element 3 plus one, and the CTE branch takes that one back
        ' off. So "1F" shows 32 without CTE and 31 with it.
        pktlen = Convert.ToInt32(pktinfo(3), 16)
        pktlen += 1

        If frmMain.CTE_Radio_TX.Checked Or frmMain.CTE_2_Radio_TX.Checked Then
            Dim pktstring As String
            pktstring = Convert.ToString(Convert.ToInt32(pktinfo(4), 16), 2)
            lblCTEInfo.Text = CStr(pktinfo(4)) & " (" & pktstring & ")"

            Dim length As Integer
            length = Convert.ToInt32(pktinfo(4), 16)
            length = length And &H1F 'high bits not needed
            lblCTELengthInfo.Text = length

            Dim type As Integer
            type = Convert.ToInt32(pktinfo(4), 16)
            ' Bits 7 and 6 select the type and bits 4 to 0 give the length. For "A5" (1010 0101)
            ' the mask gives 0x80, which shifts to 2 for "AoD 2us", and the length is 5. A type of
            ' 3 leaves the label unchanged.
            type = type And &HC0
            type >>= 6
            If type = 0 Then
                lblCTETypeInfo.Text = "AoA"
            ElseIf type = 1 Then
                lblCTETypeInfo.Text = "AoD 1us"
            ElseIf type = 2 Then
                lblCTETypeInfo.Text = "AoD 2us"
            End If

            pktlen -= 1
        Else
            lblCTEInfo.Text = "N/A"
            lblCTETypeInfo.Text = "N/A"
            lblCTELengthInfo.Text = "N/A"
        End If

        shorterLength = Hex(pktlen)

        lblPreamble.Text = pktinfo(0)
        lblSyncWord.Text = pktinfo(1)
        lblHeader.Text = pktinfo(2)
        lblLength.Text = "0x" & shorterLength & " (" & CStr(pktlen) & " )"
        lblPayload.Text = pktinfo(5)
        lblCRC.Text = pktinfo(6)
    End Sub

End Class
