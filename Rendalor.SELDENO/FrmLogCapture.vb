' Drives a test instrument through the shared MT8852B_Instr session to clear, fetch, show and save
' two separate logs, BBP and EUT, each with its own text box. Each fetch freezes the log, asks for
' its line count, reads the lines one index at a time into the text box, then unfreezes it.
' Clearing works at two levels: one button resets the log on the instrument, another empties only
' the on-screen text. Saving reuses the main form's file dialog and writes the displayed text to a
' file.
Imports ULP_Tx_Tester_Module.MT8852B_Instr
Imports System.IO

Public Class frmLogCapture
    Private Sub ClearBBP_Click(sender As System.Object, e As System.EventArgs) Handles ClearBBP.Click
        ' LOGINIT resets the BBP log on the instrument itself; text already fetched into
        ' BBPLogDisplay stays until ClearBBPLogDisplay is used.
        MT8852B_Instr.mbSession.Write("LOGINIT BBP")
    End Sub

    Private Sub ClearEUT_Click(sender As System.Object, e As System.EventArgs) Handles ClearEUT.Click
        MT8852B_Instr.mbSession.Write("LOGINIT EUT")
    End Sub

    Private Sub ClearBBPLogDisplay_Click(sender As System.Object, e As System.EventArgs) Handles ClearBBPLogDisplay.Click
        ' Empties only the local display; the instrument log is untouched, so a later GetBBP
        ' fetches the same lines again.
        BBPLogDisplay.Clear()
    End Sub

    Private Sub ClearEUTLogDisplay_Click(sender As System.Object, e As System.EventArgs) Handles ClearEUTLogDisplay.Click
        EUTLogDisplay.Clear()
    End Sub
    Private Sub BBPLogDisplay_TextChanged(sender As System.Object, e As System.EventArgs) Handles BBPLogDisplay.TextChanged
    End Sub

    Private Sub GetBBP_Click(sender As System.Object, e As System.EventArgs) Handles GetBBP.Click
        Dim logLine As String
        Dim nLinesToRead As Integer
        Dim nTotalRead As Integer
        Dim nLineCount As Integer

        nLinesToRead = 0
        nTotalRead = 0
        nLineCount = 0

        ' The log is frozen so the line count and line indexes stay consistent while they are
        ' read; FRZLOG FALSE at the end releases it again.
        MT8852B_Instr.mbSession.Write("FRZLOG TRUE")
        ' The query reply is converted implicitly to Integer; for example, a reply of 3 drives
        ' three read requests.
        nTotalRead = MT8852B_Instr.mbSession.Query("LOGLINES BBP") 'Get the total log lines 
        If nTotalRead <> 0 Then
            While (nTotalRead > 0)    'Read until all log lines are fetched
                If (nTotalRead >= 1) Then    'Read one line at a time
                    nLinesToRead = 1
                Else
                    nLinesToRead = nTotalRead
                End If
                ' Asks for nLinesToRead lines starting at index nLineCount; with 3 lines the
                ' requests are READLOG BBP,0,1, then 1,1, then 2,1.
                logLine = MT8852B_Instr.mbSession.Query("READLOG BBP," + CStr(nLineCount) + "," + CStr(nLinesToRead))
                BBPLogDisplay.AppendText(logLine)
                BBPLogDisplay.AppendText(vbCrLf)
                nTotalRead = nTotalRead - nLinesToRead
                nLineCount = nLineCount + nLinesToRead
                ' Lets the form repaint and respond between instrument queries while a long log is
                ' read.
                Application.DoEvents()
            End While
        Else
            ' Assigning Text replaces whatever the box already held, unlike the AppendText calls
            ' used for real entries.
            BBPLogDisplay.Text = "NO log entries"
        End If
        MT8852B_Instr.mbSession.Write("FRZLOG FALSE")
    End Sub
    Private Sub GetEUT_Click(sender As System.Object, e As System.EventArgs) Handles GetEUT.Click
        Dim logLine As String
        Dim nLinesToRead As Integer
        Dim nTotalRead As Integer
        Dim nLineCount As Integer

        nLinesToRead = 0
        nTotalRead = 0
        nLineCount = 0

        ' Same freeze, count, read and unfreeze sequence as GetBBP, run against the EUT log and
        ' its text box.
        MT8852B_Instr.mbSession.Write("FRZLOG TRUE")
        nTotalRead = MT8852B_Instr.mbSession.Query("LOGLINES EUT") 'Get the total log lines 
        If nTotalRead <> 0 Then
            While (nTotalRead > 0)    'Read until all log lines are fetched
                If (nTotalRead >= 1) Then    'Read one line at a time
                    nLinesToRead = 1
                Else
                    nLinesToRead = nTotalRead
                End If
                logLine = MT8852B_Instr.mbSession.Query("READLOG EUT," + CStr(nLineCount) + "," + CStr(nLinesToRead))
                EUTLogDisplay.AppendText(logLine)
                EUTLogDisplay.AppendText(vbCrLf)
                nTotalRead = nTotalRead - nLinesToRead
                nLineCount = nLineCount + nLinesToRead
                Application.DoEvents()
            End While
        Else
            EUTLogDisplay.Text = "NO log entries"
        End If
        MT8852B_Instr.mbSession.Write("FRZLOG FALSE")
    End Sub

    Private Sub SaveBBP_Click(sender As System.Object, e As System.EventArgs) Handles SaveBBP.Click

        ' The dialog belongs to frmMain, so these settings overwrite any left there by other code
        ' using the same dialog.
        frmMain.SaveFileDialog.FileName = "Internal Log"
        frmMain.SaveFileDialog.DefaultExt = "*.txt"
        frmMain.SaveFileDialog.Filter = "Text document (.txt) | *.txt"
        If (frmMain.SaveFileDialog.ShowDialog() = DialogResult.OK) Then
            ' A StreamWriter opened on a path replaces any existing file of that name.
            Dim writer As StreamWriter = New StreamWriter(frmMain.SaveFileDialog.FileName)
            writer.Write(BBPLogDisplay.Text)
            writer.Close()
        End If
    End Sub
    Private Sub SaveEUT_Click(sender As System.Object, e As System.EventArgs) Handles SaveEUT.Click

        ' Same as SaveBBP, but with its own default name and writing the EUT display.
        frmMain.SaveFileDialog.FileName = "EUT Control Log"
        frmMain.SaveFileDialog.DefaultExt = "*.txt"
        frmMain.SaveFileDialog.Filter = "Text document (.txt) | *.txt"
        If (frmMain.SaveFileDialog.ShowDialog() = DialogResult.OK) Then
            Dim writer As StreamWriter = New StreamWriter(frmMain.SaveFileDialog.FileName)
            writer.Write(EUTLogDisplay.Text)
            writer.Close()
        End If
    End Sub

    Private Sub EUTLogDisplay_TextChanged(sender As System.Object, e As System.EventArgs) Handles EUTLogDisplay.TextChanged

    End Sub
End Class
