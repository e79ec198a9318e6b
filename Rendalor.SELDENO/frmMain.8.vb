' Starts a script on the MT8852B from the script tab. The handler queries "ULPDUTTSTEND" and takes
' the script object for the current script number. It then sends GPIB configuration commands
' chosen by the firmware flags FW_BLR_BETA_VALID, FW_BLR_VALID, FW_CTE_VALID and FW_2LE_BETA_VALID
' and by the packet-type and stable/standard radio buttons. Finally it changes the buttons, saves
' the system settings, clears the output browser, stores the script limits in SavedLimits and runs
' the script. The three flag blocks are separate If statements rather than an ElseIf chain, so
' when more than one flag is set, each block sends its commands in turn and the last command for a
' given setting is the one the instrument keeps.
Imports BinaryUtils
Imports Modulators
Imports MT8852B_Driver
Imports ULPPacketStructure
Imports VisaUtils

''' <summary>
''' Main program
''' </summary>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Script Tab"

    ''' <summary>
    ''' Although the name refers to a menu item, this method handles cmdRun.Click. Every
    ''' configuration command is built from MT8852B_Tester.System.ScriptNumber, so the script
    ''' fetched into ScriptRunning and the script being configured are always the same number,
    ''' provided ScriptNumber does not change while the handler runs.
    ''' </summary>
    Private Sub RunScriptToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles cmdRun.Click

        ' The reply to this query is discarded. It is sent before any configuration command and
        ' before the script is fetched and run.
        MT8852B_Tester.QueryGPIB("ULPDUTTSTEND")
        ' ScriptRunning is assigned here, before any configuration is sent, but it is only used at
        ' the end (GetLimits and RunScript). The configuration commands go straight to the
        ' instrument and never go through this object.
        ScriptRunning = MT8852B_Tester.Script(MT8852B_Tester.System.ScriptNumber)

        ' Or evaluates both flags, so this block runs if either flag is set. Inside, each of the
        ' four radio buttons has its own If. The selected type is sent TRUE and the other three
        ' FALSE, so exactly one of BLE, 2LE, LR2 and LR8 is enabled. If none of the four buttons
        ' is checked, no LESCPTCFG command is sent here and the instrument keeps its earlier
        ' settings.
        If (FW_BLR_BETA_VALID Or FW_BLR_VALID) Then
            If (LE_1_Radio_Script.Checked = True) Then
                ' The command is the script number followed by a setting and a value. For example,
                ' with ScriptNumber = 3 this line sends "LESCPTCFG 3,LEPKTTYPE,BLE,TRUE".
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,FALSE")
                ' STABLE and STANDARD are always sent as a complementary pair, so exactly one of
                ' them is TRUE. If only the enabled mode were sent, the other mode could stay TRUE
                ' from an earlier run.
                If (LE_Stable_Script.Checked = True) Then
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,TRUE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,FALSE")
                Else
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,FALSE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,TRUE")
                End If
            End If

            ' 2LE selection: the same pattern as the BLE block, with only 2LE enabled.
            If (LE_2_Radio_Script.Checked = True) Then
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,FALSE")
                If (LE_Stable_Script.Checked = True) Then
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,TRUE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,FALSE")
                Else
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,FALSE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,TRUE")
                End If
            End If

            ' LR2 selection: only LR2 is enabled, and the test mode pair follows LE_Stable_Script.
            If (BLR_2_Radio_Script.Checked = True) Then
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,FALSE")
                If (LE_Stable_Script.Checked = True) Then
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,TRUE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,FALSE")
                Else
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,FALSE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,TRUE")
                End If
            End If

            ' LR8 selection: the last of the four packet types handled in this block.
            If (BLR_8_Radio_Script.Checked = True) Then
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,TRUE")
                If (LE_Stable_Script.Checked = True) Then
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,TRUE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,FALSE")
                Else
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,FALSE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,TRUE")
                End If
            End If
        End If

        ' This block also runs when the BLR flags are set. In that case the four basic packet
        ' types are sent a second time with the same values. This block adds BLECTE and 2LECTE, so
        ' six packet types are set explicitly and exactly one of them is TRUE.
        If (FW_CTE_VALID) Then
            If (LE_1_Radio_Script.Checked = True) Then
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,FALSE")
                ' The non-CTE selections also set both CTE types FALSE. This keeps a CTE type
                ' enabled in an earlier run from staying on alongside the newly chosen type.
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLECTE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LECTE,FALSE")
                If (LE_Stable_Script.Checked = True) Then
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,TRUE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,FALSE")
                Else
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,FALSE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,TRUE")
                End If
            End If

            ' 2LE selection with both CTE types cleared. Only the 2LE type is sent TRUE.
            If (LE_2_Radio_Script.Checked = True) Then
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLECTE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LECTE,FALSE")
                If (LE_Stable_Script.Checked = True) Then
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,TRUE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,FALSE")
                Else
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,FALSE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,TRUE")
                End If
            End If

            ' LR2 selection: all five other types are sent FALSE, including the two CTE types.
            If (BLR_2_Radio_Script.Checked = True) Then
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLECTE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LECTE,FALSE")
                If (LE_Stable_Script.Checked = True) Then
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,TRUE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,FALSE")
                Else
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,FALSE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,TRUE")
                End If
            End If

            ' LR8 selection: all five other types are sent FALSE, including the two CTE types.
            If (BLR_8_Radio_Script.Checked = True) Then
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLECTE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LECTE,FALSE")
                If (LE_Stable_Script.Checked = True) Then
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,TRUE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,FALSE")
                Else
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,FALSE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,TRUE")
                End If
            End If

            ' CTE_1 selection: only BLECTE is TRUE. Unlike the BLR block, this block can enable a
            ' CTE packet type.
            If (CTE_1_Radio_Script.Checked = True) Then
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLECTE,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LECTE,FALSE")
                If (LE_Stable_Script.Checked = True) Then
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,TRUE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,FALSE")
                Else
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,FALSE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,TRUE")
                End If
            End If

            ' CTE_2 selection: only 2LECTE is TRUE. The stable/standard pair is handled the same
            ' way as for the other types.
            If (CTE_2_Radio_Script.Checked = True) Then
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLECTE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LECTE,TRUE")
                If (LE_Stable_Script.Checked = True) Then
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,TRUE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,FALSE")
                Else
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,FALSE")
                    MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,TRUE")
                End If
            End If
        End If

        ' This block does not use the single LESCPTCFG command. Instead it sends the same setting
        ' through six separate commands: LEOPCFG, LEICDCFG, LEMICFG, LESSCFG, LEPRICFG and
        ' LEMPCFG. Only the LE_1 and LE_2 buttons are handled here. If an LR or CTE button is
        ' selected, this block sends no packet-type commands at all.
        If (FW_2LE_BETA_VALID) Then
            ' Loading one-packet of generic 2LE configuration sets for 1LE and 2LE packet types.
            If (LE_1_Radio_Script.Checked = True) Then
                ' For the 1LE selection, 2LE is turned off in all six commands before BLE is
                ' turned on. With two types, these twelve commands define the packet-type state
                ' completely.
                MT8852B_Tester.SendGPIB("LEOPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LEICDCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LEMICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESSCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LEPRICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LEMPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")

                ' These are the BLE TRUE commands that complete the 1LE selection, one for each of
                ' the six commands.
                MT8852B_Tester.SendGPIB("LEOPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LEICDCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LEMICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LESSCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LEPRICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LEMPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,TRUE")
            End If
            If (LE_2_Radio_Script.Checked = True) Then
                ' For the 2LE selection the order is reversed: 2LE is enabled first, then BLE is
                ' disabled.
                MT8852B_Tester.SendGPIB("LEOPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LEICDCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LEMICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LESSCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LEPRICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LEMPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,TRUE")

                MT8852B_Tester.SendGPIB("LEOPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LEICDCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LEMICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESSCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LEPRICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LEMPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
            End If
            ' Unlike the other blocks, the test mode here is sent whatever radio button is
            ' selected. It only goes to LEMICFG, LESSCFG, LEPRICFG and LEMPCFG; LEOPCFG and
            ' LEICDCFG receive no LETSTMODE command from this handler.
            If (LE_Stable_Script.Checked = True) Then
                MT8852B_Tester.SendGPIB("LEMICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,TRUE")
                MT8852B_Tester.SendGPIB("LESSCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,TRUE")
                MT8852B_Tester.SendGPIB("LEPRICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,TRUE")
                MT8852B_Tester.SendGPIB("LEMPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,TRUE")

                ' STANDARD is set FALSE for the same four commands, so the stable and standard
                ' modes do not end up both enabled.
                MT8852B_Tester.SendGPIB("LEMICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,FALSE")
                MT8852B_Tester.SendGPIB("LESSCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,FALSE")
                MT8852B_Tester.SendGPIB("LEPRICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,FALSE")
                MT8852B_Tester.SendGPIB("LEMPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,FALSE")
            Else
                ' For standard mode, STABLE is cleared first and then STANDARD is set TRUE on the
                ' same four commands.
                MT8852B_Tester.SendGPIB("LEMICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,FALSE")
                MT8852B_Tester.SendGPIB("LESSCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,FALSE")
                MT8852B_Tester.SendGPIB("LEPRICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,FALSE")
                MT8852B_Tester.SendGPIB("LEMPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STABLE,FALSE")

                MT8852B_Tester.SendGPIB("LEMICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,TRUE")
                MT8852B_Tester.SendGPIB("LESSCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,TRUE")
                MT8852B_Tester.SendGPIB("LEPRICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,TRUE")
                MT8852B_Tester.SendGPIB("LEMPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LETSTMODE,STANDARD,TRUE")
            End If
        End If

        ' Configuration is complete at this point, so the UI is put into its running state. The
        ' abort button is enabled after Buttons(False), so it ends up enabled whatever that call
        ' does to it.
        Buttons(False)
        cmdAbortScriptTestRun.Enabled = True
        RefreshApp()
        ' The system settings are saved after all configuration commands have been sent and before
        ' the script starts.
        MT8852B_Tester.System.Save()
        'Empty out output
        wb.DocumentText = "<html><body></body></html>"

        ' The limits are copied from the script object before it runs, so SavedLimits holds the
        ' values that were in effect when the run started.
        SavedLimits = ScriptRunning.GetLimits()
        ' When RunScript returns False, ScriptFinished is called right away. When it returns True,
        ' this handler does nothing further and finishing the run is left to other code.
        If ScriptRunning.RunScript() = False Then
            ScriptFinished()
        End If


    End Sub

#End Region

End Class
