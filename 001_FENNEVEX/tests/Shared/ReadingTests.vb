''' <summary>Reviewing and editing readings in MainDisplay, on readings downloaded from the meter stand-in.</summary>
Public Class ReadingTests

    Private Shared Function Shown(program As ProgramDriver) As String
        Dim display = Window(program).MainDisplay1
        ' All five display fields are read in one UI call and joined with "|", so one assertion
        ' covers the count, the ID, the wavelength, the watt value and its header.
        Return program.Get(Function() String.Join("|", display.lblReadingCount.Text, display.lblReadingID.Text, display.lblWavelengthMeter.Text, display.lblWatts.Text, display.wattHeaderLBL.Text))
    End Function

    <Fact>
    Public Sub PreviousNextAndTheReadingNumberListStepThroughTheReadings()
        Using meter As New MeterStandIn(), program = StartWithReadings()
            Dim display = Window(program).MainDisplay1
            Assert.Equal("Fiber Length (meter):", program.Get(Function() display.Label20.Text))
            ' Previous on reading 1 is expected to stay on reading 1 rather than wrap around to 6.
            program.Run(AddressOf display.btnPrevious.PerformClick)
            Assert.StartsWith("1 of 6|1|1310 nm|N/A|", Shown(program))
            program.Run(AddressOf display.btnNext.PerformClick)
            Assert.StartsWith("2 of 6|2|850 nm|N/A|", Shown(program))
            program.Run(AddressOf display.btnNext.PerformClick)
            ' Readings 1 and 2 show N/A for watts, so only their leading fields are compared;
            ' reading 3 is expected to show 14.388 under a MicroWatt header.
            Assert.Equal("3 of 6|3|1550 nm|14.388|MicroWatt:", Shown(program))
            ' Setting SelectedItem to the Integer 4 jumps straight to reading 4 without stepping.
            program.Run(Sub() display.cboReadingNumber.SelectedItem = 4)
            Assert.Equal("4 of 6|4|1310 nm|30.2|NanoWatt:", Shown(program))
            program.Run(AddressOf display.btnPrevious.PerformClick)
            Assert.StartsWith("3 of 6|3|", Shown(program))
            program.Run(Sub() display.cboReadingNumber.SelectedItem = 6)
            ' Next on the last reading is expected to stay on 6.
            program.Run(AddressOf display.btnNext.PerformClick)
            Assert.StartsWith("6 of 6|6|1550 nm|", Shown(program))
        End Using
    End Sub

    ''' <summary>Fiber type SET: opens the list over the box and picks an entry; returns what the list offered.</summary>
    Private Shared Function SetFiberType(program As ProgramDriver, fiberType As String) As String
        Dim display = Window(program).MainDisplay1
        ' The items are read after the SET click and before a pick, so the result is the list
        ' offered for the current reading.
        program.Run(AddressOf display.btnFiberType.PerformClick)
        Dim offered = program.Get(Function() String.Join(",", display.cboFiberType.Items.Cast(Of Object)()))
        program.Run(Sub() display.cboFiberType.SelectedItem = fiberType)
        Return offered
    End Function

    <Fact>
    Public Sub EditingAReadingStoresItsParametersAndAppliesTheLossRule()
        Using meter As New MeterStandIn(), program = StartWithReadings()
            Dim display = Window(program).MainDisplay1
            ' Reading 2 at 850 nm offers the multimode types only, reading 3 at 1550 nm the single-mode ones.
            program.Run(AddressOf display.btnNext.PerformClick)
            Assert.Equal("Choose,MM - 62.5um,MM - 50um", SetFiberType(program, "MM - 50um"))
            ' Apply stores the fiber type before Next moves on to reading 3.
            program.Run(AddressOf display.btnApplyParameters.PerformClick)
            program.Run(AddressOf display.btnNext.PerformClick)
            Assert.Equal("Choose,SM - Outdoor,SM - Indoor", SetFiberType(program, "SM - Indoor"))

            ' Reading 1: 2 connectors, 1 splice, 2000 m at 1310 nm, SM - Outdoor: 1.5 + 0.3 + 1.0 = 2.8 dB.
            program.Run(Sub() display.cboReadingNumber.SelectedItem = 1)
            ' Reading 1 at 1310 nm is offered all four fiber types after "Choose".
            Assert.Equal("Choose,SM - Outdoor,SM - Indoor,MM - 62.5um,MM - 50um", SetFiberType(program, "SM - Outdoor"))
            program.Run(AddressOf display.btnConnType.PerformClick)
            ' Choosing "Other" makes txtConnType writable, so a connector name of one's own can be
            ' typed.
            program.Run(Sub() display.cboConnectorType.SelectedItem = "Other")
            Assert.False(program.Get(Function() display.txtConnType.ReadOnly))
            program.Run(Sub()
                            display.txtConnType.Text = "E2000"
                            display.txtFiberDetail.Text = "Aerial span"
                            display.txtUserFiberID.Text = "F-17"
                            display.txtJobID.Text = "JOB42"
                        End Sub)
            program.Run(AddressOf display.btnApplyParameters.PerformClick)
            ' The result of −2.35 dB against the allowed 2.8 dB gives the expected 2.8 − 2.35 =
            ' 0.45 dB overhead and PASS.
            Assert.Equal("2.8 dB", program.Get(Function() display.lblAllowableLoss.Text))
            Assert.Equal("0.45 dB", program.Get(Function() display.lblOverhead.Text))
            Assert.Equal("PASS", program.Get(Function() display.lblPassFail.Text))
            ' After Apply, the display reports unsaved changes.
            Assert.True(program.Get(Function() Window(program).MainDisplay1.getChangesMade()))

            ' Leaving the reading and coming back redraws it from what was stored, so the check
            ' below shows that the values were kept, not just left in the boxes.
            program.Run(AddressOf display.btnNext.PerformClick)
            program.Run(AddressOf display.btnPrevious.PerformClick)
            Assert.Equal("SM - Outdoor|E2000|Aerial span|F-17|JOB42|PASS",
                         program.Get(Function() String.Join("|", display.txtFiberType.Text, display.txtConnType.Text, display.txtFiberDetail.Text, display.txtUserFiberID.Text, display.txtJobID.Text, display.lblPassFail.Text)))
            ' In the printed results, the label is padded with spaces and followed by two tabs
            ' before the value.
            Assert.Contains("Allowable Loss:              " & vbTab & vbTab & "2.8 dB", program.Get(Function() display.printTestResults()))
        End Using
    End Sub

    <Fact>
    Public Sub A650nmReadingTakesAManualPassFail()
        Using meter As New MeterStandIn(), program = StartWithReadings()
            Dim display = Window(program).MainDisplay1
            ' Apply on reading 5 with no fiber type chosen leaves the fiber type fixed as POF,
            ' disables its SET button and shows a manual pass/fail button.
            program.Run(Sub() display.cboReadingNumber.SelectedItem = 5)
            program.Run(AddressOf display.btnApplyParameters.PerformClick)
            Assert.True(program.Get(Function() display.btnPassFail.Visible))
            Assert.False(program.Get(Function() display.btnFiberType.Enabled))
            Assert.Equal("POF", program.Get(Function() display.txtFiberType.Text))
            program.Run(AddressOf display.btnPassFail.PerformClick)
            program.Run(Sub() display.cboPassFail.SelectedItem = "FAIL")
            ' The round trip shows that the hand-picked FAIL was stored with the reading.
            program.Run(AddressOf display.btnPrevious.PerformClick)
            program.Run(AddressOf display.btnNext.PerformClick)
            Assert.Equal("FAIL", program.Get(Function() display.lblPassFail.Text))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteMarksTheReadingAndUndoBringsItBack()
        Using meter As New MeterStandIn(), program = StartWithReadings()
            Dim display = Window(program).MainDisplay1
            ' Reading 1 gets a fiber type and is applied first, so the undo below can be seen to
            ' bring back 2.8 dB and 0.45 dB.
            SetFiberType(program, "SM - Outdoor")
            program.Run(AddressOf display.btnApplyParameters.PerformClick)
            program.Run(AddressOf display.btnDelete.PerformClick)
            ' While the reading is deleted, its result is blank and the user parameters are
            ' disabled, but the reading ID stays 1.
            Assert.Equal("READING DELETED|Undo DELETE|False|1|", program.Get(Function() String.Join("|", display.lblDeleted.Text, display.btnDelete.Text, display.gbxUserParameters.Enabled, display.lblReadingID.Text, display.lblResult.Text)))
            ' A second click on the same button, now labeled "Undo DELETE", restores the reading.
            program.Run(AddressOf display.btnDelete.PerformClick)
            Assert.Equal("False|DELETE|True|1|-2.35|2.8 dB|0.45 dB", program.Get(Function() String.Join("|", display.lblDeleted.Visible, display.btnDelete.Text, display.gbxUserParameters.Enabled, display.lblReadingID.Text, display.lblResult.Text, display.lblAllowableLoss.Text, display.lblOverhead.Text)))
        End Using
    End Sub

    <Fact>
    Public Sub TheFieldSeparatorCannotBeTypedIntoTheTextBoxes()
        Using meter As New MeterStandIn(), program = StartWithReadings()
            Dim display = Window(program).MainDisplay1
            For Each box In {display.txtUserFiberID, display.txtJobID, display.txtTestedBy}
                ' Each box is cleared first, so the result must be exactly "AB".
                program.Run(Sub() box.Text = "")
                ' TypeText sends each character as a WM_CHAR message so the box's KeyPress handler
                ' sees it; setting Text directly would bypass that filter.
                program.TypeText(box, "A^B")
                ' "^" separates the fields of a saved reading (see Part.SavedReadingOne), so it is
                ' dropped as it is typed.
                Assert.Equal("AB", program.Get(Function() box.Text))
            Next
        End Using
    End Sub
End Class
