' A Windows Forms test panel that opens one serial link through the WELNERIO HTIO_SDK and runs
' single module commands over it. Load fills the combo boxes, and their change handlers seed the
' shared fields port, baudrate, iAddr, islot, iTimeout and ichksum. Each button handler then
' passes hPort, iAddr, ichksum and iTimeout to one SDK call and writes the outcome to the status
' label. Open must run first: it stores the handle, fixes iAddr from the slot or address list, and
' locks the settings until Close succeeds. hart_Recv also dumps the received frame to a message
' box.
Imports System.Runtime.InteropServices

Imports WELNERIO

Public Class Form1
		Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Port number 1 is treated as the backplane. Selecting it enables the slot list instead of the
    ''' address list, and Open turns the slot into iAddr.
    ''' </summary>
    Const BACKPLANE_PORT As Integer = 1
    Const MAX_CHANNEL As Integer = 8
    Const HISTATE As Integer = 1
    ''' <summary>
    ''' LOSTATE (0) is the MaxHold value every shown hold handler passes in, so their output labels
    ''' read Lo unless MaxHold is above 0 after the call.
    ''' </summary>
    Const LOSTATE As Integer = 0

    ''' <summary>
    ''' port is the COM number, one more than the m_CP index, so it ranges from 1 to 255 and fits a
    ''' Byte.
    ''' </summary>
    Dim port As Byte
    ''' <summary>
    ''' Holds the result of the most recent SDK call. For the hart_ calls 0 means success, while
    ''' btnClose_Click treats a nonzero uart_Close result as success.
    ''' </summary>
    Dim ret As Integer
    Dim baudrate As UInt32
    Dim iTimeout As UInt16
    ''' <summary>
    ''' Module address sent with every hart_ call. It follows m_Addr while the port is closed and is
    ''' fixed by btnOpen_Click when the port opens.
    ''' </summary>
    Dim iAddr As Int16
    ''' <summary>
    ''' 1 or 0, set by the Enable and Disable buttons, and forwarded as the checksum argument of
    ''' every SDK call.
    ''' </summary>
    Dim ichksum As Int16
    ''' <summary>
    ''' Index of the m_Slot list; btnOpen_Click uses it only when port is BACKPLANE_PORT.
    ''' </summary>
    Dim islot As Int16

    ''' <summary>
    ''' One frame object shared by hart_Send and hart_Recv. Its send fields are rewritten before
    ''' each send, and its receive fields keep the last reply until the next receive.
    ''' </summary>
    Dim HartFrame As New WELNERIO.HTFrame
    ''' <summary>
    ''' Handle returned by uart_Open; Load and a successful Close set it to zero.
    ''' </summary>
    Dim hPort As IntPtr

    '*********************************************************************************
    '* Display Command status
    '*********************************************************************************
    Private Sub ShowMsg(ByVal Msg As String)
        ' Modal box with an empty caption and no icon, used for the multi-line hart_Recv dump that
        ' the one-line status label cannot hold.
        MessageBox.Show(Msg, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    End Sub

    Private Sub Show_CmdStatus(ByVal Res As String)
        ' Every handler reports through here, so m_Show holds only the latest result.
        m_Show.Text = "Cmd_Status :  " + Res
    End Sub

    '*********************************************************************************
    '* Initial config
    '*********************************************************************************
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Int16

        ' Item k is "COM" followed by k+1, which m_CP_SelectedIndexChanged relies on when it
        ' computes port as the index plus 1.
        For i = 1 To 255
            m_CP.Items.Add("COM" + i.ToString)
        Next

        ' Setting SelectedIndex raises the SelectedIndexChanged handlers, so these assignments
        ' also seed port, baudrate, iAddr, islot and iTimeout. For example, index 0 here gives
        ' port 1, the backplane.
        m_CP.SelectedIndex = 0
        ' Item 7 is the default baud rate; m_BR_SelectedIndexChanged parses its text as a UInt32.
        m_BR.SelectedIndex = 7

        For i = 0 To 255
            ' Item k holds the string of k, so the selected index doubles as the address value.
            m_Addr.Items.Add(i.ToString)
        Next
        m_Addr.SelectedIndex = 0
        ' Disabled at start because the default port 1 is the backplane, which addresses modules
        ' by slot.
        m_Addr.Enabled = False

        ' Selecting index 1 sets islot to 1 through m_Slot_SelectedIndexChanged.
        m_Slot.SelectedIndex = 1
        m_Slot.Enabled = True

        For i = 0 To 199
            ' Timeout choices run 0, 10, 20 … 1990. Index 10 picks "100", which
            ' m_TO_SelectedIndexChanged turns into iTimeout = 100.
            m_TO.Items.Add((i * 10).ToString)
        Next
        m_TO.SelectedIndex = 10

        ' Raises m_Disable_CheckedChanged, which sets ichksum to 0 as the starting checksum mode.
        m_Disable.Checked = True

        hPort = 0
    End Sub

    '*********************************************************************************
    '* Set COM port's parameter
    '*********************************************************************************
    Private Sub m_Enable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_Enable.CheckedChanged
        ' Runs whenever this button's checked state changes and turns the checksum flag on for the
        ' following calls.
        ichksum = 1
    End Sub

    Private Sub m_Disable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_Disable.CheckedChanged
        ichksum = 0
    End Sub

    Private Sub m_CP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_CP.SelectedIndexChanged
        ' Example: index 2 gives port 3, a serial port, so the address list is enabled and the
        ' slot list is disabled.
        port = m_CP.SelectedIndex + 1

        If port = BACKPLANE_PORT Then
            m_Addr.Enabled = False
            m_Slot.Enabled = True
        Else
            m_Addr.Enabled = True
            m_Slot.Enabled = False
        End If

    End Sub

    Private Sub m_BR_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_BR.SelectedIndexChanged
        ' Uses the text of the chosen item, so each m_BR item must be a plain decimal number for
        ' Convert.ToUInt32 to parse it.
        baudrate = Convert.ToUInt32(m_BR.Text)
    End Sub

    Private Sub m_Addr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_Addr.SelectedIndexChanged
        ' The index equals the address because item k holds k.
        iAddr = m_Addr.SelectedIndex
    End Sub

    Private Sub m_Slot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_Slot.SelectedIndexChanged
        islot = m_Slot.SelectedIndex
    End Sub

    Private Sub m_TO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_TO.SelectedIndexChanged
        ' Parses the item text, from "0" to "1990", all of which fit in a UInt16.
        iTimeout = Convert.ToUInt16(m_TO.Text)
    End Sub

    '*********************************************************************************
    '* Open/Close com port
    '*********************************************************************************
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click

        ' The SDK takes the settings as one ASCII byte string. For example, port 3 at 9600 gives
        ' "COM3,9600,N,8,1": no parity, 8 data bits, 1 stop bit.
        hPort = WELNERIO.HTIO_SDK.uart_Open(System.Text.Encoding.ASCII.GetBytes("COM" & port & "," & baudrate & ",N,8,1"))

        ' A result of -1 counts as failure. In that case the controls stay enabled and iAddr is
        ' not recomputed.
        If (hPort = -1) Then
            Show_CmdStatus("Open Com" & port & " NG (ErrCode:" & hPort.ToString & ")")

        Else
            Show_CmdStatus("Open Com" & port & " OK")

            ' Lock the settings while the port is open, so port, baudrate, iAddr and the checksum
            ' mode stay the same as the values the handle was opened with. Open stays off until
            ' the port is closed, so the open handle is not overwritten.
            btnOpen.Enabled = False
            m_CP.Enabled = False
            m_BR.Enabled = False
            m_Addr.Enabled = False
            m_Slot.Enabled = False
            m_TO.Enabled = False
            m_Disable.Enabled = False
            m_Enable.Enabled = False

            ' The address is worked out here, when the port opens. For example, slot 3 on the
            ' backplane gives iAddr 259; a serial port takes the value picked from m_Addr.
            If port = BACKPLANE_PORT Then
                ' Backplane modules are addressed as the slot index offset by the SDK constant
                ' SLOT0 rather than by a serial address.
                iAddr = islot + WELNERIO.HTIO_SDK.SLOT0
            Else
                ' Re-read from the list because iAddr may still hold a slot-based value from an
                ' earlier backplane open, since m_Addr's index did not change.
                iAddr = m_Addr.SelectedIndex
            End If

        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ' uart_Close is judged the other way round from the hart_ calls: 0 is reported as NG, and
        ' any other value as OK.
        ret = WELNERIO.HTIO_SDK.uart_Close(hPort)

        If ret = 0 Then
            Show_CmdStatus("Close Com" & port & " NG")
        Else
            Show_CmdStatus("Close Com" & port & " OK")
            ' Clearing the handle marks the port as closed; the settings below stay locked if the
            ' close fails.
            hPort = IntPtr.Zero

            ' Unlocks the settings that btnOpen_Click froze, so a new port, rate, address or
            ' checksum mode can be chosen before the next Open.
            btnOpen.Enabled = True
            m_CP.Enabled = True
            m_BR.Enabled = True
            m_Addr.Enabled = True
            ' Enables the Address or the Slot list, whichever the selected port uses.
            m_CP_SelectedIndexChanged(Nothing, Nothing)
            m_TO.Enabled = True

            m_Disable.Enabled = True
            m_Enable.Enabled = True
        End If

    End Sub

    '*********************************************************************************
    '* Function : Read module name
    '*********************************************************************************
    Private Sub btnGetName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetName.Click

        ' Upper bound 16 gives a 17-byte buffer, indexes 0 to 16, for the module name.
        Dim labelBuf(16) As Byte

        ' On success the SDK fills labelBuf. The whole buffer is decoded, so bytes the call leaves
        ' untouched stay 0 and show as NUL characters after the text.
        ret = WELNERIO.HTIO_SDK.hart_GetModuleName(hPort, iAddr, labelBuf, ichksum, iTimeout)

        If ret <> 0 Then
            Show_CmdStatus("hart_GetModuleName NG (ErrCode=" + ret.ToString + ")")
        Else
            Show_CmdStatus(System.Text.Encoding.ASCII.GetString(labelBuf, 0, labelBuf.Length))

        End If

    End Sub

    '*********************************************************************************
    '* Function : Read firmware version
    '*********************************************************************************
    Private Sub btnFWVer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFWVer.Click

        ' Same 17-byte buffer and whole-buffer decoding as btnGetName_Click.
        Dim labelBuf(16) As Byte
        ret = WELNERIO.HTIO_SDK.hart_GetFwVersion(hPort, iAddr, labelBuf, ichksum, iTimeout)

        If ret <> 0 Then
            Show_CmdStatus("hart_GetFwVersion NG (ErrCode=" + ret.ToString + ")")
        Else
            Show_CmdStatus(System.Text.Encoding.ASCII.GetString(labelBuf, 0, labelBuf.Length))
        End If
    End Sub

    '*********************************************************************************
    '* Functoon : Test hart_GetModRstSta
    '*********************************************************************************
    Private Sub btnGetModRstSta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetModRstSta.Click

        Dim iModRstSta As Byte

        ' The SDK fills iModRstSta. Any nonzero value is reported as a reset, and 0 as no reset.
        ret = WELNERIO.HTIO_SDK.hart_GetModRstSta(hPort, iAddr, iModRstSta, ichksum, iTimeout)

        If ret <> 0 Then
            Show_CmdStatus("hart_GetModRstSta NG (ErrCode=" + ret.ToString + ")")
        Else
            If iModRstSta > 0 Then
                Show_CmdStatus("hart_GetModRstSta OK (Module has been reset)")
            Else
                Show_CmdStatus("hart_GetModRstSta OK (Module doesn't reset)")
            End If
        End If
    End Sub

    '*********************************************************************************
    '* Functoon : Test hart_GetModInitSta
    '*********************************************************************************
    Private Sub btnGetModInitSta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetModInitSta.Click

        Dim iModInitSta As Byte

        ' Nonzero is shown as Normal Mode and zero as Init Mode.
        ret = WELNERIO.HTIO_SDK.hart_GetModInitSta(hPort, iAddr, iModInitSta, ichksum, iTimeout)

        If ret <> 0 Then
            Show_CmdStatus("hart_GetModInitSta NG (ErrCode=" + ret.ToString + ")")
        Else
            If iModInitSta > 0 Then
                Show_CmdStatus("hart_GetModInitSta OK (Module is in Normal Mode)")
            Else
                Show_CmdStatus("hart_GetModInitSta OK (Module is in Init Mode)")
            End If
        End If
    End Sub

    '*********************************************************************************
    '* Functoon : Test hart_GetModDBSta
    '*********************************************************************************
    Private Sub btnGetModDBSta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetModDBSta.Click

        Dim iDBState As Byte

        ret = WELNERIO.HTIO_SDK.hart_GetModDBSta(hPort, iAddr, iDBState, ichksum, iTimeout)

        If ret <> 0 Then
            Show_CmdStatus("hart_GetModDBSta NG (ErrCode=" + ret.ToString + ")")
        Else
            ' The sense here is the reverse of the reset and init reads: nonzero means the
            ' daughter board is disconnected.
            If iDBState > 0 Then
                Show_CmdStatus("hart_GetModDBSta OK (Daughter Board is Disconnected)")
            Else
                Show_CmdStatus("hart_GetModDBSta OK (Daughter Board is Connected)")
            End If
        End If
    End Sub

    '*********************************************************************************
    '* Functoon : Test hart_Send 
    '*********************************************************************************
    Private Sub btn_hart_Send_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_hart_Send.Click

        Dim ch As Byte

        'tx : 0x05 0x02 0x80 0x00 0x00
        HartFrame.objHTSendFrame.preamble = &H5
        HartFrame.objHTSendFrame.delimeter = &H2
        HartFrame.objHTSendFrame.addr(0) = &H80
        HartFrame.objHTSendFrame.cmd = 0
        HartFrame.objHTSendFrame.SdataLen = 0

        ' ch is never assigned, so 0 is passed. Only addr(0) is set, and delimiter 0x02 has bit 7
        ' clear, the same bit btn_hart_Recv_Click tests to choose between one and five address
        ' bytes.
        ret = WELNERIO.HTIO_SDK.hart_Send(hPort, iAddr, HartFrame.objHTSendFrame, ch, _
                                             ichksum, iTimeout)

        If ret <> 0 Then
            Show_CmdStatus("hart_Send NG (ErrCode=" + ret.ToString + ")")
        Else
            Show_CmdStatus("hart_Send OK")
        End If

    End Sub

    '*********************************************************************************
    '* Functoon : Test hart_Recv 
    '*********************************************************************************
    Private Sub btn_hart_Recv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_hart_Recv.Click

        Dim ch As Byte
        Dim result As String
        ' The reply lands in the shared objHTRecvFrame, and ch stays 0. Nothing is printed from
        ' the frame when the call fails.
        ret = WELNERIO.HTIO_SDK.hart_Recv(hPort, iAddr, HartFrame.objHTRecvFrame, ch, ichksum, _
                                             iTimeout)

        If ret <> 0 Then
            Show_CmdStatus("hart_Recv NG (ErrCode=" + ret.ToString + ")")
        Else
            Show_CmdStatus("hart_Recv OK")

            ' rx: 0x6=6 0x82 0x0 0x0D 0x02B8 US_EN 0xDC789
            If ((HartFrame.objHTRecvFrame.delimeter >> 7) And 1) Then
                ' Reached when bit 7 of the delimiter is set, which selects the five-byte address
                ' addr(0) to addr(4). For example, 0x82 >> 7 And 1 = 1, while 0x02 gives 0 and
                ' takes the one-byte branch below.
                result = "Preamble: " + HartFrame.objHTRecvFrame.preamble.ToString + _
                              vbCrLf + "Delimiter: 0x" + HartFrame.objHTRecvFrame.delimeter.ToString("X02").ToUpper + _
                              vbCrLf + "Addr: 0x" + HartFrame.objHTRecvFrame.addr(0).ToString("X02").ToUpper + "_0x" + _
                                HartFrame.objHTRecvFrame.addr(1).ToString("X02").ToUpper + "_0x" + _
                                HartFrame.objHTRecvFrame.addr(2).ToString("X02").ToUpper + "_0x" + _
                                HartFrame.objHTRecvFrame.addr(3).ToString("X02").ToUpper + "_0x" + _
                                HartFrame.objHTRecvFrame.addr(4).ToString("X02").ToUpper + _
                              vbCrLf + "Cmd: " + HartFrame.objHTRecvFrame.cmd.ToString + _
                              vbCrLf + "DLen: 0x" + HartFrame.objHTRecvFrame.Rdatalen.ToString("X02").ToUpper + _
                              vbCrLf + "ResCode: 0x" + HartFrame.objHTRecvFrame.response_code.ToString("X04").ToUpper + _
                              vbCrLf + "Data: "

                ' Prints two bytes fewer than Rdatalen counts, stopping at Rdatalen - 3. With the
                ' sample DLen 0x0D (13), it prints data(0) to data(10); a Rdatalen of 2 or less
                ' prints no data bytes.
                For i As Integer = 0 To HartFrame.objHTRecvFrame.Rdatalen - 3
                    result = result + "0x" + HartFrame.objHTRecvFrame.data(i).ToString("X02").ToUpper + "_"
                Next

                ShowMsg(result)
            Else
                ' Short address form: only addr(0) is printed, and the rest of the dump, including
                ' the data loop bound, matches the long form above.
                result = "Preamble: " + HartFrame.objHTRecvFrame.preamble.ToString + _
                            vbCrLf + "Delimiter: 0x" + HartFrame.objHTRecvFrame.delimeter.ToString("X02").ToUpper + _
                            vbCrLf + "Addr: 0x" + HartFrame.objHTRecvFrame.addr(0).ToString("X02").ToUpper + _
                            vbCrLf + "Cmd: " + HartFrame.objHTRecvFrame.cmd.ToString + _
                            vbCrLf + "DLen: 0x" + HartFrame.objHTRecvFrame.Rdatalen.ToString("X02").ToUpper + _
                            vbCrLf + "ResCode: 0x" + HartFrame.objHTRecvFrame.response_code.ToString("X04").ToUpper + _
                            vbCrLf + "Data: "

                For i As Integer = 0 To HartFrame.objHTRecvFrame.Rdatalen - 3
                    result = result + "0x" + HartFrame.objHTRecvFrame.data(i).ToString("X02").ToUpper + "_"
                Next

                ShowMsg(result)
            End If
        End If
    End Sub

    '*********************************************************************************
    '* Functoon : Test hart_GetWDTStatus 
    '*********************************************************************************
    Private Sub btn_hart_GetWDTStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_hart_GetWDTStatus.Click

        Dim iWdtSta As UInt16
        Dim result As String

        ' The SDK fills iWdtSta as a bit field, which is decoded below only when the call returns
        ' 0.
        ret = WELNERIO.HTIO_SDK.hart_GetWDTStatus(hPort, iAddr, iWdtSta, ichksum, iTimeout)

        If (ret <> 0) Then
            Show_CmdStatus("hart_GetWDTStatus NG (ErrCode=" + ret.ToString + ")")
        Else

            result = "hart_GetWDTStatus OK "

            ' Bit 7 decides Enabled or Disabled, and bit 2 is examined only when bit 7 is clear.
            ' For example, 0x84 gives "Host WDT: Enabled" alone, while 0x04 gives "Host WDT:
            ' Disabled, Happened".
            If (((iWdtSta >> 7) And 1) > 0) Then
                result += "Host WDT: Enabled"

            Else
                result += "Host WDT: Disabled"

                If (((iWdtSta >> 2) And 1) > 0) Then
                    result += ", Happened"
                Else
                    result += ", No Happened"
                End If
            End If

            Show_CmdStatus(result)
        End If

    End Sub

    '*********************************************************************************
    '* Functoon : Test hart_RstWDTStatus 
    '*********************************************************************************
    Private Sub btn_hart_RstWDTStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_hart_RstWDTStatus.Click

        ' Sends only the address, checksum flag and timeout; a 0 result is reported as OK.
        ret = WELNERIO.HTIO_SDK.hart_RstWDTStatus(hPort, iAddr, ichksum, iTimeout)

        If ret <> 0 Then
            Show_CmdStatus("hart_RstWDTStatus NG (ErrCode=" + ret.ToString + ")")
        Else
            Show_CmdStatus("hart_RstWDTStatus OK")
        End If

    End Sub

    '*********************************************************************************
    '* Functoon : Test hart_GetWDTConfig 
    '*********************************************************************************
    Private Sub btn_hart_GetWDTConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_hart_GetWDTConfig.Click

        Dim iHostWDTEn As Byte
        Dim iHostWDTTVal As Byte

        ' Both outputs are filled by the SDK and shown only when it returns 0.
        ret = WELNERIO.HTIO_SDK.hart_GetWDTConfig(hPort, iAddr, iHostWDTEn, iHostWDTTVal, ichksum, iTimeout)

        If ret <> 0 Then
            Show_CmdStatus("hart_GetWDTConfig NG (ErrCode=" + ret.ToString + ")")
        Else
            ' The timeout is counted in tenths of a second: a raw 8 becomes 8 * 0.1 and is shown
            ' with one decimal as "0.8 sec".
            Show_CmdStatus("hart_GetWDTConfig OK (WdtEnSta: " + iHostWDTEn.ToString + ", WdtTOVal: " + _
                                                            (iHostWDTTVal * 0.1).ToString("f1") + " sec)")
        End If
    End Sub

    '*********************************************************************************
    '* Functoon : Test hart_SetWDTConfig 
    '*********************************************************************************
    Private Sub btnSetWDTConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetWDTConfig.Click

        Dim iHostWDTEn As Byte
        Dim iHostWDTTVal As Byte

        iHostWDTEn = 0 ' disable host WDT
        iHostWDTTVal = 8 ' time out val = 0.8sec

        ' Uses the same tenths-of-a-second scale that btn_hart_GetWDTConfig_Click decodes, so a
        ' later read after a successful write shows WdtEnSta 0 and 0.8 sec.
        ret = WELNERIO.HTIO_SDK.hart_SetWDTConfig(hPort, iAddr, iHostWDTEn, iHostWDTTVal, ichksum, iTimeout)

        If ret <> 0 Then
            Show_CmdStatus("hart_SetWDTConfig NG (ErrCode=" + ret.ToString + ")")
        Else
            Show_CmdStatus("hart_SetWDTConfig OK")
        End If
    End Sub

    '*********************************************************************************
    '* Functoon : Test hart_SetZeroCal 
    '*********************************************************************************
    Private Sub btnSetZeroCal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetZeroCal.Click
        Dim ch As Byte
        ' Fixed at channel 0, like btnClrChHLVal_Click.
        ch = 0
        ret = WELNERIO.HTIO_SDK.hart_SetZeroCal(hPort, iAddr, ch, ichksum, iTimeout)
        If ret <> 0 Then
            Show_CmdStatus("hart_SetZeroCal NG (ErrCode=" + ret.ToString + ")")
        Else
            Show_CmdStatus("hart_SetZeroCal OK (CH=" + ch.ToString + ")")
        End If
    End Sub

    '*********************************************************************************
    '* Functoon : Test hart_SetFullCal hart_SetFullCal
    '*********************************************************************************
    Private Sub btnSetFullCal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetFullCal.Click
        Dim ch As Byte
        ' Fixed at channel 0, like btnClrChHLVal_Click.
        ch = 0
        ' Full-scale counterpart of btnSetZeroCal_Click, with the same channel and arguments; only
        ' a status code comes back.
        ret = WELNERIO.HTIO_SDK.hart_SetFullCal(hPort, iAddr, ch, ichksum, iTimeout)
        If ret <> 0 Then
            Show_CmdStatus("hart_SetFullCal NG (ErrCode=" + ret.ToString + ")")
        Else
            Show_CmdStatus("hart_SetFullCal OK (CH=" + ch.ToString + ")")
        End If
    End Sub
    '*********************************************************************************
    '* Functoon : Test hart_ClrAllChHLVal
    '*********************************************************************************
    Private Sub btnClrAllChHLVal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClrAllChHLVal.Click
        Dim MaxHold As Byte
        MaxHold = LOSTATE
        ' Applies to all channels at once with MaxHold at LOSTATE; btnClrChHLVal_Click does the
        ' same for the single channel ch.
        ret = WELNERIO.HTIO_SDK.hart_ClrAllChHLVal(hPort, iAddr, MaxHold, ichksum, iTimeout)
        If ret <> 0 Then
            Show_CmdStatus("hart_ClrAllChHLVal NG (ErrCode=" + ret.ToString + ")")
        Else
            Show_CmdStatus("hart_ClrAllChHLVal OK")
        End If
    End Sub
    Private Sub btnClrChHLVal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClrChHLVal.Click
        Dim ch, MaxHold As Byte
        ch = 0
        MaxHold = LOSTATE
        ret = WELNERIO.HTIO_SDK.hart_ClrChHLVal(hPort, iAddr, MaxHold, ch, ichksum, iTimeout)
        If ret <> 0 Then
            Show_CmdStatus("hart_ClrChHLVal NG (ErrCode=" + ret.ToString + ")")
        Else
            Show_CmdStatus("hart_ClrChHLVal OK (CH=" + ch.ToString + ")")
        End If
    End Sub
    Private Sub btnReadChHLfVal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadChHLfVal.Click
        Dim ch, MaxHold As Byte
        ch = 0
        Dim val As Single
        MaxHold = LOSTATE
        val = 0.0
        ' MaxHold and val go to the SDK. After the call, MaxHold above 0 labels the value Hi, and
        ' otherwise Lo.
        ret = WELNERIO.HTIO_SDK.hart_ReadChHLfVal(hPort, iAddr, MaxHold, ch, val, ichksum, iTimeout)

        ' Under-range and over-range codes count as success, so the value the call returned is
        ' still shown. Any other nonzero code is reported as an error.
        If ret <> 0 And ret <> WELNERIO.HTIO_SDK._UnderInputRange And _
           ret <> WELNERIO.HTIO_SDK._ExceedInputRange Then
            Show_CmdStatus("hart_ReadChHLfVal NG (ErrCode=" + ret.ToString + ")")
        Else
            If (MaxHold > 0) Then
                Show_CmdStatus("hart_ReadChHLfVal OK (CH" + ch.ToString + "_HiVal: " + val.ToString("f3") + ")")
            Else
                Show_CmdStatus("hart_ReadChHLfVal OK (CH" + ch.ToString + "_LoVal: " + val.ToString("f3") + ")")
            End If
        End If
    End Sub
    Private Sub btnReadChHLhVal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadChHLhVal.Click
        Dim ch, MaxHold As Byte
        ch = 0
        MaxHold = LOSTATE
        Dim val As UInt16
        val = 0
        ret = WELNERIO.HTIO_SDK.hart_ReadChHLhVal(hPort, iAddr, MaxHold, ch, val, ichksum, iTimeout)

        ' Same range-code handling as btnReadChHLfVal_Click, but the value is a raw UInt16 instead
        ' of a Single.
        If ret <> 0 And ret <> WELNERIO.HTIO_SDK._UnderInputRange And _
           ret <> WELNERIO.HTIO_SDK._ExceedInputRange Then
            Show_CmdStatus("hart_ReadChHLhVal NG (ErrCode=" + ret.ToString + ")")
        Else
            If (MaxHold > 0) Then
                ' The raw reading is shown as four hex digits; for example, 4660 prints as 0x1234.
                Show_CmdStatus("hart_ReadChHLhVal OK (CH" + ch.ToString + "_HiVal: 0x" + val.ToString("X04") + ")")
            Else
                Show_CmdStatus("hart_ReadChHLhVal OK (CH" + ch.ToString + "_LoVal: 0x" + val.ToString("X04") + ")")
            End If
        End If
    End Sub
    Private Sub btnReadAllChHLfVal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadAllChHLfVal.Click
        Dim MaxHold As Byte
        ' Upper bound 7 gives one element per channel, eight in all, for the SDK to fill.
        Dim val(7) As Single
        MaxHold = LOSTATE
        ret = WELNERIO.HTIO_SDK.hart_ReadAllChHLfVal(hPort, iAddr, MaxHold, val, ichksum, iTimeout)
        If ret <> 0 And ret <> WELNERIO.HTIO_SDK._UnderInputRange And _
        ret <> WELNERIO.HTIO_SDK._ExceedInputRange Then
            Show_CmdStatus("hart_ReadAllChHLfVal NG (ErrCode=" + ret.ToString + ")")
        Else
            Dim result As String
            If MaxHold > 0 Then
                result = "AI_HifVal: "
            Else
                ' Values are joined with "_" in channel order with three decimals each, for
                ' example "AI_LofVal: 1.000_2.500_…" for channels 0 to 7.
                result = "AI_LofVal: " + val(0).ToString("f3") + "_" + val(1).ToString("f3") + "_" + _
                val(2).ToString("f3") + "_" + _
                val(3).ToString("f3") + "_" + _
                val(4).ToString("f3") + "_" + _
                val(5).ToString("f3") + "_" + _
                val(6).ToString("f3") + "_" + _
                val(7).ToString("f3")
                Show_CmdStatus(result)
            End If
        End If
    End Sub
    Private Sub btnReadAllChHLhVal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadAllChHLhVal.Click
        Dim MaxHold As Byte
        ' Eight raw UInt16 readings, one per channel.
        Dim val(7) As UInt16
        MaxHold = LOSTATE
        ret = WELNERIO.HTIO_SDK.hart_ReadAllChHLhVal(hPort, iAddr, MaxHold, val, ichksum, iTimeout)
        If ret <> 0 And ret <> WELNERIO.HTIO_SDK._UnderInputRange And _
        ret <> WELNERIO.HTIO_SDK._ExceedInputRange Then
            Show_CmdStatus("hart_ReadAllChHLhVal NG (ErrCode=" + ret.ToString + ")")
        Else
            Dim result As String
            If MaxHold > 0 Then
                result = "AI_HihVal: 0x"
            Else
                ' Only the leading "0x" marks the list as hex; the later values are four hex
                ' digits with no prefix of their own.
                result = "AI_LohVal: 0x" + val(0).ToString("X04") + "_" + val(1).ToString("X04") + "_" + _
                         val(2).ToString("X04") + "_" + _
                         val(3).ToString("X04") + "_" + _
                         val(4).ToString("X04") + "_" + _
                         val(5).ToString("X04") + "_" + _
                         val(6).ToString("X04") + "_" + _
                         val(7).ToString("X04")
                Show_CmdStatus(result)
            End If
        End If
    End Sub
    '*********************************************************************************
    '* Functoon : Test hart_ReadChfVal hart_ReadChfVal
    '*********************************************************************************
    Private Sub btnReadChfVal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadChfVal.Click
        Dim ch As Byte
        Dim val As Single
        ch = 0
        val = 0.0
        ' Single-channel read of channel 0, with under-range and over-range results still treated
        ' as readable values.
        ret = WELNERIO.HTIO_SDK.hart_ReadChfVal(hPort, iAddr, ch, val, ichksum, iTimeout)
        If ret <> 0 And ret <> WELNERIO.HTIO_SDK._UnderInputRange And _
       ret <> WELNERIO.HTIO_SDK._ExceedInputRange Then
            Show_CmdStatus("hart_ReadChfVal NG (ErrCode=" + ret.ToString + ")")
        Else
            Show_CmdStatus("hart_ReadChfVal OK (CH" + ch.ToString + "_LoVal: " + val.ToString("f3") + ")")
        End If
    End Sub
    Private Sub btnReadChhVal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadChhVal.Click
        Dim ch As Byte
        Dim val As UInt16
        ch = 0
        val = 0
        ' Raw counterpart of btnReadChfVal_Click; the value is printed as four hex digits without
        ' a 0x prefix.
        ret = WELNERIO.HTIO_SDK.hart_ReadChhVal(hPort, iAddr, ch, val, ichksum, iTimeout)
        If ret <> 0 And ret <> WELNERIO.HTIO_SDK._UnderInputRange And _
       ret <> WELNERIO.HTIO_SDK._ExceedInputRange Then
            Show_CmdStatus("hart_ReadChhVal NG (ErrCode=" + ret.ToString + ")")
        Else
            Show_CmdStatus("hart_ReadChhVal OK (CH" + ch.ToString + "_LoVal: " + val.ToString("X04") + ")")
        End If
    End Sub
    '*********************************************************************************
    '* Functoon : Test hart_ReadAllfVal 
    '*********************************************************************************
    Private Sub btnReadAllfVal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadAllfVal.Click
        Dim val(7) As Single
        ' Fills all eight elements of val in one call, using the same range-code handling as the
        ' single-channel reads.
        ret = WELNERIO.HTIO_SDK.hart_ReadAllfVal(hPort, iAddr, val, ichksum, iTimeout)
        If ret <> 0 And ret <> WELNERIO.HTIO_SDK._UnderInputRange And _
        ret <> WELNERIO.HTIO_SDK._ExceedInputRange Then
            Show_CmdStatus("hart_ReadAllfVal NG (ErrCode=" + ret.ToString + ")")
        Else
            Dim result As String
            ' Three decimals per channel, joined with "_" in order from channel 0 to channel 7.
            result = "AI_fVal: " + val(0).ToString("f3") + "_" + val(1).ToString("f3") + "_" + _
            val(2).ToString("f3") + "_" + _
            val(3).ToString("f3") + "_" + _
            val(4).ToString("f3") + "_" + _
            val(5).ToString("f3") + "_" + _
            val(6).ToString("f3") + "_" + _
            val(7).ToString("f3")
            Show_CmdStatus(result)
        End If
    End Sub
    '*********************************************************************************
    '* Functoon : Test hart_ReadAllhVal 
    '*********************************************************************************
    Private Sub btnReadAllhVal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadAllhVal.Click
        Dim val(7) As UInt16
        ' Raw counterpart of btnReadAllfVal_Click, filling eight UInt16 readings.
        ret = WELNERIO.HTIO_SDK.hart_ReadAllhVal(hPort, iAddr, val, ichksum, iTimeout)
        If ret <> 0 And ret <> WELNERIO.HTIO_SDK._UnderInputRange And _
        ret <> WELNERIO.HTIO_SDK._ExceedInputRange Then
            Show_CmdStatus("hart_ReadAllhVal NG (ErrCode=" + ret.ToString + ")")
        Else
            Dim result As String
            ' Each raw reading is printed as four hex digits with no prefix, joined with "_" in
            ' channel order.
            result = "AI_hVal: " + val(0).ToString("X04") + "_" + val(1).ToString("X04") + "_" + _
            val(2).ToString("X04") + "_" + _
            val(3).ToString("X04") + "_" + _
            val(4).ToString("X04") + "_" + _
            val(5).ToString("X04") + "_" + _
            val(6).ToString("X04") + "_" + _
            val(7).ToString("X04")
            Show_CmdStatus(result)
        End If
    End Sub

    
End Class
