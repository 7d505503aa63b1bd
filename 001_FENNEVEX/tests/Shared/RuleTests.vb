''' <summary>
''' The rules that reviewing and editing rest on: the loss budget and its PASS/FAIL boundary, the
''' km and meter models, the dBm bands, results that cannot be judged, and the calibration date.
''' Readings go in through MainDisplay.loadMeterData, as the download hands them on.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' Hands the database text MeterStandIn builds for the model and comma-separated readings
    ''' straight to loadMeterData, as the download would; loading again with another model switches
    ''' the length unit, as the km test shows.
    ''' </summary>
    Private Shared Function Load(program As ProgramDriver, model As String, ParamArray readings As String()) As MainDisplay
        Dim display = Window(program).MainDisplay1
        program.Run(Sub() display.loadMeterData(MeterStandIn.DatabaseText(model, readings)))
        Return display
    End Function

    ''' <summary>Shows a reading, sets its fiber type, applies, and returns allowable loss|margin|pass/fail.</summary>
    Private Shared Function Apply(program As ProgramDriver, reading As Integer, fiberType As String) As String
        Dim display = Window(program).MainDisplay1
        program.Run(Sub()
                        ' The reading is selected first so that the fiber type chosen and the
                        ' apply both act on it.
                        display.cboReadingNumber.SelectedItem = reading
                        display.btnFiberType.PerformClick()
                        display.cboFiberType.SelectedItem = fiberType
                        display.btnApplyParameters.PerformClick()
                    End Sub)
        Return program.Get(Function() String.Join("|", display.lblAllowableLoss.Text, display.lblOverhead.Text, display.lblPassFail.Text))
    End Function

    <Fact>
    Public Sub AReadingPassesOnlyBelowTheAllowableLoss()
        Using program = Start()
            Load(program, "SYRINEX OM210", "1,-1.5,dB,1310,09:00,DEC.05.23,2,0,0", "2,-1.49,dB,1310,09:01,DEC.05.23,2,0,0")
            ' Reading 1 loses 1.5 dB against 1.5 dB allowed, so equal fails and the margin shows
            ' N/A; reading 2 loses 1.49 dB, leaving 0.01 dB and PASS.
            Assert.Equal("1.5 dB|N/A|FAIL", Apply(program, 1, "SM - Outdoor"))
            Assert.Equal("1.5 dB|0.01 dB|PASS", Apply(program, 2, "SM - Outdoor"))
        End Using
    End Sub

    <Fact>
    Public Sub TheOM220AGivesLengthsInKmAndOtherModelsInMeters()
        Using program = Start()
            Dim display = Load(program, "SYRINEX OM220A", "1,-2.35,dB,1310,09:00,DEC.05.23,2,1,2")
            Assert.Equal("Fiber Length (km):", program.Get(Function() display.Label20.Text))
            ' In km the length 2 at 0.5 dB/km gives 1.0 dB, and the two counts before it, 2 and 1,
            ' add 1.8 dB (1.5 for the 2, as the first test's 2,0,0 shows), so 2.8 allowed minus
            ' 2.35 lost leaves 0.45.
            Assert.Equal("2.8 dB|0.45 dB|PASS", Apply(program, 1, "SM - Outdoor"))
            Assert.StartsWith("Fiber Length (in Kilometer):" & vbTab & "2", program.Get(Function() display.printFiberParameters()))
            Load(program, "SYRINEX OM210", "1,-2.35,dB,1310,09:00,DEC.05.23,2,1,2")
            Assert.Equal("Fiber Length (meter):", program.Get(Function() display.Label20.Text))
            ' In meters the same 2 is 0.002 km, adding only 0.001 dB, so 1.801 dB allowed is below
            ' the 2.35 dB lost and the reading fails.
            Assert.Equal("1.801 dB|N/A|FAIL", Apply(program, 1, "SM - Outdoor"))
        End Using
    End Sub

    <Fact>
    Public Sub TheRatePerKmFollowsTheWavelengthAndTheFiberType()
        Using program = Start()
            ' Each reading is 1000 m, which is 1 km under OM210, with both counts zero, so the
            ' allowable loss is just the rate per km for that wavelength and fiber type.
            Dim display = Load(program, "SYRINEX OM210", "1,-1,dB,850,09:00,DEC.05.23,0,0,1000", "2,-1,dB,1310,09:00,DEC.05.23,0,0,1000", "3,-1,dB,1550,09:00,DEC.05.23,0,0,1000")
            Assert.StartsWith("3.5 dB|", Apply(program, 1, "MM - 62.5um"))
            Assert.StartsWith("1.5 dB|", Apply(program, 2, "MM - 50um"))
            Assert.StartsWith("0.5 dB|", Apply(program, 2, "SM - Outdoor"))
            Assert.StartsWith("1 dB|", Apply(program, 3, "SM - Indoor"))
            ' Applied again with no type picked, reading 1 keeps the rate of its own type.
            program.Run(Sub()
                            display.cboReadingNumber.SelectedItem = 1
                            display.btnApplyParameters.PerformClick()
                        End Sub)
            Assert.Equal("3.5 dB", program.Get(Function() display.lblAllowableLoss.Text))
        End Using
    End Sub

    <Fact>
    Public Sub DbmReadingsArePowersInMilliMicroOrNanoWatts()
        Using program = Start()
            ' The values follow mW = 10^(dBm/10): -3 dBm is about 0.501 mW, -20 dBm is 0.01 mW
            ' shown as 10 µW, and -50 dBm is 0.00001 mW shown as 10 nW.
            Dim display = Load(program, "SYRINEX OM210", "1,-3,dBm,1310,09:00,DEC.05.23,0,0,0", "2,-20,dBm,1310,09:00,DEC.05.23,0,0,0", "3,-50,dBm,1310,09:00,DEC.05.23,0,0,0")
            Dim watts = Function(reading As Integer) program.Get(Function()
                                                                    display.cboReadingNumber.SelectedItem = reading
                                                                    Return display.wattHeaderLBL.Text & " " & display.lblWatts.Text
                                                                End Function)
            Assert.Equal("MilliWatt: 0.501", watts(1))
            Assert.Equal("MicroWatt: 10", watts(2))
            Assert.Equal("NanoWatt: 10", watts(3))
            ' Selecting reading 2 again after the nanowatt one shows that the header and value
            ' follow the selected reading, not the last band shown.
            Assert.Equal("MicroWatt: 10", watts(2))
            Assert.Contains("MicroWatt:   10", program.Get(Function() display.printMeterReading()))
        End Using
    End Sub

    <Fact>
    Public Sub TheCalibrationDateIsDayMonthYear()
        Using program = Start()
            Dim display = Window(program).MainDisplay1
            ' The expected label reads the six replacing digits as day, month and two-digit year:
            ' 05, 01, 09 gives JAN 5, 2009, with the day unpadded.
            program.Run(Sub() display.loadMeterData(MeterStandIn.DatabaseText("SYRINEX OM210", "1,-1,dB,1310,09:00,DEC.05.23,0,0,0").Replace("151223", "050109")))
            Assert.Equal("JAN 5, 2009", program.Get(Function() display.lblCalDate.Text))
        End Using
    End Sub

    <Fact>
    Public Sub AZeroResultIsOutOfRangeAndAPositiveOneAnError()
        Using program = Start()
            Dim display = Load(program, "SYRINEX OM210", "1,0,dB,1310,09:00,DEC.05.23,2,0,0", "2,1.2,dB,1310,09:00,DEC.05.23,2,0,0")
            Apply(program, 1, "SM - Outdoor")
            Assert.Equal("True|METER OUT OF RANGE", program.Get(Function() display.lblOutOfRange.Visible & "|" & display.lblOutOfRange.Text))
            ' A positive result gives 0 for both allowable loss and margin although its counts are
            ' 2,0,0, and the actual reading shows ERROR instead of a value.
            Assert.StartsWith("0|0|", Apply(program, 2, "SM - Outdoor"))
            Assert.Equal("ERROR", program.Get(Function() display.lblActualReading.Text))
        End Using
    End Sub
End Class
