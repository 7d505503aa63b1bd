''' <summary>
''' Loads optical power-meter readings into the MeterData array, lets the user step through them,
''' attach fiber and connector details, and judge each loss reading against an allowable loss.
''' Readings come either from a comma-separated device dump (loadMeterData) or from a saved
''' "^"-separated file (loadSavedFiberReadings). Both loaders fill MeterData from index 1, reset the
''' reading list in cboReadingNumber and end in displayReadings, which navigation and delete also go
''' through. Applying parameters stores the text-box values in the current reading and calls
''' calcualteTestResults, which gets a per-km rate from setFiberType and stores loss, margin and
''' pass/fail strings back in the reading. saveFiberReadings writes the format the saved-file loader
''' reads, and the print functions build report text from the current reading's stored fields.
''' </summary>
Public Class MainDisplay
    Private strMeterModel As String
    Private strCalDate As String
    Private strUnitOfMeasure As String
    ''' <summary>
    ''' Index of the reading on screen and in reports. Readings start at 1, because both loaders
    ''' begin filling at index 1 and leave slot 0 empty.
    ''' </summary>
    Private intCurrentIndex As Integer
    ''' <summary>
    ''' Equals the highest filled index in MeterData, so readings 1 through this value are valid.
    ''' </summary>
    Private intNumberOfReadings As Integer
    Private SM_fiberTypeArr() As String
    Private MM_fiberTypeArr() As String
    Private SM_fiber_1490_1550arr() As String
    ''' <summary>
    ''' Loss rate in dB per km, as returned by setFiberType.
    ''' </summary>
    Private dblFiberAttenuation As Double
    ''' <summary>
    ''' Set at the end of Load once the fiber-type arrays exist. lblWavelengthMeter_TextChanged
    ''' checks it so it never reads an array that has not been built.
    ''' </summary>
    Private blnInitFiberTypes As Boolean = False
    Private connectorTypeArr() As String
    ''' <summary>
    ''' Index 0 holds a placeholder, so month numbers 1 to 12 index their abbreviation directly. For
    ''' example, 3 gives "MAR".
    ''' </summary>
    Private monthArray() As String
    ''' <summary>
    ''' Only setFiberParameters sets this, and nothing here clears it, not even loading a new file.
    ''' getChangesMade reports it.
    ''' </summary>
    Private blnChanged As Boolean = False

    ''' <summary>
    ''' Slot 0 is allocated but never filled by either loader, and saveFiberReadings skips it.
    ''' </summary>
    Private MeterData() As METER_READING

    'IF CHANGED, PLEASE CHANGE THE IDENTICAL STRUCTURE IN Class_NewFiberJob.VB#
    Public Structure METER_READING
        Dim strReadingID As String
        Dim strUserFiberID As String
        Dim dblResult As Double
        ''' <summary>
        ''' Holds the dBm level turned into power and scaled to milli-, micro- or nanowatts, or
        ''' "N/A" for a reading that is not in dBm.
        ''' </summary>
        Dim strMilliWatts As String
        Dim strUnit As String
        Dim strWavelength As String
        Dim strTime As String
        Dim strDate As String
        Dim intNumConnector As Integer
        Dim intNumSplice As Integer
        Dim dblLength As Double
        Dim strFiberType As String
        Dim strFiberDetail As String
        Dim strConnectorType As String
        ''' <summary>
        ''' True once a fiber type has been chosen for this reading. calcualteTestResults computes
        ''' allowable loss and pass/fail only when it is set.
        ''' </summary>
        Dim blnFiberSet As Boolean
        Dim strJobID As String
        ''' <summary>
        ''' Allowable loss and overhead margin are kept as display text with a " dB" suffix, or as
        ''' "N/A" or "0", rather than as numbers.
        ''' </summary>
        Dim strAllowableLoss As String
        Dim strOverheadMargin As String
        Dim strPassFail As String
        ''' <summary>
        ''' Marks a reading hidden on screen. saveFiberReadings leaves it out of the saved file.
        ''' </summary>
        Dim blnDelete As Boolean
    End Structure

    Private Sub MainDisplay_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        monthArray = New String() {"0", "JAN", "FEB", "MAR", "APR", "MAY", "JUN", "JUL", _
                                   "AUG", "SEP", "OCT", "NOV", "DEC"}
        ' Item 0, "Choose", is the unselected state that every handler ignores, and "Other"
        ' unlocks txtConnType for free text.
        connectorTypeArr = New String() {"Choose", "ST", "FC", "SC", "LC", "ST-ST", "ST-FC", "ST-SC", _
                                         "ST-LC", "FC-FC", "FC-SC", "FC-LC", "SC-SC", "SC-LC", "LC-LC", "Other"}
        For i = 0 To connectorTypeArr.Length - 1
            cboConnectorType.Items.Add(connectorTypeArr(i))
        Next
        cboConnectorType.SelectedIndex = 0

        ' Each list pairs with a wavelength in lblWavelengthMeter_TextChanged. 850 nm offers only
        ' multimode types, 1490 and 1550 nm only single-mode types, and every other wavelength
        ' offers both.
        MM_fiberTypeArr = New String() {"Choose", "MM - 62.5um", "MM - 50um"}
        SM_fiberTypeArr = New String() {"Choose", "SM - Outdoor", "SM - Indoor", "MM - 62.5um", "MM - 50um"}
        SM_fiber_1490_1550arr = New String() {"Choose", "SM - Outdoor", "SM - Indoor"}
        blnInitFiberTypes = True

        ' The value labels in these group boxes are blanked until a reading is shown. Labels whose
        ' names do not start with "lbl" keep their captions.
        clearLabelText(gbxUserInformation)
        clearLabelText(gbxUserParameters)
        clearLabelText(gbxMeterParameters)
        clearLabelText(gbxMeterReadings)
        clearLabelText(gbxFiberTestResult)
        lblReadingCount.Text = ""
        lblPassFail.Text = ""

        ' This button is shown only for the wavelengths that calcualteTestResults treats as
        ' needing a manual pass/fail.
        btnPassFail.Visible = False


        txtJobID.Text = ""
        txtUserFiberID.Text = ""
        txtFiberType.Text = ""
        txtConnType.Text = ""
        txtFiberDetail.Text = ""

    End Sub

    'Load up header information on form_main display
    Public Sub loadUserInformation(ByVal strName As String, ByVal strPhone As String, ByVal strUser As String)
        lblCompany.Text = strName
        lblPhone.Text = strPhone

        'For saving crash recovery purposes
        txtTestedBy.Text = strUser

    End Sub

    'Change fiber type based on the wavelength
    Private Sub lblWavelengthMeter_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lblWavelengthMeter.TextChanged
        ' Assigning a new list calls setFiberTypeDropDown, which resets cboFiberType to "Choose".
        ' displayReadings sets lblWavelengthMeter.Text, so the list follows whichever reading is
        ' shown.
        Dim strTempArray() As String = Nothing

        If blnInitFiberTypes Then
            'If 850nm then fiber type MM 62.5um vs MM 50um
            If lblWavelengthMeter.Text = "850 nm" Then
                strTempArray = MM_fiberTypeArr.Clone
            ElseIf lblWavelengthMeter.Text = "1490 nm" Or lblWavelengthMeter.Text = "1550 nm" Then
                'If 1490nm and 1550nm, fiber type is either SM - Outdoor or SM - Indoor
                strTempArray = SM_fiber_1490_1550arr.Clone
            Else
                'All other wavelength M/N will be SM - Outdoor and SM - Indoor
                strTempArray = SM_fiberTypeArr.Clone
            End If

            setFiberTypeDropDown(cboFiberType, strTempArray)
        End If
    End Sub

    ''' <summary>
    ''' Refills the combo box and selects item 0. That selection fires the combo's
    ''' SelectedIndexChanged, and with "Choose" that handler only makes the text box read-only.
    ''' </summary>
    Private Sub setFiberTypeDropDown(ByVal dropDownList As ComboBox, ByVal dropDownValues() As String)

        If dropDownList.Items.Count > 0 Then
            dropDownList.Items.Clear()
        End If

        For i = 0 To dropDownValues.Length - 1
            dropDownList.Items.Add(dropDownValues(i))
        Next
        dropDownList.SelectedIndex = 0

    End Sub

    'Clear out text fields back to default status
    Private Sub clearLabelText(ByVal root As Control)
        ' Only the direct children of root are visited. A label inside a nested container keeps
        ' its text.
        For Each ctrlobj As Control In root.Controls
            If TypeOf ctrlobj Is Label Then
                If ctrlobj.Name.StartsWith("lbl") Then
                    ctrlobj.Text = ""
                End If
            End If
        Next
    End Sub

    'LOADS FIBER READINGS FILE FROM DEVICE
    Public Sub loadMeterData(ByVal strData As String)
        Dim strTempReading() As String
        Dim strTempString() As String = Split(strData, vbCrLf)
        Dim intMeterIndex As Integer = 1
        Dim blnMeterReading As Boolean = False


        'READ IN METER FILE
        strMeterModel = strTempString(0)

        ' This model reports fiber length in km and every other model in meters.
        ' calcualteTestResults and printFiberParameters make the same check.
        If strMeterModel = "SYRINEX OM220A" Then
            Label20.Text = "Fiber Length (km):"
            strUnitOfMeasure = "km"
        Else
            Label20.Text = "Fiber Length (meter):"
            strUnitOfMeasure = "meter"
        End If

        intCurrentIndex = 0

        'Calibration Date
        Dim intDay As Integer = CInt(strTempString(1).Substring(0, 2))
        Dim intMonth As Integer = CInt(strTempString(1).Substring(2, 2))
        Dim strFormatMonth As String = monthArray(intMonth)
        Dim strYear As String = strTempString(1).Substring(4, 2)
        ' The day at positions 0-1 is printed after the month name. Positions 2-3 index
        ' monthArray, and the year at positions 4-5 follows a literal "20" as text, so 09 stays 2009.
        strCalDate = strFormatMonth & " " & intDay.ToString & ", 20" & strYear

        'For SAVING CRASH RECOVERY information
        txtJobID.Text = ""

        'READING DATA
        MeterData = Nothing
        For i = 0 To strTempString.Length - 1
            If strTempString(i) = "END" Then
                Exit For
            End If
            strTempReading = Split(strTempString(i), ",")

            If blnMeterReading Then
                ' The array grows by one per reading and keeps earlier entries. intMeterIndex
                ' starts at 1, so the first reading lands at index 1.
                ReDim Preserve MeterData(intMeterIndex)

                'Reading ID
                MeterData(intMeterIndex).strReadingID = Trim(strTempReading(0))

                'Result
                If IsNumeric(Trim(strTempReading(1))) Then
                    MeterData(intMeterIndex).dblResult = CDbl(Trim(strTempReading(1)))
                Else
                    ' A result that is not numeric is stored as 0. calcualteTestResults shows a
                    ' zero result as "METER OUT OF RANGE".
                    MeterData(intMeterIndex).dblResult = 0.0
                End If

                'UNIT
                Dim strUnit As String = Trim(strTempReading(2))
                MeterData(intMeterIndex).strUnit = strUnit

                'MilliWatts
                Dim strMilliWatts As String = "N/A"

                If strUnit = "dBm" Then
                    Dim strReading As String = Trim(strTempReading(1))

                    If IsNumeric(strReading) Then
                        ' Turns dBm into milliwatts and rescales small values so they keep digits.
                        ' For example, -20 dBm gives 0.01 mW, which is below 0.1, so it is
                        ' multiplied by 1000 to give 10 (microwatts). -50 dBm gives 0.00001 mW,
                        ' which is below 0.0001, so it is multiplied by 1000000 to give 10
                        ' (nanowatts).
                        Dim mwDouble As Double = 10 ^ (0.1 * CDbl(strReading))
                        If mwDouble < 0.0001 Then
                            mwDouble = mwDouble * 1000000
                        ElseIf mwDouble < 0.1 Then
                            mwDouble = mwDouble * 1000
                        End If
                        ' The rounded Double is turned into text when assigned to the String.
                        strMilliWatts = Math.Round(mwDouble, 3)
                    End If
                End If
                MeterData(intMeterIndex).strMilliWatts = strMilliWatts

                'Wavelength
                MeterData(intMeterIndex).strWavelength = Trim(strTempReading(3))

                'Time
                MeterData(intMeterIndex).strTime = Trim(strTempReading(4))

                'Date
                MeterData(intMeterIndex).strDate = Trim(strTempReading(5))

                'NUMBER OF CONNECTORS
                MeterData(intMeterIndex).intNumConnector = CInt(strTempReading(6))

                'NUMBER OF SPLICES
                MeterData(intMeterIndex).intNumSplice = CInt(strTempReading(7))

                'FIBER LENGTH
                MeterData(intMeterIndex).dblLength = CDbl(strTempReading(8))

                'SET BLNFIBERSET = FALSE
                MeterData(intCurrentIndex).blnFiberSet = False

                intMeterIndex = intMeterIndex + 1
            End If

            ' This check comes after the parsing block, so the reading flag first takes effect on
            ' the line after "START".
            If strTempString(i) = "START" Then
                blnMeterReading = True
            End If
        Next

        lblMeterModel.Text = strMeterModel
        lblCalDate.Text = strCalDate
        intCurrentIndex = 0

        ' intMeterIndex has been moved one past the last reading, so subtracting 1 gives the
        ' count. Three readings in slots 1 to 3 leave it at 4.
        intNumberOfReadings = intMeterIndex - 1

        If cboReadingNumber.Items.Count > 0 Then
            cboReadingNumber.Items.Clear()
        End If
        For i = 1 To intNumberOfReadings
            cboReadingNumber.Items.Add(i)
        Next
        ' After Clear, the combo has no selection, so setting index 0 fires
        ' cboReadingNumber_SelectedIndexChanged. That handler moves intCurrentIndex to 1 and shows
        ' the first reading before the call below runs.
        cboReadingNumber.SelectedIndex = 0

        displayReadings(intCurrentIndex)

    End Sub

    ''' <summary>
    ''' Redraws every field for one reading. Setting lblWavelengthMeter refills the fiber-type list,
    ''' and setting lblResult and lblWatts updates the power-unit caption through their TextChanged
    ''' handler.
    ''' </summary>
    Private Sub displayReadings(ByVal intIndex As Integer)

        'Update Count
        lblReadingCount.Text = intCurrentIndex & " of " & intNumberOfReadings

        'DISPLAY READING
        If Not MeterData Is Nothing Then

            ' A live reading shows its stored values. A deleted one shows only its ID and the
            ' deleted notice, and its parameter box is disabled so nothing can be applied to it.
            If Not MeterData(intIndex).blnDelete Then

                lblReadingID.Text = MeterData(intIndex).strReadingID
                ' The number is implicitly turned into label text.
                lblResult.Text = MeterData(intIndex).dblResult
                lblWatts.Text = MeterData(intIndex).strMilliWatts
                lblUnit.Text = MeterData(intIndex).strUnit
                lblWavelengthMeter.Text = MeterData(intIndex).strWavelength & " nm"
                lblReadingTime.Text = MeterData(intIndex).strTime
                lblReadingDate.Text = formatMeterDate(MeterData(intIndex).strDate)

                lblFiberLength.Text = MeterData(intIndex).dblLength
                lblNumConnectors.Text = MeterData(intIndex).intNumConnector
                lblNumSplices.Text = MeterData(intIndex).intNumSplice

                txtConnType.Text = MeterData(intIndex).strConnectorType
                txtFiberType.Text = MeterData(intIndex).strFiberType
                txtFiberDetail.Text = MeterData(intIndex).strFiberDetail

                txtUserFiberID.Text = MeterData(intIndex).strUserFiberID

                lblPassFail.Text = MeterData(intIndex).strPassFail

                lblAllowableLoss.Text = MeterData(intIndex).strAllowableLoss
                lblOverhead.Text = MeterData(intIndex).strOverheadMargin

                btnDelete.Text = "DELETE"
                lblDeleted.Visible = False
                gbxUserParameters.Enabled = True

                ' A dBm reading is an absolute power level, not a loss, so the test-result fields
                ' do not apply to it.
                If lblUnit.Text = "dBm" Then
                    lblWavelengthTest.Text = "N/A"
                    lblActualReading.Text = "N/A"
                    lblAllowableLoss.Text = "N/A"
                    lblOverhead.Text = "N/A"
                    lblPassFail.Text = "N/A"
                Else
                    ' Only a negative dB value is treated as a valid loss. A zero or positive
                    ' value shows "ERROR".
                    If MeterData(intIndex).dblResult < 0.0 And IsNumeric(MeterData(intIndex).dblResult) Then
                        lblWavelengthTest.Text = lblWavelengthMeter.Text
                        lblActualReading.Text = MeterData(intIndex).dblResult & " dB"
                    Else
                        lblWavelengthTest.Text = lblWavelengthMeter.Text
                        lblActualReading.Text = "ERROR"
                        lblPassFail.Text = "N/A"
                    End If
                End If
            Else
                gbxUserParameters.Enabled = False
                clearLabelText(gbxUserParameters)
                clearLabelText(gbxMeterReadings)
                clearLabelText(gbxFiberTestResult)
                txtJobID.Text = ""
                txtUserFiberID.Text = ""
                txtFiberType.Text = ""
                txtConnType.Text = ""
                txtFiberDetail.Text = ""

                lblReadingID.Text = MeterData(intIndex).strReadingID
                lblDeleted.Visible = True
                lblDeleted.Text = "READING DELETED"
                ' The button text also acts as the toggle state that btnDelete_Click reads.
                btnDelete.Text = "Undo DELETE"

                ' This shows the results as cleared. The stored allowable loss and margin are kept,
                ' so undoing the delete shows them again.
                calcualteTestResults(True)

            End If

            Dim strJobID As String = MeterData(intIndex).strJobID
            ' The job ID text box is cleared earlier for deleted readings and by loadMeterData, so
            ' it keeps its current text unless this reading has its own ID.
            If Not strJobID = "" Then
                txtJobID.Text = MeterData(intIndex).strJobID
            End If

            lblMeterModel.Text = strMeterModel
            lblCalDate.Text = strCalDate
        End If

    End Sub

    ''' <summary>
    ''' After dots are removed, the date must have a three-letter month, a two-digit day and a
    ''' two-digit year. For example, "Jan.05.09" becomes "Jan0509" and then "JAN 5, 2009".
    ''' </summary>
    Private Function formatMeterDate(ByVal strDate As String)
        strDate = strDate.Replace(".", "")

        Dim strMonth As String = strDate.Substring(0, 3).ToUpper
        Dim intDay As Integer = CInt(strDate.Substring(3, 2))
        Dim strYear As String = strDate.Substring(5, 2)

        strDate = strMonth & " " & intDay.ToString & ", 20" & strYear

        Return strDate
    End Function

    'NAVIGATION (PREVIOUS):
    Private Sub btnPrevious_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrevious.Click
        ' Stops at reading 1, because slot 0 holds no reading.
        If intCurrentIndex > 1 Then
            intCurrentIndex = intCurrentIndex - 1
            ' cboReadingNumber is kept showing the same number as the reading on screen.
            cboReadingNumber.Text = intCurrentIndex
            displayReadings(intCurrentIndex)
        End If
    End Sub

    'NAVIAGATION (NEXT):
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        ' Stops at the last reading, so intCurrentIndex never passes the filled part of MeterData.
        If intCurrentIndex = intNumberOfReadings Then
            'DO NOTHING
        Else
            intCurrentIndex = intCurrentIndex + 1
            cboReadingNumber.Text = intCurrentIndex
            displayReadings(intCurrentIndex)
        End If
    End Sub

    'JUMP TO PARTICULAR READING
    Private Sub cboReadingNumber_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboReadingNumber.SelectedIndexChanged
        ' The items are the integers 1 to the reading count, so the selected item is the MeterData
        ' index itself.
        Dim intIndex As Integer = CInt(cboReadingNumber.SelectedItem)
        intCurrentIndex = intIndex
        displayReadings(intCurrentIndex)
    End Sub

    'Button to apply USER entered parmeters
    Private Sub btnApplyParameters_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnApplyParameters.Click
        setFiberParameters(intCurrentIndex)
    End Sub

    ''' <summary>
    ''' Copies the user's entries into the reading at intIndex. A text box left empty does not clear
    ''' a value already stored.
    ''' </summary>
    Private Sub setFiberParameters(ByVal intIndex As Integer)

        Dim strMeterString As String

        If Not MeterData Is Nothing Then
            ' The fiber type is taken only while a dropdown choice other than "Choose" is active.
            ' Resetting the combo at the end means each choice is applied once.
            If Not cboFiberType.SelectedItem = "Choose" Then
                Dim strFiberType As String
                strFiberType = Trim(txtFiberType.Text)

                If strFiberType <> "" Then

                    If chkSetAllFiberType.CheckState = CheckState.Checked Then
                        'APPLY ONE FIBER TYPE TO ALL READINGS
                        For i = 0 To MeterData.Length - 1
                            MeterData(i).strFiberType = strFiberType
                        Next
                        ' The "apply to all" box unchecks itself, so the next Apply affects one
                        ' reading again.
                        chkSetAllFiberType.CheckState = CheckState.Unchecked
                    Else
                        MeterData(intIndex).strFiberType = strFiberType
                    End If

                End If

                cboFiberType.SelectedIndex = 0
            End If

            'UPDATE TEST RESULTS
            'UPDATES AND CALCUALTES THE TEST RESULTS FOR REPORTS
            If MeterData(intIndex).strUnit = "dB" Then
                calcualteTestResults(False)
            End If

            strMeterString = Trim(txtFiberDetail.Text)
            If Not strMeterString = "" Then
                MeterData(intIndex).strFiberDetail = strMeterString
            End If

            ' The connector type, like the fiber type, is stored only after a dropdown choice, and
            ' then the combo goes back to "Choose".
            If Not cboConnectorType.SelectedItem = "Choose" Then
                strMeterString = Trim(txtConnType.Text)
                If Not strMeterString = "" Then
                    MeterData(intIndex).strConnectorType = strMeterString
                End If

                cboConnectorType.SelectedIndex = 0
            End If

            'USER FIBER ID
            strMeterString = Trim(txtUserFiberID.Text)
            If Not strMeterString = "" Then
                MeterData(intIndex).strUserFiberID = strMeterString
            End If

            'JOBID
            strMeterString = Trim(txtJobID.Text)
            If Not strMeterString = "" Then
                MeterData(intIndex).strJobID = strMeterString
            End If

            blnChanged = True
        End If
    End Sub

    'Return whether changes were made to meterdata
    Public Function getChangesMade()
        Return blnChanged
    End Function

    'Used to load in saved fiber reading file
    Public Sub loadSavedFiberReadings(ByVal strFileName As String)
        ' Starts at 1 so saved readings take the same slots as readings loaded from the meter.
        Dim intMeterIndex As Integer = 1

        Dim stream As System.IO.StreamReader
        Dim line As String = ""
        ' The file is read whole first, so it is not left open when a line below fails to load.
        stream = New System.IO.StreamReader(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(strFileName)))

        'FIND TOKEN
        Do
            line = stream.ReadLine()
            ' ReadLine returns Nothing at end of file, which ends this loop and the :START loop
            ' below. The :END loop then splits Nothing into one field and throws on the next
            ' index, so a file without :LOAD, :START or :END fails to load instead of hanging.
            If line = ":LOAD" Then
                Exit Do
            End If
        Loop Until line Is Nothing

        'CHECKS 3 LINES: MODEL, CALDATE, TEST_BY
        strMeterModel = stream.ReadLine()
        strCalDate = stream.ReadLine()
        txtTestedBy.Text = stream.ReadLine()

        If strMeterModel = "SYRINEX OM220A" Then
            Label20.Text = "Fiber Length (km):"
            strUnitOfMeasure = "km"
        Else
            Label20.Text = "Fiber Length (meter):"
            strUnitOfMeasure = "meter"
        End If

        'LOOP UNTIL ":START"
        Dim strTempString() As String = Nothing
        Do
            line = stream.ReadLine()
            If line = ":START" Then
                Exit Do
            End If

        Loop Until line Is Nothing

        'MeterData
        MeterData = Nothing

        'READS UNTIL ":END"
        Do
            line = stream.ReadLine()
            If line = ":END" Then
                Exit Do
            End If

            ' Each line has 18 or 19 "^"-separated fields in the order saveFiberReadings writes
            ' them. A "^" inside a field would shift every later field, which is why the KeyPress
            ' handlers block that key.
            strTempString = Split(line, "^")
            ReDim Preserve MeterData(intMeterIndex)
            MeterData(intMeterIndex).strReadingID = strTempString(0)
            MeterData(intMeterIndex).dblResult = CDbl(strTempString(1))
            MeterData(intMeterIndex).strUnit = strTempString(2)
            MeterData(intMeterIndex).strWavelength = strTempString(3)
            MeterData(intMeterIndex).strTime = strTempString(4)
            MeterData(intMeterIndex).strDate = strTempString(5)
            MeterData(intMeterIndex).intNumConnector = CInt(strTempString(6))
            MeterData(intMeterIndex).intNumSplice = CInt(strTempString(7))
            MeterData(intMeterIndex).dblLength = CDbl(strTempString(8))
            MeterData(intMeterIndex).strConnectorType = strTempString(9)
            MeterData(intMeterIndex).strFiberType = strTempString(10)
            MeterData(intMeterIndex).strUserFiberID = strTempString(11)
            MeterData(intMeterIndex).strJobID = strTempString(12)
            MeterData(intMeterIndex).strPassFail = strTempString(13)
            MeterData(intMeterIndex).strMilliWatts = strTempString(14)
            MeterData(intMeterIndex).strAllowableLoss = strTempString(15)
            MeterData(intMeterIndex).strOverheadMargin = strTempString(16)
            MeterData(intMeterIndex).strFiberDetail = strTempString(17)
            ' With the 19th field present, its "True" or "False" text is read back. A line with 18
            ' fields is counted as having a fiber type whenever its fiber type is not empty.
            If strTempString.Length = 19 Then
                MeterData(intMeterIndex).blnFiberSet = CBool(strTempString(18))
            Else
                If MeterData(intMeterIndex).strFiberType = "" Then
                    MeterData(intMeterIndex).blnFiberSet = False
                Else
                    MeterData(intMeterIndex).blnFiberSet = True
                End If

            End If

            intMeterIndex = intMeterIndex + 1
        Loop
        ' The stream reads from a copy in memory, so closing it does not affect the file.
        stream.Close()

        lblMeterModel.Text = strMeterModel
        lblCalDate.Text = strCalDate
        intCurrentIndex = 0

        intNumberOfReadings = intMeterIndex - 1

        If cboReadingNumber.Items.Count > 0 Then
            cboReadingNumber.Items.Clear()
        End If
        For i = 1 To intNumberOfReadings
            cboReadingNumber.Items.Add(i)
        Next
        ' A file saved with every reading deleted has none, and its list stays empty.
        If intNumberOfReadings > 0 Then cboReadingNumber.SelectedIndex = 0

        ' With at least one reading, the selection set above has already moved intCurrentIndex to
        ' 1. With none, it stays 0 and only the count label changes.
        displayReadings(intCurrentIndex)

    End Sub


    'SAVE USER ENTERD DATA BY SAVING INTO A FILE FROM APPLICATION
    Public Function saveFiberReadings()
        Dim strTempString As String = ""
        If Not MeterData Is Nothing Then
            strTempString = strTempString & "--->> THIS FILE IS USED BY THE GLASSLINE OPTICS METER APPLICATION <<---" & vbCrLf
            strTempString = strTempString & "THE BELOW IS VERY IMPORTANT IN REGARDS TO THE APPLICATION LOADING FILE." & vbCrLf
            strTempString = strTempString & vbCrLf & "DO NOT MODIFY THIS FILE BY ADDING ANY BLANK LINES BETWEEN :LOAD AND :END !!"
            strTempString = strTempString & vbCrLf & vbCrLf & ":LOAD" & vbCrLf

            strTempString = strTempString & lblMeterModel.Text & vbCrLf
            strTempString = strTempString & lblCalDate.Text & vbCrLf
            strTempString = strTempString & txtTestedBy.Text & vbCrLf

            strTempString = strTempString & ":START" & vbCrLf
            ' A Static local keeps its value between calls and is set to "^" only once.
            Static SEPERATOR As Char = "^"

            ' Starts at 1 to skip the empty slot 0. Deleted readings are left out, so readings
            ' after a deleted one get lower numbers when the file is loaded again.
            For i = 1 To MeterData.Length - 1
                'READ ON ONLY IF NOT DELETED
                If Not MeterData(i).blnDelete Then
                    strTempString = strTempString & MeterData(i).strReadingID & SEPERATOR
                    strTempString = strTempString & MeterData(i).dblResult & SEPERATOR
                    strTempString = strTempString & MeterData(i).strUnit & SEPERATOR
                    strTempString = strTempString & MeterData(i).strWavelength & SEPERATOR
                    strTempString = strTempString & MeterData(i).strTime & SEPERATOR
                    strTempString = strTempString & MeterData(i).strDate & SEPERATOR
                    strTempString = strTempString & MeterData(i).intNumConnector & SEPERATOR
                    strTempString = strTempString & MeterData(i).intNumSplice & SEPERATOR
                    strTempString = strTempString & MeterData(i).dblLength & SEPERATOR
                    strTempString = strTempString & MeterData(i).strConnectorType & SEPERATOR
                    strTempString = strTempString & MeterData(i).strFiberType & SEPERATOR
                    strTempString = strTempString & MeterData(i).strUserFiberID & SEPERATOR
                    strTempString = strTempString & MeterData(i).strJobID & SEPERATOR
                    Dim curPassFail As String = MeterData(i).strPassFail

                    ' A dBm reading has no pass/fail, so "N/A" is written whatever the stored
                    ' value is.
                    If MeterData(i).strUnit = "dBm" Then
                        curPassFail = "N/A"
                    End If

                    strTempString = strTempString & curPassFail & SEPERATOR
                    strTempString = strTempString & MeterData(i).strMilliWatts & SEPERATOR
                    strTempString = strTempString & MeterData(i).strAllowableLoss & SEPERATOR
                    strTempString = strTempString & MeterData(i).strOverheadMargin & SEPERATOR
                    strTempString = strTempString & MeterData(i).strFiberDetail & SEPERATOR
                    ' The Boolean is written as "True" or "False", which CBool in
                    ' loadSavedFiberReadings reads back.
                    strTempString = strTempString & MeterData(i).blnFiberSet & vbCrLf
                End If


            Next
            strTempString = strTempString & ":END"
        Else
            strTempString = "EMPTY"
        End If

        Return strTempString

    End Function

    Private Sub cboConnectorType_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles cboConnectorType.DropDownClosed
        ' The dropdown only pops up over txtConnType while choosing. btnConnType_Click shows it,
        ' and closing or leaving it hides it again.
        cboConnectorType.Visible = False
    End Sub


    Private Sub cboConnectorType_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboConnectorType.LostFocus
        cboConnectorType.Visible = False
    End Sub

    Private Sub cboConnectorType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboConnectorType.SelectedIndexChanged
        ' "Other" lets the user type a connector type. Any other real choice is copied into the
        ' read-only text box, and setFiberParameters stores it from there.
        If cboConnectorType.SelectedItem = "Other" Then
            txtConnType.ReadOnly = False
            txtConnType.Focus()
        Else
            txtConnType.ReadOnly = True
            If Not cboConnectorType.SelectedItem = "Choose" Then
                txtConnType.Text = cboConnectorType.SelectedItem
            End If
        End If
    End Sub


    ''' <summary>
    ''' Computes and shows the test results for the reading at intCurrentIndex. When blnDeleted is
    ''' True, it only shows cleared values and stores nothing.
    ''' </summary>
    Private Sub calcualteTestResults(ByVal blnDeleted As Boolean)
        Dim strTestWavelengthNM As String
        Dim strActualReading As String
        Dim strAllowableLoss As String
        Dim strOverheadMargin As String
        Dim strPassFail As String

        lblOutOfRange.Visible = False

        ' These defaults are shown for cases that set nothing else, such as a dB loss whose fiber
        ' type has not been set.
        strTestWavelengthNM = "0"
        strActualReading = "0"
        strAllowableLoss = "0"
        strOverheadMargin = "0"
        strPassFail = ""

        Dim dblMeterReading As Double
        Dim dblLoss As Double
        Dim dblAllowableLoss As Double
        Dim dblOverheadMargin As Double
        Dim dblReading As Double
        Dim strReading As String
        Dim dblFiberLength As Double

        If Not blnDeleted Then
            dblMeterReading = MeterData(intCurrentIndex).dblResult
            ' A zero result, including a non-numeric one that loadMeterData stored as 0, takes the
            ' out-of-range branch below.
            If Not dblMeterReading = 0 Then
                'SET UNITS BASED ON DBM/DB
                If MeterData(intCurrentIndex).strUnit = "dBm" Then
                    strTestWavelengthNM = "N/A"
                    strActualReading = "N/A"
                    strAllowableLoss = "N/A"
                    strOverheadMargin = "N/A"
                    strPassFail = "N/A"
                ElseIf MeterData(intCurrentIndex).strUnit = "dB" Then

                    If dblMeterReading < 0.0 And IsNumeric(dblMeterReading) Then
                        strTestWavelengthNM = MeterData(intCurrentIndex).strWavelength & " nm"
                        strActualReading = MeterData(intCurrentIndex).dblResult & " dB"

                        If MeterData(intCurrentIndex).blnFiberSet Then 'IF FIBER TYPE IS SET
                            ' Allowable loss is 0.75 dB per connector, plus 0.3 dB per splice,
                            ' plus the length in km times the rate in dblFiberAttenuation. For
                            ' example, 2 connectors, 1 splice and 500 m at a 0.5 rate give 1.5 +
                            ' 0.3 + 0.25 = 2.05 dB.
                            dblLoss = 0.75 * MeterData(intCurrentIndex).intNumConnector + _
                                            0.3 * MeterData(intCurrentIndex).intNumSplice

                            ' The rate follows this reading's own fiber type and wavelength, not
                            ' the type last picked on another reading or before a file was loaded.
                            dblFiberAttenuation = setFiberType(MeterData(intCurrentIndex).strFiberType)
                            dblFiberLength = MeterData(intCurrentIndex).dblLength * dblFiberAttenuation

                            'Following code may need to be revised and foud out the exact
                            'equation to which unit to times by for SYRINEX OM220.
                            'Currently, it will be converted to 1 km = 1000 m
                            'SYRINEX OM220A FORMULA
                            If Not strMeterModel = "SYRINEX OM220A" Then
                                dblFiberLength = MeterData(intCurrentIndex).dblLength * 0.001 * dblFiberAttenuation
                            End If

                            dblAllowableLoss = dblLoss + dblFiberLength

                            strAllowableLoss = dblAllowableLoss & " dB"

                            ' The margin is the reading plus the allowable loss. For example, -1.2
                            ' dB against 2.05 dB allowed gives 0.85 dB.
                            dblOverheadMargin = dblMeterReading + dblAllowableLoss
                            strOverheadMargin = dblOverheadMargin & " dB"
                            ' This branch only runs for a negative reading, so removing the first
                            ' character drops the minus sign. For example, -1.2 becomes 1.2.
                            strReading = dblMeterReading.ToString.Remove(0, 1)
                            dblReading = CDbl(strReading)

                            ' Passes when the loss is below the allowable loss. A loss of 1.2
                            ' against 2.05 passes. A loss of 2.5 fails and has no margin.
                            If dblReading < dblAllowableLoss Then
                                strPassFail = "PASS"
                            Else
                                strPassFail = "FAIL"
                                strOverheadMargin = "N/A"
                            End If

                            'SET PASS/FAIL STRING
                            MeterData(intCurrentIndex).strPassFail = strPassFail

                        End If
                    Else
                        strTestWavelengthNM = MeterData(intCurrentIndex).strWavelength & " nm"
                        strActualReading = "ERROR"
                        strPassFail = "N/A"
                    End If
                End If

                'Disable Button That Set Pass/Fail Status
                If MeterData(intCurrentIndex).strWavelength = "650" Or _
                    MeterData(intCurrentIndex).strWavelength = "665" Or _
                    MeterData(intCurrentIndex).strWavelength = "790" Then
                    strTestWavelengthNM = "N/A"
                    strActualReading = "N/A"
                    strAllowableLoss = "N/A"
                    strOverheadMargin = "N/A"
                    btnPassFail.Visible = True
                    btnFiberType.Enabled = False
                    txtFiberType.Text = "POF"
                Else
                    btnPassFail.Visible = False
                    btnFiberType.Enabled = True
                End If
            Else
                ' The warning is moved to a fixed spot on the form before it is shown.
                lblOutOfRange.Top = 160
                lblOutOfRange.Text = "METER OUT OF RANGE"
                lblOutOfRange.Visible = True
            End If
        Else
            strPassFail = "N/A"
        End If

        lblWavelengthTest.Text = strTestWavelengthNM
        lblActualReading.Text = strActualReading
        lblAllowableLoss.Text = strAllowableLoss
        lblPassFail.Text = strPassFail

        ' The stored strings take whatever was computed, including the "0" defaults when no fiber
        ' type is set. A deleted reading keeps the ones it had.
        If Not blnDeleted Then MeterData(intCurrentIndex).strAllowableLoss = strAllowableLoss

        lblOverhead.Text = strOverheadMargin

        If Not blnDeleted Then MeterData(intCurrentIndex).strOverheadMargin = strOverheadMargin


    End Sub

    Private Sub cboFiberType_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles cboFiberType.DropDownClosed
        cboFiberType.Visible = False
    End Sub


    Private Sub cboFiberType_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboFiberType.LostFocus
        cboFiberType.Visible = False
    End Sub

    ''' <summary>
    ''' Works like the connector dropdown. A real choice also calls setFiberType, which marks the
    ''' current reading's fiber as set even before Apply is pressed.
    ''' </summary>
    Private Sub cboFiberType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboFiberType.SelectedIndexChanged

        If cboFiberType.SelectedItem = "Other" Then
            txtFiberType.ReadOnly = False
            txtFiberType.Focus()
        Else
            txtFiberType.ReadOnly = True
            If Not cboFiberType.SelectedItem = "Choose" Then
                txtFiberType.Text = cboFiberType.SelectedItem
                Dim strType As String = cboFiberType.SelectedItem
                dblFiberAttenuation = setFiberType(strType)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the loss rate in dB per km. The checks run in order, so an 850 nm reading gets 3.5
    ''' whatever its type. Multimode at 1300 or 1310 nm gets 1.5, SM outdoor 0.5 and SM indoor 1.0.
    ''' Any other pair, such as a typed "Other" type, gets 0.
    ''' </summary>
    Private Function setFiberType(ByVal strType As String)
        Dim dblAttenuationLossInDB As Double = 0.0

        'FIRST FIND WAVELENGTH OF FIBER TYPE
        If MeterData(intCurrentIndex).strWavelength = "850" Then
            dblAttenuationLossInDB = 3.5
        ElseIf (strType = "MM - 62.5um" Or strType = "MM - 50um") And _
               (MeterData(intCurrentIndex).strWavelength = "1300" Or _
                MeterData(intCurrentIndex).strWavelength = "1310") Then
            dblAttenuationLossInDB = 1.5
        ElseIf strType = "SM - Outdoor" Then
            dblAttenuationLossInDB = 0.5
        ElseIf strType = "SM - Indoor" Then
            dblAttenuationLossInDB = 1.0
        End If

        ' Any call marks the reading's fiber type as set, even when the rate returned is 0.
        MeterData(intCurrentIndex).blnFiberSet = True

        Return dblAttenuationLossInDB

    End Function


    ''' <summary>
    ''' Returns the job ID as currently typed, trimmed, which may be an empty string.
    ''' </summary>
    Public Function getJobID()
        Dim strTempJobID As String

        strTempJobID = Trim(txtJobID.Text)

        Return strTempJobID

    End Function

    'RETURN FIBER NETWORK USER INFORMATION
    Public Function printUserInformation()

        Dim strUserInfo As String
        Dim date1 As Date = Today
        ' Today is turned into text in the current culture and split on "/". The first part is
        ' read as the month number and the others as day and year, so month 3 gives "MAR".
        Dim dateArr As String() = Split(date1, "/")
        Dim intMonth As Integer = CInt(dateArr(0))
        Dim monthString As String = monthArray(intMonth)
        Dim strReportDate As String = monthString & " " & dateArr(1) & ", " & dateArr(2)
        strUserInfo = ""

        'COMPANY NAME
        strUserInfo = "Company Name:                 " & vbTab & lblCompany.Text & vbCrLf
        'PHONE NUMBER
        strUserInfo = strUserInfo & "Telephone:                   " & vbTab & vbTab & lblPhone.Text & vbCrLf
        'TESTED BY
        strUserInfo = strUserInfo & "Test By:                     " & vbTab & vbTab & Trim(txtTestedBy.Text) & vbCrLf
        'REPORT DATE
        strUserInfo = strUserInfo & "Report Date:                 " & vbTab & vbTab & strReportDate & vbCrLf
        'METER MODEL
        strUserInfo = strUserInfo & "Meter Model:                 " & vbTab & vbTab & strMeterModel & vbCrLf
        'CALIBRAITON DATE
        strUserInfo = strUserInfo & "Calibration Date:            " & vbTab & vbTab & strCalDate

        Return strUserInfo
    End Function

    'Get Fiber Information
    Public Function printFiberParameters()

        Dim intReadingIndex As Integer
        Dim strFiberParameters As String
        strFiberParameters = ""
        ' Like the other print functions, this reports only the reading now shown and returns
        ' "DATA_EMPTY" when nothing is loaded.
        intReadingIndex = intCurrentIndex
        Dim strFiberLength As String

        'FIBER LENGTH
        strFiberLength = "Fiber Length (in Kilometer):"
        ' The meter label gets an extra tab because it is shorter than the kilometer label, which
        ' keeps the values lined up.
        If Not strMeterModel = "SYRINEX OM220A" Then
            strFiberLength = "Fiber Length (in Meter):" & vbTab
        End If

        If Not MeterData Is Nothing Then

            strFiberParameters = strFiberParameters & strFiberLength & vbTab & MeterData(intReadingIndex).dblLength.ToString & vbCrLf
            'NUMBER OF CONNECTORS
            strFiberParameters = strFiberParameters & "Number of Connectors:        " & vbTab & MeterData(intReadingIndex).intNumConnector.ToString & vbCrLf
            'NUMBER OF SPLICES
            strFiberParameters = strFiberParameters & "Number of Splices:           " & vbTab & vbTab & MeterData(intReadingIndex).intNumSplice.ToString & vbCrLf
            'CONNECTOR TYPE
            strFiberParameters = strFiberParameters & "Connector Type:              " & vbTab & vbTab & MeterData(intReadingIndex).strConnectorType & vbCrLf
            'FIBER TYPE
            strFiberParameters = strFiberParameters & "Fiber Type:                  " & vbTab & vbTab & MeterData(intReadingIndex).strFiberType & vbCrLf
            'FIBER DETAIL
            strFiberParameters = strFiberParameters & "Fiber Detail:                " & vbTab & vbTab & MeterData(intReadingIndex).strFiberDetail
        Else
            strFiberParameters = "DATA_EMPTY"
        End If



        Return strFiberParameters


    End Function

    Public Function printMeterReading()

        Dim intReadingIndex As Integer
        Dim strMeter_Reading As String
        strMeter_Reading = ""
        intReadingIndex = intCurrentIndex

        If Not MeterData Is Nothing Then

            strMeter_Reading = strMeter_Reading & "Reading ID:                  " & vbTab & vbTab & MeterData(intReadingIndex).strReadingID & vbCrLf
            strMeter_Reading = strMeter_Reading & "User Fiber ID:               " & vbTab & vbTab & MeterData(intReadingIndex).strUserFiberID & vbCrLf
            strMeter_Reading = strMeter_Reading & "Result:                      " & vbTab & vbTab & MeterData(intReadingIndex).dblResult.ToString & vbTab & vbTab
            'MILLIWATTS ONLY IF STRMILLIWATTS IS NUMERIC
            Dim strMicroNano As String = ""
            If IsNumeric(MeterData(intReadingIndex).strMilliWatts) Then
                Dim dblMicro As Double = CDbl(MeterData(intReadingIndex).strMilliWatts)
                If dblMicro > 100 Then
                    ' wattHeaderLBL was set by lblWatts_TextChanged for the reading on screen,
                    ' which is the same reading reported here, so the unit caption matches the
                    ' value.
                    strMicroNano = wattHeaderLBL.Text & "   " & MeterData(intReadingIndex).strMilliWatts

                Else
                    strMicroNano = wattHeaderLBL.Text & "   " & MeterData(intReadingIndex).strMilliWatts
                End If
            End If

            ' A dB loss reading has no power value, so the power part is dropped.
            If MeterData(intReadingIndex).strUnit = "dB" Then
                strMicroNano = ""
            End If

            strMeter_Reading = strMeter_Reading & strMicroNano & vbCrLf

            'dB or dBm
            strMeter_Reading = strMeter_Reading & "dB/dBm:                      " & vbTab & vbTab & MeterData(intReadingIndex).strUnit & vbCrLf
            'WAVELENGTH	
            strMeter_Reading = strMeter_Reading & "Wavelength:                  " & vbTab & vbTab & MeterData(intReadingIndex).strWavelength & " nm" & vbCrLf
            'TIME
            strMeter_Reading = strMeter_Reading & "Read Time:                   " & vbTab & vbTab & MeterData(intReadingIndex).strTime & vbCrLf
            'DATE
            Dim strDate As String = formatMeterDate(MeterData(intReadingIndex).strDate)
            strMeter_Reading = strMeter_Reading & "Read Date:                   " & vbTab & vbTab & strDate
        Else
            strMeter_Reading = "DATA_EMPTY"
        End If

        Return strMeter_Reading

    End Function

    'RETURN TEST RESULTS
    Public Function printTestResults()

        Dim intReadingIndex As Integer
        Dim strTestResults As String
        strTestResults = ""
        intReadingIndex = intCurrentIndex
        Dim unit As String = " dB"
        Dim wavelengthDisplay As String = " nm"

        If Not MeterData Is Nothing Then

            ' A dBm reading shows its result and wavelength with no unit suffix. Its stored loss,
            ' margin and pass/fail are its "N/A" values.
            If MeterData(intReadingIndex).strUnit = "dBm" Then
                unit = ""
                wavelengthDisplay = ""
            End If
            'WAVELENGTH USING TO TEST AT DEFAULT VALUE SET BY M/N
            strTestResults = strTestResults & "Wavelength:                  " & vbTab & vbTab & MeterData(intReadingIndex).strWavelength & wavelengthDisplay & vbCrLf
            'ACTUAL POWER LOSS
            strTestResults = strTestResults & "Actual Reading:              " & vbTab & vbTab & MeterData(intReadingIndex).dblResult.ToString & unit & vbCrLf
            'STANDARD LOSS FOR THIS FIBER CABLE TYPE
            strTestResults = strTestResults & "Allowable Loss:              " & vbTab & vbTab & MeterData(intReadingIndex).strAllowableLoss & vbCrLf
            'OVERHEAD MARGIN: MAX LOSS ALLOWABLE BEFORE CABLE FAILS (<0 dB)
            strTestResults = strTestResults & "Overhead Margin:             " & vbTab & vbTab & MeterData(intReadingIndex).strOverheadMargin & vbCrLf & vbCrLf
            'RESULTS IF THE FIBER LOSS IS ACCEPTABLE OR NOT (ACTUAL READING vs ALLOWABLE LOSS)
            strTestResults = strTestResults & "Pass/Fail:                   " & vbTab & vbTab & MeterData(intReadingIndex).strPassFail
        Else
            strTestResults = "DATA_EMPTY"
        End If

        Return strTestResults

    End Function


    'IF USER WANTS TO DELETE THIS READING FROM REPORT
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click

        If Not MeterData Is Nothing Then
            ' The button text toggles the flag. displayReadings then redraws the reading and sets
            ' the text to its opposite.
            If btnDelete.Text = "DELETE" Then
                MeterData(intCurrentIndex).blnDelete = True
            Else
                MeterData(intCurrentIndex).blnDelete = False
            End If

            displayReadings(intCurrentIndex)
        End If

    End Sub
    'END OF REPORT GENERATION
    Private Sub cboPassFail_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles cboPassFail.DropDownClosed
        cboPassFail.Visible = False
    End Sub

    Private Sub cboPassFail_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboPassFail.LostFocus
        cboPassFail.Visible = False
    End Sub

    Private Sub cboPassFail_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboPassFail.SelectedIndexChanged
        If Not MeterData Is Nothing Then
            If Not cboPassFail.SelectedItem = "Choose" Then
                ' Sets the manual pass/fail for the wavelengths that have no computed one. The
                ' choice is stored in the reading at once, without Apply.
                MeterData(intCurrentIndex).strPassFail = cboPassFail.SelectedItem
                lblPassFail.Text = cboPassFail.SelectedItem
            End If
        End If
    End Sub

    Private Sub btnFiberType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFiberType.Click
        If Not MeterData Is Nothing Then
            cboFiberType.SelectedIndex = 0

            ' The fiber-type dropdown is placed at a fixed spot over txtFiberType and starts at
            ' "Choose", so an earlier choice is not applied again.
            cboFiberType.Left = 121
            cboFiberType.Top = 83
            cboFiberType.Width = 108
            cboFiberType.Visible = True
            cboFiberType.Focus()
        End If
    End Sub

    Private Sub btnConnType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnConnType.Click
        If Not MeterData Is Nothing Then
            cboConnectorType.SelectedIndex = 0

            cboConnectorType.Left = 121
            cboConnectorType.Top = 153
            cboConnectorType.Width = 108
            cboConnectorType.Visible = True
            cboConnectorType.Focus()
        End If

    End Sub

    Private Sub btnPassFail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPassFail.Click
        If Not MeterData Is Nothing Then
            cboPassFail.SelectedIndex = 0
            ' Only the vertical position is set here.
            cboPassFail.Top = 158

            cboPassFail.Visible = True
            cboPassFail.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Handles both labels, because displayReadings changes them one after the other. Only numeric
    ''' power text changes the caption, so "N/A" from a dB reading keeps the previous caption.
    ''' </summary>
    Private Sub lblWatts_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lblWatts.TextChanged, lblResult.TextChanged
        'IF CONTAINS NUMBERS CHECK AGAINST THEM
        If IsNumeric(lblWatts.Text) Then
            Dim strReadingNum As String = lblResult.Text
            'NEGATE THE READING, SO A LEVEL BELOW 0 dBm IS A POSITIVE NUMBER
            Dim dblReadingNum As Double = -CDbl(strReadingNum)
            ' These bounds match the scaling in loadMeterData. Below -40 dBm the stored number is
            ' in nanowatts, and below -10 dBm it is in microwatts. A level above 0 dBm stays in
            ' milliwatts.
            If dblReadingNum > 40 Then
                wattHeaderLBL.Text = "NanoWatt:"
            ElseIf dblReadingNum > 10 Then
                wattHeaderLBL.Text = "MicroWatt:"
            Else
                wattHeaderLBL.Text = "MilliWatt:"
            End If
        End If
    End Sub

    ''' <summary>
    ''' "^" separates fields on each reading line of the saved file, so blocking it here keeps the
    ''' line's field count right when it is loaded again.
    ''' </summary>
    Private Sub txtConnType_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtConnType.KeyPress
        'DISABLE ^ KEY FROM BEING PRESSED
        If e.KeyChar = "^" Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtFiberType_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtFiberType.KeyPress
        'DISABLE ^ KEY FROM BEING PRESSED
        If e.KeyChar = "^" Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtUserFiberID_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtUserFiberID.KeyPress
        'DISABLE ^ KEY FROM BEING PRESSED
        If e.KeyChar = "^" Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtJobID_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtJobID.KeyPress
        'DISABLE ^ KEY FROM BEING PRESSED
        If e.KeyChar = "^" Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The tested-by text is saved on its own line, but "^" is blocked here the same way as in the
    ''' reading fields.
    ''' </summary>
    Private Sub txtTestedBy_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtTestedBy.KeyPress
        'DISABLE ^ KEY FROM BEING PRESSED
        If e.KeyChar = "^" Then
            e.Handled = True
        End If
    End Sub

End Class
