''' <summary>
''' Drives Form1 as the program runs it, on the stand-in for the driver (stubs/) with a module file
''' written by each test. The defaults are COM1 (the backplane) and slot 1, so address 257.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' One fixed path shared by every test in the class; each test rewrites it through WriteModule
    ''' or File.WriteAllText, and Dispose deletes it.
    ''' </summary>
    Shared ReadOnly ModuleFile As String = Path.Combine(Path.GetTempPath(), "htio-004-module.txt")
    ReadOnly form As New Form1

    Public Sub New()
        ' Points HTIO_MODULE at the shared file in the constructor, before any test writes the
        ' file or clicks a button.
        Environment.SetEnvironmentVariable("HTIO_MODULE", ModuleFile)
        ' PerformClick only raises Click on a button that can be selected, which needs the form to
        ' be visible, so the form is shown here.
        form.Show()
    End Sub

    ''' <summary>Unwires the module, so the next test powers it on afresh, and closes the port.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(ModuleFile)
        ' Closing is clicked even when the test already closed the port; a second close only
        ' reports NG, as the first test checks.
        Click("btnClose")
        form.Dispose()
    End Sub

    Shared Sub WriteModule(ByVal ParamArray lines() As String)
        ' Always puts "address 257" first, the default COM1 slot 1, then one line per argument,
        ' each ending in LF; WriteModule("name X", "firmware Y") writes "address 257", "name X",
        ' "firmware Y".
        File.WriteAllText(ModuleFile, "address 257" + vbLf + String.Join(vbLf, lines) + vbLf)
    End Sub

    Function Find(ByVal name As String) As Control
        ' Searches nested containers too; indexing (0) throws when no control has that name.
        Return form.Controls.Find(name, True)(0)
    End Function

    Sub Click(ByVal name As String)
        CType(Find(name), Button).PerformClick()
    End Sub

    ''' <summary>Clicks the button and returns what the status bar then says.</summary>
    Function Status(ByVal name As String) As String
        Click(name)
        ' Removes the "Cmd_Status :  " prefix, with its two spaces; text without it comes back
        ' unchanged.
        Return Find("m_Show").Text.Replace("Cmd_Status :  ", "")
    End Function

    <Fact>
    Public Sub OpenUsesTheSlotOnTheBackplaneAndCloseClosesThePort()
        ' The module answers at 258, which the test pairs with slot index 2 on the default COM1.
        File.WriteAllText(ModuleFile, "address 258" + vbLf + "name I-87H17W" + vbLf)
        CType(Find("m_Slot"), ComboBox).SelectedIndex = 2
        Assert.Equal("Open Com1 OK", Status("btnOpen"))
        ' A second open is clicked without checking its status; the name read that follows must
        ' still succeed.
        Click("btnOpen")
        Assert.StartsWith("I-87H17W", Status("btnGetName"))
        Assert.Equal("Close Com1 OK", Status("btnClose"))
        Assert.Equal("Close Com1 NG", Status("btnClose"))
        Assert.Equal("hart_GetModuleName NG (ErrCode=8)", Status("btnGetName"))
        ' After closing on COM1, the slot list is usable again while the address list stays
        ' disabled.
        Assert.True(Find("m_Slot").Enabled)
        Assert.False(Find("m_Addr").Enabled)

        ' A serial port then takes the address list's 0, not the slot's 258.
        File.WriteAllText(ModuleFile, "address 0" + vbLf + "name I-87H17W" + vbLf)
        ' Index 2 of the port list is expected to open Com3.
        CType(Find("m_CP"), ComboBox).SelectedIndex = 2
        Assert.Equal("Open Com3 OK", Status("btnOpen"))
        Assert.StartsWith("I-87H17W", Status("btnGetName"))
    End Sub

    <Fact>
    Public Sub ModuleNameAndFirmwareComeFromTheModule()
        WriteModule("name I-87H17W", "firmware A1.00")
        Click("btnOpen")
        ' The name and firmware may carry trailing NUL characters, so they are trimmed before
        ' comparing; the first test uses StartsWith for the same reason.
        Assert.Equal("I-87H17W", Status("btnGetName").TrimEnd(Chr(0)))
        Assert.Equal("A1.00", Status("btnFWVer").TrimEnd(Chr(0)))
    End Sub

    <Fact>
    Public Sub ModuleStatusShowsResetInitAndDaughterBoard()
        WriteModule("modrststa 1", "modinitsta 0", "moddbsta 1")
        Click("btnOpen")
        Assert.Equal("hart_GetModRstSta OK (Module has been reset)", Status("btnGetModRstSta"))
        Assert.Equal("hart_GetModInitSta OK (Module is in Init Mode)", Status("btnGetModInitSta"))
        Assert.Equal("hart_GetModDBSta OK (Daughter Board is Disconnected)", Status("btnGetModDBSta"))
        ' The file is rewritten without reopening, so each status read must see the module's
        ' current values.
        WriteModule("modrststa 0", "modinitsta 1", "moddbsta 0")
        Assert.Equal("hart_GetModRstSta OK (Module doesn't reset)", Status("btnGetModRstSta"))
        Assert.Equal("hart_GetModInitSta OK (Module is in Normal Mode)", Status("btnGetModInitSta"))
        Assert.Equal("hart_GetModDBSta OK (Daughter Board is Connected)", Status("btnGetModDBSta"))
    End Sub

    <Fact>
    Public Sub HartRecvShowsTheFieldDevicesAnswerToHartSend()
        WriteModule("hart 0 FE 26 A6")
        Click("btnOpen")
        Assert.Equal("hart_Send OK", Status("btn_hart_Send"))

        ' The frame dump waits in a message box; the timer closes it.
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    ' ToList takes a copy first, because closing a form changes
                                    ' Application.OpenForms; every open form except the main one
                                    ' is closed.
                                    For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If box IsNot form Then box.Close()
                                    Next
                                End Sub
        closer.Start()
        Assert.Equal("hart_Recv OK", Status("btn_hart_Recv"))
        closer.Stop()

        ' Reads the private HartFrame field by reflection; if that field is renamed, GetField
        ' returns Nothing and this line throws.
        Dim frame As WELNERIO.HTFrame = GetType(Form1).GetField("HartFrame", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
        With frame.objHTRecvFrame
            Assert.Equal(5, .preamble)
            Assert.Equal(&H6, .delimeter)
            Assert.Equal(&H80, .addr(0))
            Assert.Equal(0, .cmd)
            Assert.Equal(5, .Rdatalen)
            Assert.Equal(0, .response_code)
            Assert.Equal(New Byte() {&HFE, &H26, &HA6}, .data.Take(3).ToArray())
        End With
        ' A second receive after the one answer has been taken reports ErrCode=-1.
        Assert.Equal("hart_Recv NG (ErrCode=-1)", Status("btn_hart_Recv"))
    End Sub

    <Fact>
    Public Sub WatchdogConfigIsSetAndItsEventShownAndCleared()
        WriteModule("wdt 1 1")
        Click("btnOpen")
        Assert.Equal("hart_GetWDTStatus OK Host WDT: Enabled", Status("btn_hart_GetWDTStatus"))
        ' The pause lets time pass with no command from the host; the later status read expects
        ' the watchdog event flagged as Happened.
        Threading.Thread.Sleep(300)
        Assert.Equal("hart_SetWDTConfig OK", Status("btnSetWDTConfig"))
        ' The test sets no controls, so the 0 and 0.8 sec written by SetWDTConfig come from the
        ' form's initial inputs.
        Assert.Equal("hart_GetWDTConfig OK (WdtEnSta: 0, WdtTOVal: 0.8 sec)", Status("btn_hart_GetWDTConfig"))
        Assert.Equal("hart_GetWDTStatus OK Host WDT: Disabled, Happened", Status("btn_hart_GetWDTStatus"))
        Assert.Equal("hart_RstWDTStatus OK", Status("btn_hart_RstWDTStatus"))
        Assert.Equal("hart_GetWDTStatus OK Host WDT: Disabled, No Happened", Status("btn_hart_GetWDTStatus"))
    End Sub

    <Fact>
    Public Sub CalibrationTakesThePresentInputAsZeroAndFull()
        WriteModule("ch 5 12 12 12 12 12 12 12")
        Click("btnOpen")
        Assert.Equal("hart_SetZeroCal OK (CH=0)", Status("btnSetZeroCal"))
        Assert.Equal("hart_ReadChfVal OK (CH0_LoVal: 4.000)", Status("btnReadChfVal"))
        ' Zero calibration at 5 and full calibration at 17 map inputs linearly onto 4 to 20: an
        ' input of 11 gives 4 + (11 - 5) × 16 / 12 = 12.000, as checked below.
        WriteModule("ch 17 12 12 12 12 12 12 12")
        Assert.Equal("hart_SetFullCal OK (CH=0)", Status("btnSetFullCal"))
        Assert.Equal("hart_ReadChfVal OK (CH0_LoVal: 20.000)", Status("btnReadChfVal"))
        WriteModule("ch 11 12 12 12 12 12 12 12")
        Assert.Equal("hart_ReadChfVal OK (CH0_LoVal: 12.000)", Status("btnReadChfVal"))
    End Sub

    <Fact>
    Public Sub HeldLowValuesFollowTheInputUntilCleared()
        WriteModule("ch 12 12 12 12 12 12 12 12")
        Click("btnOpen")
        WriteModule("ch 8 12 12 12 12 12 12 10")
        Assert.Equal("hart_ReadChHLfVal OK (CH0_LoVal: 8.000)", Status("btnReadChHLfVal"))
        Assert.Equal("hart_ReadChHLhVal OK (CH0_LoVal: 0x3333)", Status("btnReadChHLhVal"))
        ' With the inputs back at 12, the held lows still show 8 on CH0 and 10 on CH7.
        WriteModule("ch 12 12 12 12 12 12 12 12")
        Assert.Equal("AI_LofVal: 8.000_12.000_12.000_12.000_12.000_12.000_12.000_10.000", Status("btnReadAllChHLfVal"))
        Assert.Equal("AI_LohVal: 0x3333_4CCC_4CCC_4CCC_4CCC_4CCC_4CCC_4000", Status("btnReadAllChHLhVal"))

        ' Clearing all channels makes the held lows equal the present input, 12.
        Assert.Equal("hart_ClrAllChHLVal OK", Status("btnClrAllChHLVal"))
        Assert.Equal("AI_LofVal: 12.000_12.000_12.000_12.000_12.000_12.000_12.000_12.000", Status("btnReadAllChHLfVal"))
        ' A read is made while CH0 and CH1 sit at 6, before the inputs go back to 12; clearing
        ' only CH0 then leaves CH1 holding 6.
        WriteModule("ch 6 6 12 12 12 12 12 12")
        Click("btnReadChfVal")
        WriteModule("ch 12 12 12 12 12 12 12 12")
        Assert.Equal("hart_ClrChHLVal OK (CH=0)", Status("btnClrChHLVal"))
        Assert.Equal("AI_LofVal: 12.000_6.000_12.000_12.000_12.000_12.000_12.000_12.000", Status("btnReadAllChHLfVal"))
    End Sub

    <Fact>
    Public Sub AnalogReadsShowTheInputsAsFloatAndHex()
        WriteModule("ch 4 6.5 8.25 12 15.75 18 20 11.111")
        Click("btnOpen")
        Assert.Equal("hart_ReadChfVal OK (CH0_LoVal: 4.000)", Status("btnReadChfVal"))
        Assert.Equal("hart_ReadChhVal OK (CH0_LoVal: 1999)", Status("btnReadChhVal"))
        Assert.Equal("AI_fVal: 4.000_6.500_8.250_12.000_15.750_18.000_20.000_11.111", Status("btnReadAllfVal"))
        ' The expected hex values fit round(mA × 32767 / 20) capped at 0x7FFF; for example, 12
        ' gives 19660.2, shown as 4CCC, and 4 gives 6553.4, shown as 1999.
        Assert.Equal("AI_hVal: 1999_2999_34CC_4CCC_64CC_7332_7FFF_471C", Status("btnReadAllhVal"))
    End Sub

    <Fact>
    Public Sub AWrongSlotGetsNoAnswerAndOutOfRangeValuesAreStillShown()
        WriteModule("ch 2.5 21 12 12 12 12 12 12")
        ' Slot index 3 does not match the module's address 257, so the read gets ErrCode=15.
        CType(Find("m_Slot"), ComboBox).SelectedIndex = 3
        Click("btnOpen")
        Assert.Equal("hart_ReadChfVal NG (ErrCode=15)", Status("btnReadChfVal"))
        Click("btnClose")

        CType(Find("m_Slot"), ComboBox).SelectedIndex = 1
        Click("btnOpen")
        Assert.Equal("hart_ReadChfVal OK (CH0_LoVal: 2.500)", Status("btnReadChfVal"))
        ' Values outside 4 to 20 are still reported: 2.5 gives 4096, shown as 1000, and 21 is
        ' capped at 7FFF.
        Assert.Equal("AI_hVal: 1000_7FFF_4CCC_4CCC_4CCC_4CCC_4CCC_4CCC", Status("btnReadAllhVal"))
    End Sub
End Class
