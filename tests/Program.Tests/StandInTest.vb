Imports Rendalor.SELDENO

''' <summary>
''' A test of the program on its own tester stand-in, on free ports, which the VISA replacement finds
''' through VISA_PORT_BASE; main is the program's window.
''' </summary>
Public MustInherit Class StandInTest
    Implements IDisposable

    Protected ReadOnly main As frmMain = Global.Rendalor.SELDENO.My.MyProject.Forms.frmMain
    Private ReadOnly fixture As New StandInFixture
    Protected ReadOnly server As StandIn.Server = fixture.Server

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        MT8852B_Tester = Nothing
        MT8852B_Instr = Nothing
        fixture.Dispose()
    End Sub

    ''' <summary>Clicks a control as the user does, whether or not the form is on screen.</summary>
    Protected Shared Sub Click(ByVal control As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    ''' <summary>Runs the action once the next modal window is shown.</summary>
    Protected Shared Sub WhenShown(ByVal action As Action(Of Form))
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim shown As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                                   If shown Is Nothing Then Return
                                   timer.Stop()
                                   action(shown)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>The next file dialog shown gets this file name typed in and its OK button pressed.</summary>
    Protected Shared Sub AcceptDialog(ByVal file As String)
        WhenShown(Sub(dialog)
                      dialog.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                      dialog.AcceptButton.PerformClick()
                  End Sub)
    End Sub

    ''' <summary>Runs the action once, after the given time, while the window's messages are handled.</summary>
    Protected Shared Sub After(ByVal milliseconds As Integer, ByVal action As Action)
        Dim timer As New Timer With {.Interval = milliseconds}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   action()
                               End Sub
        timer.Start()
    End Sub
End Class
