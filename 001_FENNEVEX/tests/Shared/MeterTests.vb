''' <summary>
''' The meter jobs of the Setup, Download Data and Test Mode Options menus, against the meter
''' stand-in, with the error paths the code has.
''' </summary>
Public Class MeterTests

    <Fact>
    Public Sub SelectComPortStoresThePortChecksTheMeterAndARestartShowsIt()
        ' One MeterStandIn outlives both program runs, so the second start finds a meter on the
        ' same port.
        Using meter As New MeterStandIn("COM5")
            Using program = Start()
                Assert.Equal("Meter is connected", SelectPort(program, "COM5"))
                Assert.Equal("Select COM PORT (COM5)", program.Get(Function() Window(program).SelectCOMPORTToolStripMenuItem.Text))
            End Using
            ' Closing the program saved its settings.
            Assert.Equal("COM5", New FENNEVEX.My.MySettings().COMport)
            ' Main is called directly instead of through Start, so the saved port is not
            ' overwritten with the empty default that Start stores first.
            Using program = New ProgramDriver(AddressOf FENNEVEX.My.MyApplication.Main)
                Assert.Equal("Select COM PORT (COM5)", program.Get(Function() Window(program).SelectCOMPORTToolStripMenuItem.Text))
                Assert.Equal("Meter is connected", MenuMessage(program, Window(program).CheckIfMeterIsConnectedToolStripMenuItem))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CheckIfMeterIsConnectedReportsAPortWithNoMeter()
        Using meter As New MeterStandIn(), program = StartConnected()
            Dim form = Window(program)
            ' The MeterStandIn listens only on its default port COM3, so COM6 has no meter behind
            ' it.
            Assert.Equal("Communication Error", SelectPort(program, "COM6"))
            ' No longer connected, Check Database Status asks nothing of the missing port.
            program.Run(AddressOf form.CheckDatabaseStatusToolStripMenuItem.PerformClick)
            Assert.Equal("Communication Error", MenuMessage(program, form.CheckIfMeterIsConnectedToolStripMenuItem))
        End Using
    End Sub

    <Fact>
    Public Sub CheckDatabaseStatusGivesTheCountAndTheFreeSpaces()
        ' With the six readings the MeterStandIn holds by default and a capacity of 250, the
        ' expected free count is 250 − 6 = 244.
        Using meter As New MeterStandIn(options:="--capacity 250"), program = StartConnected()
            ' The two lines of the message are joined by vbCr alone.
            Assert.Equal("There are 6 readings saved in the Database" & vbCr & "There are 244 Database spaces available",
                         MenuMessage(program, Window(program).CheckDatabaseStatusToolStripMenuItem))
        End Using
    End Sub

    <Fact>
    Public Sub DownloadDatabaseShowsTheReadings()
        Using meter As New MeterStandIn(), program = StartConnected()
            Assert.Equal("Database has been successfully downloaded", Download(program))
            Dim display = Window(program).MainDisplay1
            Assert.Equal("1 of 6", program.Get(Function() display.lblReadingCount.Text))
            Assert.Equal("SYRINEX OM210", program.Get(Function() display.lblMeterModel.Text))
            Assert.Equal("DEC 15, 2023", program.Get(Function() display.lblCalDate.Text))
            Assert.Equal("-2.35", program.Get(Function() display.lblResult.Text))
            Assert.Equal("dB", program.Get(Function() display.lblUnit.Text))
            Assert.Equal("1310 nm", program.Get(Function() display.lblWavelengthMeter.Text))
            Assert.True(program.Get(Function() Window(program).btnPrintReading.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub DownloadOfAnEmptyDatabaseLoadsNothing()
        ' The database holds only the model, the calibration line, START and END, with no reading
        ' between them.
        Using meter As New MeterStandIn(options:="--database " & MeterStandIn.Database("SYRINEX OM210")), program = StartConnected()
            Assert.Equal("Database has been successfully downloaded", Download(program))
            ' An empty count label means no reading was loaded, even though the download reports
            ' success.
            Assert.Equal("", program.Get(Function() Window(program).MainDisplay1.lblReadingCount.Text))
        End Using
    End Sub

    <Fact>
    Public Sub DownloadFromAMeterThatStopsSendingEndsWithAnError()
        ' The option makes the MeterStandIn stop sending partway through the download.
        Using meter As New MeterStandIn(options:="--stop-after 40"), program = StartConnected()
            ' The second message is the timeout exception's text, and its caption is read back
            ' through LastCaption.
            Assert.Equal("The operation has timed out.", Download(program))
            Assert.Equal("Communication Error", program.LastCaption)
            ' The test expects the Download menu to be enabled again after the failure, so the
            ' download can be retried.
            Assert.True(program.Get(Function() Window(program).mnuDownload.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub TestModeCommandsChangeWhatTheMeterReports()
        Using meter As New MeterStandIn(options:="--power -7.25"), program = StartConnected()
            Dim form = Window(program)
            ' Each step depends on the meter state left by the previous one: the wavelength change
            ' gives 1300nm, the mode change gives dBm, and Zero Reference is refused until a
            ' second mode change returns to dB, after which the power reads 0.00.
            Assert.Equal("Meter Data  850nm -7.25 dB", MenuMessage(program, form.MeterDataToolStripMenuItem1))
            Assert.Equal("Wavelength has been changed", MenuMessage(program, form.ChangeWavelengthToolStripMenuItem))
            Assert.Equal("Unit of Measurement has been changed", MenuMessage(program, form.ChangeModeToolStripMenuItem))
            Assert.Equal("Meter Data 1300nm -7.25dBm", MenuMessage(program, form.MeterDataToolStripMenuItem1))
            Assert.Equal("Not in DB Mode", MenuMessage(program, form.ZeroReferenceToolStripMenuItem))
            Assert.Equal("Unit of Measurement has been changed", MenuMessage(program, form.ChangeModeToolStripMenuItem))
            Assert.Equal("Wavelength has been zeroed out", MenuMessage(program, form.ZeroReferenceToolStripMenuItem))
            Assert.Equal("Meter Data 1300nm  0.00 dB", MenuMessage(program, form.MeterDataToolStripMenuItem1))
        End Using
    End Sub

    <Fact>
    Public Sub TestModeCommandsAskForTestModeWhenTheMeterIsOutOfIt()
        Using meter As New MeterStandIn(options:="--not-in-test-mode"), program = StartConnected()
            Dim form = Window(program)
            ' Each of the four Test Mode items must give the same refusal when the meter is not in
            ' test mode.
            For Each item In {form.MeterDataToolStripMenuItem1, form.ChangeWavelengthToolStripMenuItem, form.ChangeModeToolStripMenuItem, form.ZeroReferenceToolStripMenuItem}
                Assert.Equal("Make sure the Meter is in Test Mode", MenuMessage(program, item))
            Next
        End Using
    End Sub
End Class
