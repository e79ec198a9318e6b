Option Explicit On


Imports Rendalor.SELDENO.MT8852B
Imports Rendalor.SELDENO.MT8852B.ULPModulation
Imports System.ComponentModel

Imports System.Drawing.Drawing2D

Imports System.Globalization
Imports System.ComponentModel.Design
Imports System.Runtime.CompilerServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' graph globals

    ''' <summary>
    ''' This flag starts False. It is Private, so only code in this class can set or clear it.
    ''' </summary>
    Private _abort As Boolean

    'Winspy QR code frequency variables
    Dim Info As String

    ''' <summary>
    ''' This field holds Nothing until a CultureInfo is assigned to it.
    ''' </summary>
    Dim locale As System.Globalization.CultureInfo

#Region "Threading - MT8852B_4"

    ' Threading 2011-07-29
    ' Script aborted - 2011-07-27
    Public Event ScriptAbortted As ScriptAborttedEventHandler


#End Region
#Region "Variables"
    ' FW Requirements 2012-08-04
    Public t As Boolean
    ' End FW Requirements End FW Requirements Section

    ' Type of nodes for the Navigation TreeView
    Dim Node, ScriptNode As TreeNode


    ' TimePeriodDirty
    Dim TimePeriodDirty As Boolean

    ' UPP 11.20.002 - 'Run to End  freeze when total packets = 0
    Dim RxTestRun As Boolean
    Dim RxTestEnded As Boolean
    ''' <summary>
    ''' This packet count is held as a Double, not an integer. Whole numbers up to 2^53 (about
    ''' 9.0e15) are exact in a Double, so counts in that range can be compared with = without
    ''' rounding error. The field starts at 0 when the form is created.
    ''' </summary>
    Dim TestEndPacketCount As Double
    ' UPP 11.20.002

    ' UPP 11.20.002.010-1
    Public ULPPacketDetailsShown As Boolean
    ' UPP 11.20.002.010-1 End

    Public HCIErrorTimeoutFlag As Boolean

#End Region

End Class
