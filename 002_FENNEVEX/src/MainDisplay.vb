Public Class MainDisplay

    ''' <summary>
    ''' One meter reading. The string fields hold display-ready text such as "N/A" or "3.6 dB".
    ''' Readings marked blnDelete are left out of saved data.
    ''' </summary>
    Public Structure METER_READING
        Dim strReadingID As String
        Dim strUserFiberID As String
        Dim dblResult As Double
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
        Dim blnFiberSet As Boolean
        Dim strJobID As String
        Dim strAllowableLoss As String
        Dim strOverheadMargin As String
        Dim strPassFail As String
        Dim blnDelete As Boolean
    End Structure

    'Global variables
    Private strMeterModel As String
    Private strCalDate As String
    Private strUnitOfMeasure As String
    ''' <summary>
    ''' Index into MeterData. Readings sit at 1..intNumberOfReadings and slot 0 is never filled by
    ''' either loader, so navigation keeps this at 1 or above.
    ''' </summary>
    Private intCurrentIndex As Integer
    ''' <summary>
    ''' Highest filled index in MeterData, which is also the reading count, including readings
    ''' marked deleted.
    ''' </summary>
    Private intNumberOfReadings As Integer
    Private SM_fiberTypeArr() As String    'Global array for FIBER attenuation input
    Private MM_fiberTypeArr() As String    'Global array for FIBER attenuation input
    Private SM_fiber_1490_1550arr() As String 'Global array for SM FIBER attenuation input at 1490 and 1550 wavelength
    ''' <summary>
    ''' dB per km of a fiber type: the one just chosen in cboFiberType, and during a calculation that
    ''' of the reading calculated. It is not saved or reloaded.
    ''' </summary>
    Private dblFiberAttenuation As Double        'Global variable to hold the fiber attenuation per length
    ''' <summary>
    ''' Designer code sets lblWavelengthMeter.Text before Load builds the fiber arrays. Its
    ''' TextChanged handler must do nothing until this flag is True.
    ''' </summary>
    Private blnInitFiberTypes As Boolean = False 'Global variable used to indicate to interrupt the load dropbox for FIBER type
    Private connectorTypeArr() As String     'Global array for CONNECTOR TYPE selection
    Private monthArray() As String
    Private blnChanged As Boolean = False 'Global variable to check if any changes have been made on the current selected index

    'Global array of meter reading structure
    Dim MeterData() As METER_READING

    'This is the form load method which will load most of the data in the form when app is started
    Private Sub MainDisplay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim intIndex As Integer

        'Init the month names array
        monthArray = New String() {"JAN", "FEB", "MAR", "APR", "MAY", "JUN", "JUL", "AUG", "SEP", "OCT", "NOV", "DEC"}

        'Setup the array for connector types 
        connectorTypeArr = New String() {"Choose", "ST", "FC", "SC", "LC", "ST-ST", "ST-FC", "ST-SC", "ST-LC", "FC-FC", "FC-SC", "FC-LC", "SC-SC", "SC-LC", "LC-LC", "Other"}
        For intIndex = 0 To connectorTypeArr.Length() - 1
            cboConnectorType.Items.Add(connectorTypeArr(intIndex))
        Next
        ' This fires cboConnectorType_SelectedIndexChanged, which sees "Choose" and leaves
        ' txtConnType read-only.
        cboConnectorType.SelectedIndex = 0   'Set the default selection to 'Choose' 

        'Setup the array for fiber types
        MM_fiberTypeArr = New String() {"Choose", "MM - 62.5um", "MM - 50um"}
        SM_fiberTypeArr = New String() {"Choose", "SM - Outdoor", "SM - Indoor", "MM - 62.5um", "MM - 50um"}
        SM_fiber_1490_1550arr = New String() {"Choose", "SM - Outdoor", "SM - Indoor"}
        ' The flag is set before the labels are cleared, so blanking lblWavelengthMeter below
        ' loads the full fiber list into cboFiberType.
        blnInitFiberTypes = True

        'Clear all the labels used in this form to prepare for new data
        clearLabelText(gbxUserInformation)
        clearLabelText(gbxUserParameters)
        clearLabelText(gbxMeterParameters)
        clearLabelText(gbxMeterReadings)
        clearLabelText(gbxFiberTestResult)

        lblReadingCount.Text = ""        'Clear the READING COUNT label on reading navigation group box. This usually has the current reading and total reading count

        txtJobID.Text = ""               'Clear the textbox for JOB ID
        txtUserFiberID.Text = ""         'Clear the textbox for USER FIBER ID
        txtFiberType.Text = ""           'Clear the textbox for FIBER TYPE
        txtConnType.Text = ""            'Clear the textbox for CONNECTOR TYPE
        txtFiberDetail.Text = ""         'Clear the textbox for FIBER DETAIL

    End Sub

    'This method will load all the data into the user information section found in the form
    Public Sub loadUserInformation(ByVal strName As String, ByVal strPhone As String, ByVal strUser As String)
        lblCompany.Text = strName
        lblPhone.Text = strPhone
        txtTestedBy.Text = strUser
    End Sub

    'This event is triggered on change of the WAVELENGTH VALUE of the reading 
    Private Sub lblWavelengthMeter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblWavelengthMeter.TextChanged

        Dim fiberTypeArr() As String = Nothing

        'Only reload the fiber types list box if fiber types array are initialized
        If blnInitFiberTypes Then

            'Should only load the MM fiber types list based on fiber wavelength (850)
            If lblWavelengthMeter.Text = "850 nm" Then
                ' At 850 nm only the multimode types are offered.
                fiberTypeArr = MM_fiberTypeArr.Clone()

                'Should only load the full SM ans MM fiber types list
            Else
                'if wavelength test is SM fiber at wavelength of 1490 or 1550 then show only SM INDOOR or SM OUTDOOR
                If lblWavelengthMeter.Text = "1490 nm" Or lblWavelengthMeter.Text = "1550 nm" Then
                    ' At 1490 and 1550 nm only the single-mode types are offered.
                    fiberTypeArr = SM_fiber_1490_1550arr.Clone()
                Else
                    fiberTypeArr = SM_fiberTypeArr.Clone()
                End If
            End If

            setFiberTypeDropDown(cboFiberType, fiberTypeArr)            'Load the available fiber types into the dropbox
        End If

    End Sub

    'This method will set the fiber types to the specified drop down list using the specified values 
    Private Sub setFiberTypeDropDown(ByVal dropDownList As ComboBox, ByVal dropDownValues() As String)
        Dim intIndex As Integer

        If dropDownList.Items.Count > 0 Then
            dropDownList.Items.Clear()
        End If

        'Load values into the list box dropbox
        For intIndex = 0 To dropDownValues.Length() - 1
            dropDownList.Items.Add(dropDownValues(intIndex))
        Next

        ' Every fiber array starts with "Choose", so index 0 exists. Selecting it fires
        ' cboFiberType_SelectedIndexChanged, which ignores "Choose".
        dropDownList.SelectedIndex = 0  'Set the default selection to 'Choose'
    End Sub

    'This method will clear the text on the specified controls within the group box. It will only clear out labels
    Private Sub clearLabelText(ByVal root As Control)
        For Each ctl As Control In root.Controls
            ' Only direct children are cleared, and only Labels named "lbl...", so fixed captions
            ' such as LabelNN and wattHeaderLBL keep their text.
            If TypeOf ctl Is Label AndAlso ctl.Name.StartsWith("lbl") Then
                ctl.Text = ""
            End If
        Next ctl
    End Sub

    'This method is responsible for loading the readings from meter into the global array. Also, it populates labels as per meter data
    Public Sub loadMeterData(ByVal strData As String)

        Dim intCount As Integer
        Dim intReadingNumber As Integer

        'Split each data row into new line token
        Dim rowsArr() As String = Split(strData, vbNewLine)

        ' Row 0 is the meter model and row 1 the calibration date. Rows are split on CrLf only.
        strMeterModel = rowsArr(0)  'set meter model info

        'Abbreviation of the calibration month
        Dim monthNameAbbv As String

        'Set the unit of measure for label keeping length
        If strMeterModel = "SYRINEX OM220A" Then
            Label20.Text = "Fiber Length (km):"
            strUnitOfMeasure = "km"
        Else
            Label20.Text = "Fiber Length (meter):"
            strUnitOfMeasure = "meter"
        End If

        intCurrentIndex = 0

        'Split the meter date and reformat it
        Dim intDay As Integer, strYear As String
        Dim intMonth As Integer
        Dim intIdx As Integer

        'Parse or split each text to get the month, day and year to be displayed
        intDay = rowsArr(1).Substring(0, 2)
        ' Minus 1 because monthArray is 0-based. A month field outside 01..12 throws here.
        intMonth = CInt(rowsArr(1).Substring(2, 2)) - 1
        monthNameAbbv = monthArray(intMonth)
        strYear = rowsArr(1).Substring(4, 2)

        ' The year is always prefixed with "20". It stays text, so 09 gives 2009.
        strCalDate = monthNameAbbv & " " & intDay.ToString & ", 20" & strYear

        txtJobID.Text = ""        'Set the JOB ID to empty upon loading new meter data

        ' MeterData stays Nothing if no readings follow START.
        Erase MeterData           'Erase the GLOBAL ARRAY since new meter readings is expected next

        intReadingNumber = 1      'Set the reading number to 1
        Dim blnStart As Boolean = False        'Startup switch to begin reading and loading meter data in the array

        'Begin reading and parsing each data and populate the global array
        For intCount = 0 To rowsArr.Length() - 1

            'Valid the data if it is the END command of meter reading. Exit the current loop if so
            If rowsArr(intCount) = "END" Then
                Exit For
            End If

            ' Lines before START are split here too but then dropped. START switches loading on
            ' only at the bottom of the loop, so the START line itself is never parsed as a
            ' reading. END is tested before the split, so it is never parsed either.
            Dim tmpArr() As String = Split(rowsArr(intCount), ",")  'Split an individual row to several components or tokens

            'If START is found then it means meter reading begins thus load data into the global array
            If blnStart Then

                'Increase the array sized by one upon reading (actual data meter readings) and create a new array
                ReDim Preserve MeterData(intReadingNumber)

                MeterData(intReadingNumber).strReadingID = Trim(tmpArr(0))      'Read the READING ID and store it into the array

                'Read the result and convert it to decimal value
                If IsNumeric(Trim(tmpArr(1))) Then
                    MeterData(intReadingNumber).dblResult = CDbl(Trim(tmpArr(1)))
                Else
                    ' A non-numeric result is stored as 0, which calcualteTestResults reports as
                    ' out of range.
                    MeterData(intReadingNumber).dblResult = 0
                End If

                'Get the units of measurement
                Dim strUnits As String = Trim(tmpArr(2))
                MeterData(intReadingNumber).strUnit = strUnits 'store the units into the array

                'Calculate and convert the milli watts based on the result provided by meter. Results are in -dbm
                Dim strConvToWatts As String = "N/A"
                ' Only dBm readings get a power value. dB readings keep "N/A".
                If strUnits = "dBm" Then
                    Dim strWatts As String = Trim(tmpArr(1))
                    If IsNumeric(strWatts) Then
                        'Use formula to convert value to milliwatts
                        Dim conversion As Double = 10 ^ (0.1 * (CDbl(strWatts)))

                        ' The smaller band must be tested first. -50 dBm gives 1E-05 mW, which
                        ' x1,000,000 becomes 10 (nano). -20 dBm gives 0.01 mW, which x1000 becomes
                        ' 10 (micro).
                        Select Case conversion
                            Case Is < 0.0001
                                conversion *= 1000000
                            Case Is < 0.1
                                conversion *= 1000
                        End Select

                        strConvToWatts = CStr(Math.Round(conversion, 3))
                    End If
                End If

                'Populate the array with the rest of the meter readings data
                MeterData(intReadingNumber).strMilliWatts = strConvToWatts
                MeterData(intReadingNumber).strWavelength = Trim(tmpArr(3))     'Wavelength
                MeterData(intReadingNumber).strTime = Trim(tmpArr(4))           'Time
                MeterData(intReadingNumber).strDate = Trim(tmpArr(5))           'Date
                ' Columns 6-8 must be numeric and every data row needs at least 9 columns, or the
                ' conversion or indexing throws.
                MeterData(intReadingNumber).intNumConnector = CInt(tmpArr(6))   'Number of connectors
                MeterData(intReadingNumber).intNumSplice = CInt(tmpArr(7))      'Number of splices
                MeterData(intReadingNumber).dblLength = CDbl(tmpArr(8))         'Length

                MeterData(intCurrentIndex).blnFiberSet = False    'Indicate no fibers type attenuation has been set
                intReadingNumber = intReadingNumber + 1           'Increment the number of readings
            End If

            'Begin the loop if START is found. Note: It is assumed that "START" is always at the beginning of meter readings
            'strData and the meter readings are loaded in order!
            If rowsArr(intCount) = "START" Then
                blnStart = True     'Set the startup switch to TRUE only when START command is found in the text file
            End If
        Next            'Go to the next index

        lblMeterModel.Text = strMeterModel      'Reset and update the meter MODEL info in the form
        lblCalDate.Text = strCalDate                'Reset and update the meter CAL DATE info in the form
        intCurrentIndex = 0                     'Reset the array index counter
        ' intReadingNumber ends one past the last reading.
        intNumberOfReadings = intReadingNumber - 1

        'Update the READING NUMBER DROPDOWN LIST in the form
        If cboReadingNumber.Items.Count > 0 Then                    'Reset the READING NUMBER drop and remove all the items in the list
            cboReadingNumber.Items.Clear()
        End If
        For intIdx = 1 To intNumberOfReadings       'Load the number of readings into the dropdown list
            cboReadingNumber.Items.Add(intIdx)
        Next
        ' Setting SelectedIndex on the freshly cleared list fires
        ' cboReadingNumber_SelectedIndexChanged, which moves intCurrentIndex from 0 to 1 and shows
        ' reading 1. With no readings the list is empty and index 0 is out of range, so at least
        ' one reading must have been loaded.
        cboReadingNumber.SelectedIndex = 0                  'Set the dropdown to highlight the first item in the list

        ' By this point the event above has already set intCurrentIndex to 1, so this shows
        ' reading 1 a second time rather than the unused slot 0.
        displayReadings(intCurrentIndex)    'Load the first meter reading in the form and allow user to click the navigation buttons to review next readings

    End Sub

    'This method will load everything in the form related to specified index
    Private Sub displayReadings(ByVal intIndex As Integer)
        'First, reset the READING COUNT info - Current index and total readings
        lblReadingCount.Text = intCurrentIndex & " of " & intNumberOfReadings
        lblPassFail.Text = ""  'Reset the PASS/FAIL rating for this new set of data

        If MeterData IsNot Nothing Then

            'Its data is not marked for deleted thus load the necessary data
            If Not MeterData(intIndex).blnDelete Then

                lblReadingID.Text = MeterData(intIndex).strReadingID     'Load the reading ID
                ' lblResult must be set before lblWatts, because lblWatts_TextChanged reads
                ' lblResult to pick the watt header.
                lblResult.Text = CStr(MeterData(intIndex).dblResult)     'Load the result
                lblWatts.Text = MeterData(intIndex).strMilliWatts        'Load the milliwatts
                lblUnit.Text = MeterData(intIndex).strUnit               'Load the lblUnit
                ' The " nm" suffix is required. Assigning this label fires
                ' lblWavelengthMeter_TextChanged, which matches "850 nm", "1490 nm" and "1550 nm"
                ' to reload the fiber types.
                lblWavelengthMeter.Text = MeterData(intIndex).strWavelength & " nm"        'Load the wavelength
                lblReadingTime.Text = MeterData(intIndex).strTime        'Load the time reading
                lblReadingDate.Text = formatMeterDate(MeterData(intIndex).strDate)       'Load the date reading
                lblFiberLength.Text = CStr(MeterData(intIndex).dblLength)       'Load the length of the fiber
                lblNumConnectors.Text = CStr(MeterData(intIndex).intNumConnector)     'Load the NUMBER of CONNECTORS
                lblNumSplices.Text = CStr(MeterData(intIndex).intNumSplice)    'Load the NUMBER of SPLICES
                txtConnType.Text = MeterData(intIndex).strConnectorType         'Load the CONNECTOR TYPE
                txtFiberType.Text = MeterData(intIndex).strFiberType          'Load the FIBER TYPE
                txtFiberDetail.Text = MeterData(intIndex).strFiberDetail       'Load the FIBER detail
                txtUserFiberID.Text = MeterData(intIndex).strUserFiberID         'Load the USER FIBER ID

                lblPassFail.Text = MeterData(intIndex).strPassFail     'Load the PASS/FAIL rating

                lblAllowableLoss.Text = MeterData(intIndex).strAllowableLoss             'Load the ALLOWABLE LOSS value if it was calculated or simple N/A
                lblOverhead.Text = MeterData(intIndex).strOverheadMargin          'Load the overhead margin value if it was calculated or simple N/A

                btnDelete.Text = "DELETE"           'Set the DELETE button caption as DELETE
                lblDeleted.Visible = False          'Hide the reminder label that the meter readings is marked for deleted
                gbxUserParameters.Enabled = True     'Enable and unfreeze the USER PARAMETERS group box

                'Check and determine the appropriate label text in the GB ANALYSIS TEST RESULTS upon unit and result value
                If lblUnit.Text = "dBm" Then
                    ' dBm readings have no loss budget. Pass/fail for them is set by hand through
                    ' the SET button.
                    lblWavelengthTest.Text = "N/A"               'Set N/A for wavelength
                    lblActualReading.Text = "N/A"                'Set N/A for meter reading
                    lblAllowableLoss.Text = "N/A"                'Set N/A for allowable reading
                    lblOverhead.Text = "N/A"                     'Set N/A for overhead reading

                    btnPassFail.Visible = True                   'Allow button PASS/FAIL reading to be visible

                Else
                    'Do additional check if result of 'dB' is numeric before displaying the results in the group box panel
                    If MeterData(intIndex).dblResult < 0 And IsNumeric(MeterData(intIndex).dblResult) Then
                        ' A Double always passes IsNumeric, so only the sign decides here. Zero or
                        ' positive dB results show ERROR.
                        lblWavelengthTest.Text = lblWavelengthMeter.Text                  'Load the wavelength
                        lblActualReading.Text = CStr(MeterData(intIndex).dblResult) & " dB"             'Load the result
                    Else
                        lblWavelengthTest.Text = lblWavelengthMeter.Text                  'Load the wavelength
                        lblActualReading.Text = "ERROR"                                   'Flag the result as an error

                        lblPassFail.Text = "N/A"            'Set N/A for the PASS/FAIL rating
                    End If
                End If

                'This meter data is marked to be deleted
            Else
                gbxUserParameters.Enabled = False           'Disable and freeze the USER PARAMETERS group box
                clearLabelText(gbxUserParameters)           'Clear labels within the GB USER PARAMETERS
                clearLabelText(gbxMeterReadings)            'Clear labels within the GB METER READINGS
                clearLabelText(gbxFiberTestResult)          'Clear labels within the GB ANALYSIS TEST

                txtJobID.Text = ""                              'Set the JOB ID as empty in the form
                txtUserFiberID.Text = ""                        'Reset the USER FIBER ID as empty in the form
                txtFiberType.Text = ""                          'Reset the FIBER TYPE as empty in the form
                txtConnType.Text = ""                           'Reset the CONNENCTOR TYPE as empty in the form
                txtFiberDetail.Text = ""                        'Reset the FIBER DETAIL as empty in the form

                ' The clears above blank every "lbl" label in the group, including this one and
                ' lblDeleted, so these two are written back afterwards.
                lblReadingID.Text = MeterData(intIndex).strReadingID     'Load the reading ID
                lblDeleted.Visible = True       'Allow label text to be visible since this meter reading is marked DELETED
                lblDeleted.Text = "READING DELETED"                        'Set the reminder message label that this is meter readings is DELETED

                btnDelete.Text = "Undo DELETE"                             'Set the caption of the delete button UNDO DELETE

                ' With True this shows N/A for pass/fail and "0" for the results. The record keeps
                ' its allowable loss and overhead margin for an undo.
                calcualteTestResults(True)               'Note sure if this is still needed. Since by default is set to TRUE all values will be N/A due to DELETED
            End If

            'Check the JOB ID data prior to loading it in the form
            Dim strJobID As String = MeterData(intIndex).strJobID
            ' An empty stored job ID leaves the text box as it was, so the previous reading's job
            ' ID stays visible and is saved to this reading on Apply.
            If strJobID <> "" Then
                txtJobID.Text = MeterData(intIndex).strJobID
            End If
            lblMeterModel.Text = strMeterModel                  'Reset and update the meter MODEL info in the form
            lblCalDate.Text = strCalDate                        'Reset and update the meter CAL DATE info in the form

        End If
    End Sub

    'Format the date provided by the meter and convert it to more user friendly format
    Private Function formatMeterDate(ByVal strDate As String)

        Dim intDay As Integer           'Declare a variable to hold the DAY value
        ' The meter date is three letters for the month, then two digits for the day and two for
        ' the year once the dots are removed. It must have at least 7 characters or Substring
        ' throws.
        strDate = strDate.Replace(".", "")          'Remove any dots characters in the string entry. The date looks like this... DEC.00.00
        'Parse or split each text to get the month, day and year to be displayed
        Dim strMonth As String = strDate.Substring(0, 3).ToUpper()       'Parse the first 3 characters and convert it to uppercase character
        intDay = strDate.Substring(3, 2)                'Parse the next 2 characters and save it to the DAY variable
        Dim strYear As String = strDate.Substring(5, 2)  'Parse the last 2 characters and save it for YEAR variable

        ' Format it like this... MONTH DAY, YEAR e.g. APR 20, 2010
        strDate = strMonth & " " & intDay.ToString & ", 20" & strYear

        'Stop everything and return the string for the date
        Return strDate

    End Function

    'This is a button event. Every time this button is clicked the form will provide the data for previous reading numbers
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click

        'Check the number of records and decrement the count of array index. Must end on READING NUMBER '1' and no less than a number 1
        If intCurrentIndex > 1 Then

            'Decrement the currentIndex first
            intCurrentIndex = intCurrentIndex - 1

            'Then update the reading number dropdown and reset it to current index which already have been decremented
            cboReadingNumber.Text = CStr(intCurrentIndex)

            ' Setting cboReadingNumber.Text above selects that item and fires its
            ' SelectedIndexChanged, which already showed this reading. This call shows it again.
            displayReadings(intCurrentIndex)           'Load everything in the form related to meter reading

        End If
    End Sub

    'Responsible for loading everything in the form related to meter reading available for the NEXT meter readings
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        'Check the index of available reading and the array indexes. Must not be equal to the total number of readings 
        If intCurrentIndex <> intNumberOfReadings Then

            intCurrentIndex = intCurrentIndex + 1         'Increment the array index counter

            'Then update the reading number dropdown and reset it to current index which already have been incremented
            cboReadingNumber.Text = CStr(intCurrentIndex)

            ' As in btnPrevious_Click, the combo Text change has already displayed this reading
            ' once.
            displayReadings(intCurrentIndex)         'Load everything related to meter readings

        End If

    End Sub

    'This method is triggered when the selection on dropdown number of readings has been changed by the user
    Private Sub cboReadingNumber_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboReadingNumber.SelectedIndexChanged
        ' The items are the integers 1..intNumberOfReadings, so the selected item is the MeterData
        ' index itself.
        Dim intSelectedIndex As Integer = CInt(cboReadingNumber.SelectedItem)               'Assign the selected item into variable

        intCurrentIndex = intSelectedIndex      'Set the current array index number same as SELECTED NUMBER from dropdown
        displayReadings(intCurrentIndex)            'Load everything related to meter readings

    End Sub

    'Apply user input specified in the form for the current displayed meter reading
    Private Sub btnApplyParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyParameters.Click
        setFiberParameters(intCurrentIndex)
    End Sub

    'This method is responsible for setting the fiber parameters according to what user inputs from the form
    Private Sub setFiberParameters(ByVal intIndex As Integer)

        'Make sure meter data is not null
        If MeterData IsNot Nothing Then

            'Set the fiber TYPE information
            Dim strFiber As String

            'Validate if user has selected an item in the dropdown since the user can also opt to SET button 
            If cboFiberType.SelectedItem <> "Choose" Then
                strFiber = Trim(txtFiberType.Text)       'Get the values of labels and assign to the variable 

                'Final check and ensure that variable is indeed not empty before setting the fiber info
                If strFiber <> "" Then
                    'User chose to apply this to all fiber type
                    If chkSetAllFiberType.CheckState() = CheckState.Checked Then

                        'Iterate through all the array index and set the fiber type
                        For intCount As Integer = 0 To MeterData.Length() - 1
                            ' The loop also covers slot 0 and deleted readings. Only the type name
                            ' is copied: blnFiberSet and the results of the other readings are
                            ' left as they were.
                            MeterData(intCount).strFiberType = strFiber
                        Next
                        chkSetAllFiberType.CheckState = CheckState.Unchecked                'Reset the check box indicating user opts to set all fiber type
                    Else
                        MeterData(intIndex).strFiberType = strFiber     'Set the fiber type for specified index
                    End If

                End If

                'Reset the selection on dropbox to "Choose"
                cboFiberType.SelectedIndex = 0

            End If

            'Set the fiber ATTENUATION information. Only when WAVELENGTH is for 'dB' unit
            If MeterData(intIndex).strUnit = "dB" Then
                ' The calculation takes the rate of this reading's stored fiber type. Results are
                ' filled in only when this reading's blnFiberSet is True.
                calcualteTestResults(False)     'Do the calculation for global variables
            End If

            ' Here and for the other fields, a blank entry keeps the stored value, so Apply never
            ' clears a field.
            Dim strFiberDetail As String = Trim(txtFiberDetail.Text)      'Get the value of the label assign it to a temp variable
            If strFiberDetail <> "" Then
                MeterData(intIndex).strFiberDetail = strFiberDetail     'Final check to ensure not empty before setting fiber detail
            End If

            'Set the CONNECTOR TYPE information

            'Validate that a selection is made prior to setting any value for the label
            If cboConnectorType.SelectedItem <> "Choose" Then
                ' When "Other" is still selected this is the user's typed text. Otherwise it is
                ' the item copied in by cboConnectorType_SelectedIndexChanged.
                Dim strConnType As String = Trim(txtConnType.Text) ' Get the values of labels and assign to the variable

                'Final check and ensure that variable is indeed not empty before setting the fiber info
                If strConnType <> "" Then
                    MeterData(intIndex).strConnectorType = strConnType
                End If

                'Reset the selection on dropbox to "Choose"
                cboConnectorType.SelectedIndex = 0
            End If

            'Set the USER FIBER ID
            Dim strUserFiberID As String = Trim(txtUserFiberID.Text)      'Get the value from textbox

            'Only assign this value if entered a valid value for specified fiber ID number.
            If strUserFiberID <> "" Then
                MeterData(intIndex).strUserFiberID = strUserFiberID
            End If
            'Set the JOB ID
            Dim strJobID As String = Trim(txtJobID.Text)   'Get the values from the textbox

            'Only assign this value if entered a valid value for specified job ID
            If strJobID <> "" Then
                MeterData(intIndex).strJobID = strJobID
            End If

            'Set the boolean value indicating some changes has been applied
            blnChanged = True
        End If

    End Sub

    'Indicate if form has been changed or no changes are applied to it
    Public Function getChangesMade()
        ' blnChanged is only ever set True, by setFiberParameters.
        Return blnChanged
    End Function

    'Load meter information from the saved data onto this form
    Public Sub loadSavedFiberReadings(ByVal strFileName As String)

        ' Starts at 1 so slot 0 stays empty, matching loadMeterData.
        Dim intCount As Integer = 1     'Init the array index count to 1

        'Open and read a text file containing the meter information data
        Dim strLine As String = ""                 'Init to empty to declare it as string variable. String used to hold data read from file
        ' The file is read whole first, so it is not left open when a line below fails to load.
        Dim reader As IO.StreamReader = New IO.StreamReader(New IO.MemoryStream(IO.File.ReadAllBytes(strFileName)))        'Create a new object and give it a text file to read

        'Begin reading the text file
        Do While strLine IsNot Nothing
            ' ReadLine returns Nothing at end of file, which ends this loop and the ":START" loop
            ' below. The ":END" loop then splits Nothing into one field and throws on the next
            ' index, so a file without an anchor fails to load instead of hanging.
            strLine = reader.ReadLine    'Read a line each time and assign the text data to a variable

            'If command is ":LOAD" then proceed to read the meter model data, the last time calibrated in the form
            If strLine = ":LOAD" Then
                Exit Do             'Exit this loop since we found the word ":LOAD"
            End If
        Loop

        'At this point the text reader has encountered ":LOAD"
        strMeterModel = reader.ReadLine             '2nd line of text displays the Meter model 
        ' The cal date was saved from lblCalDate as already formatted text, so it is not reparsed.
        strCalDate = reader.ReadLine                    '3rd line of text displays the date meter last calibrated 
        txtTestedBy.Text = reader.ReadLine          '4th line of text displays the name of the user that test the fiber

        'Set the unit of measure for label keeping length
        If strMeterModel = "SYRINEX OM220A" Then
            Label20.Text = "Fiber Length (km):"
            strUnitOfMeasure = "km"
        Else
            Label20.Text = "Fiber Length (meter):"
            strUnitOfMeasure = "meter"
        End If

        Dim strDataArr() As String = Nothing            'Init to NOTHING to declare this a string variable

        'Begin the loop until we find the word ":START". Anything below ":START" will be meter readings
        Do While strLine IsNot Nothing
            strLine = reader.ReadLine    'Read the next string line each time and check its value

            'Found the specified anchor word ":START" continue with the iteration below
            If strLine = ":START" Then
                Exit Do             'Exit this loop since we found the word that we need
            End If
        Loop

        Erase MeterData     'Erase and initialize the array to empty

        'Begin the loop to iterate until ":END" which indicates the end of the meter reading data
        Do While True

            strLine = reader.ReadLine    'Read the next string line each time and check its value
            'Found the specified word ":END" so stop reading
            If strLine = ":END" Then
                Exit Do             'Exit this loop since we found the word that we need
            End If
            'Populate array with meter data
            strDataArr = Split(strLine, "^")               'Split the text and assign each value in the array
            ' Every line up to ":END" must hold 19 "^"-separated fields in saveReadings order. A
            ' blank line has one field and indexing it throws.
            ReDim Preserve MeterData(intCount)      'Increment the array index by 1

            MeterData(intCount).strReadingID = strDataArr(0)
            ' Numbers are read with CDbl/CInt in the current culture, matching how saveReadings
            ' wrote them.
            MeterData(intCount).dblResult = CDbl(strDataArr(1))
            MeterData(intCount).strUnit = strDataArr(2)
            MeterData(intCount).strWavelength = strDataArr(3)
            MeterData(intCount).strTime = strDataArr(4)
            MeterData(intCount).strDate = strDataArr(5)
            MeterData(intCount).intNumConnector = CInt(strDataArr(6))
            MeterData(intCount).intNumSplice = CInt(strDataArr(7))
            MeterData(intCount).dblLength = CDbl(strDataArr(8))
            MeterData(intCount).strConnectorType = strDataArr(9)
            MeterData(intCount).strFiberType = strDataArr(10)
            MeterData(intCount).strUserFiberID = strDataArr(11)
            MeterData(intCount).strJobID = strDataArr(12)
            MeterData(intCount).strPassFail = strDataArr(13)
            MeterData(intCount).strMilliWatts = strDataArr(14)
            MeterData(intCount).strAllowableLoss = strDataArr(15)
            MeterData(intCount).strOverheadMargin = strDataArr(16)
            ' CBool reads back the "True"/"False" text that saveReadings writes.
            MeterData(intCount).blnFiberSet = CBool(strDataArr(17))
            MeterData(intCount).strFiberDetail = strDataArr(18)

            intCount += 1       'Keep incrementing until the end of element and then exit the loop!
        Loop

        reader.Close()      'Close the reader once all readings are loaded

        lblMeterModel.Text = strMeterModel      'Reset and update the meter MODEL info in the form
        lblCalDate.Text = strCalDate                        'Reset and update the meter CAL DATE info in the form
        intCurrentIndex = 0                         'Reset the array index counter
        ' intCount ends one past the last record loaded.
        intNumberOfReadings = intCount - 1      'Reset the total number of readings

        'Update the READING NUMBER DROPDOWN LIST in the form
        If cboReadingNumber.Items.Count > 0 Then        'Reset the READING NUMBER drop and remove all the items in the list
            cboReadingNumber.Items.Clear()
        End If
        For intIdx As Integer = 1 To intNumberOfReadings      'Load the number of readings into the dropdown list
            cboReadingNumber.Items.Add(intIdx)
        Next
        ' As in loadMeterData, this fires the reading-number handler, so reading 1 is shown. A file
        ' saved with every reading deleted has none, and its list stays empty.
        If intNumberOfReadings > 0 Then cboReadingNumber.SelectedIndex = 0 'Set the dropdown to highlight the first item in the list

        displayReadings(intCurrentIndex)                                'Load the first meter reading in the form and allow user to click the navigation buttons to review next readings

    End Sub

    'This method will save the meter readings and user data. Its return value should be only string
    Public Function saveReadings()
        Dim strData As String = ""

        'Do a validation check if we have any meter readings
        If MeterData IsNot Nothing Then

            'Concat some information necessary for reporting. This is unecessary but its good to have feedback message
            strData &= "--->> THIS FILE IS USED BY THE NORTHWIND OPTICS METER APPLICATION <<---" & vbCrLf
            strData &= "THE BELOW IS VERY IMPORTANT IN REGARDS TO THE APPLICATION LOADING FILE." & vbCrLf & vbCrLf
            strData &= "DO NOT MODIFY THIS FILE BY ADDING ANY BLANK LINES BETWEEN :LOAD AND :END !!" & vbCrLf & vbCrLf

            'Concat the data into string
            strData &= ":LOAD" & vbCrLf                 'Add anchor word indicating that content below has the meter data
            strData &= lblMeterModel.Text & vbCrLf              'Add meter model information
            strData &= lblCalDate.Text & vbCrLf                 'Add date last calibrated information
            strData &= txtTestedBy.Text & vbCrLf                'Add tested by information
            strData &= ":START" & vbCrLf                'Add anchor word indicating that content below this word is the meter reading data

            'Define a char which will serve as a delimited token
            Static chrDelimiter As Char = "^"c

            'Iterate array indexes and concat each in specific order to follow reporting priority
            Dim intCount As Integer

            'Begin the loop for meter readings
            For intCount = 1 To MeterData.Length() - 1
                'Add meter readings and ignore if it is marked for deleted
                If Not MeterData(intCount).blnDelete Then
                    ' Deleted readings are skipped and blnDelete is not written, so a reload
                    ' renumbers the remaining readings. The field order below must match the
                    ' indexes 0..18 in loadSavedFiberReadings.
                    strData &= MeterData(intCount).strReadingID & chrDelimiter      'Add reading ID
                    ' Numbers are written with the current culture's default conversion.
                    strData &= MeterData(intCount).dblResult & chrDelimiter     'Add result
                    strData &= MeterData(intCount).strUnit & chrDelimiter       'Add unit
                    strData &= MeterData(intCount).strWavelength & chrDelimiter     'Add wavelength
                    strData &= MeterData(intCount).strTime & chrDelimiter       'Add time
                    strData &= MeterData(intCount).strDate & chrDelimiter       'Add date
                    strData &= MeterData(intCount).intNumConnector & chrDelimiter   'Add number of connector
                    strData &= MeterData(intCount).intNumSplice & chrDelimiter      'Add number of splices
                    strData &= MeterData(intCount).dblLength & chrDelimiter         'Add length
                    strData &= MeterData(intCount).strConnectorType & chrDelimiter  'Add connector type
                    strData &= MeterData(intCount).strFiberType & chrDelimiter      'Add fiber type
                    strData &= MeterData(intCount).strUserFiberID & chrDelimiter    'Add user fiber ID
                    strData &= MeterData(intCount).strJobID & chrDelimiter          'Add JOB ID
                    strData &= MeterData(intCount).strPassFail & chrDelimiter       'Add PASS/FAIL
                    strData &= MeterData(intCount).strMilliWatts & chrDelimiter     'Add milliwatts
                    strData &= MeterData(intCount).strAllowableLoss & chrDelimiter  'Add allowable loss
                    strData &= MeterData(intCount).strOverheadMargin & chrDelimiter 'Add overhead margin
                    strData &= MeterData(intCount).blnFiberSet & chrDelimiter       'Add boolean value for FIBER SET
                    ' The last field ends the line with CrLf, which ReadLine splits on when
                    ' reloading.
                    strData &= MeterData(intCount).strFiberDetail & vbCrLf      'Add fiber detail and newline character since this fiber data is completed - For identification purpose
                End If
            Next

            strData &= ":END"       'Add anchor word indicating that meter reading data must stop at this string well
        Else
            ' Callers get the literal "EMPTY" instead of file text when nothing is loaded.
            strData = "EMPTY"
        End If

        Return strData
    End Function

    ''' <summary>
    ''' Each of these combos works as a pop-up. It is hidden again when its list closes or it loses
    ''' focus.
    ''' </summary>
    Private Sub cboConnectorType_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboConnectorType.DropDownClosed
        cboConnectorType.Visible = False
    End Sub

    Private Sub cboConnectorType_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboConnectorType.LostFocus
        cboConnectorType.Visible = False
    End Sub

    Private Sub cboConnectorType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboConnectorType.SelectedIndexChanged
        'Check if cboConnectorType equals to Other then
        If cboConnectorType.SelectedItem = "Other" Then
            'Since the textbox is readonly we have to make this one write when user select Other
            txtConnType.ReadOnly = False
            ' "Other" makes the text box editable for a typed value. Picking any other item locks
            ' it again.
            txtConnType.Focus()
        Else
            'Keep textbox read only
            txtConnType.ReadOnly = True
            ' "Choose" leaves the text alone, so resetting the combo after Apply or SET keeps the
            ' shown value.
            If Not cboConnectorType.SelectedItem = "Choose" Then
                txtConnType.Text = cboConnectorType.SelectedItem
            End If
        End If
    End Sub

    'Do the main conversion of the readings based on the length of fiber and type of fiber
    Private Sub calcualteTestResults(ByVal blnDeleted As Boolean)
        ' This hides any out-of-range notice left from the previous reading.
        lblOutOfRange.Visible = False

        ' These "0" strings are what gets shown, and stored in the record unless it is deleted,
        ' when nothing below replaces them. That happens for deleted readings, out-of-range
        ' readings, and dB readings whose fiber type is not set.
        Dim wavelengthTestVal As String = "0"
        Dim actualReadVal As String = "0"
        Dim allowableLossVal As String = "0"
        Dim overheadMarginVal As String = "0"
        If Not blnDeleted Then
            Dim dblResult As Double = MeterData(intCurrentIndex).dblResult
            ' A result of exactly zero is reported as METER OUT OF RANGE. The loader stores 0 for
            ' any result text that is not numeric, so unparsable readings land here as well.
            If Not dblResult = 0 Then
                'if the units are dBm then set the variable to N/A
                If MeterData(intCurrentIndex).strUnit = "dBm" Then
                    wavelengthTestVal = "N/A"
                    actualReadVal = "N/A"
                    allowableLossVal = "N/A"
                    overheadMarginVal = "N/A"
                    btnPassFail.Visible = True

                    'if the units are in dB then do the calculation
                ElseIf MeterData(intCurrentIndex).strUnit = "dB" Then
                    'all text must not be equale to zero and is only numeric PLUS in order to do the calculation the result must be negative. NEGATIVE DECIBEL!!
                    If dblResult < 0 And IsNumeric(dblResult) Then
                        wavelengthTestVal = MeterData(intCurrentIndex).strWavelength & " nm"  'Set the WAVELENGTH so that :MAINDISPLAY can grab these info and use it as title in the page
                        actualReadVal = MeterData(intCurrentIndex).dblResult & " dB"    'Grab the actual meter readings

                        'Calculate and assign values to the fields only when fiber has been set
                        If MeterData(intCurrentIndex).blnFiberSet = True Then
                            ' Allowable loss = 0.75 dB per connector + 0.3 dB per splice + length
                            ' x dB-per-km. For example, 2 connectors, 1 splice and 2 km at 3.5
                            ' dB/km give 1.5 + 0.3 + 7.0 = 8.8 dB. No rounding is applied, so the
                            ' text may carry long float tails.
                            Dim maxConnectors As Double = 0.75 * (MeterData(intCurrentIndex).intNumConnector)  '.75dB conn loss max
                            Dim maxSplices As Double = 0.3 * (MeterData(intCurrentIndex).intNumSplice)   '.3dB splice loss max
                            dblFiberAttenuation = setFiberType(MeterData(intCurrentIndex).strFiberType)   'Rate of this reading's own fiber type
                            Dim dblMaxFiberAttenuation As Double = (MeterData(intCurrentIndex).dblLength * dblFiberAttenuation) 'Fiber attenuation over the whole length
                            'Multiply by .001 since meter 2200 is meter units not km
                            If Not strMeterModel = "SYRINEX OM220A" Then
                                ' Every model except the single km model string reports length in
                                ' meters, so 0.001 turns meters into km for the per-km
                                ' attenuation.
                                dblMaxFiberAttenuation = (MeterData(intCurrentIndex).dblLength * 0.001 * dblFiberAttenuation)
                            End If
                            Dim allowableLoss As Double = maxConnectors + maxSplices + dblMaxFiberAttenuation
                            allowableLossVal = allowableLoss & " dB"
                            ' The margin is the reading plus the allowance. With the numbers
                            ' above, a -5.2 dB reading gives -5.2 + 8.8 = 3.6 dB.
                            Dim overheadMargin As Double = dblResult + allowableLoss
                            overheadMarginVal = overheadMargin & " dB"

                            'Evaluate if Result value is less than allowable loss then PASS otherwise FAIL. Remove the negative (-) sign from dblResult
                            Dim remove_Signage As String = dblResult.ToString.Remove(0, 1)
                            Dim dblRemoveSignage As Double = CDbl(remove_Signage)
                            ' The test is strict, so a loss exactly equal to the allowance is
                            ' FAIL. A FAIL replaces the margin with N/A.
                            If dblRemoveSignage < allowableLoss Then
                                lblPassFail.Text = "PASS"
                            Else
                                lblPassFail.Text = "FAIL"
                                overheadMarginVal = "N/A"
                            End If
                            'Assign the result into the array. This is what is use to print the report later on
                            MeterData(intCurrentIndex).strPassFail = lblPassFail.Text
                        End If
                    Else            'Not numeric or less than zero! Indicating to fail or produce ERROR value
                        wavelengthTestVal = MeterData(intCurrentIndex).strWavelength & " nm"          'Set the WAVELENGTH so that :MAINDISPLAY can grab these info and use it as title in the page
                        actualReadVal = "ERROR"
                        lblPassFail.Text = "N/A"
                    End If
                End If
                'Wavelength is for 650 nm which is used for calibration no PASS/Fail label will be displayed in the form. It will return N/A
                If MeterData(intCurrentIndex).strWavelength = "650" Or MeterData(intCurrentIndex).strWavelength = "665" Or MeterData(intCurrentIndex).strWavelength = "790" Then
                    ' This runs after the unit branch and overrides its values for these
                    ' wavelengths whatever the unit. It also locks the fiber-type SET button.
                    wavelengthTestVal = "N/A"
                    actualReadVal = "N/A"
                    allowableLossVal = "N/A"
                    overheadMarginVal = "N/A"
                    btnPassFail.Visible = True
                    btnFiberType.Enabled = False
                    ' This changes only the text box. The record's fiber type changes only if
                    ' Apply is pressed afterwards.
                    txtFiberType.Text = "POF"
                Else
                    btnFiberType.Enabled = True
                End If
            Else
                ' The zero-result case leaves every value at "0".
                lblOutOfRange.Top = 160
                lblOutOfRange.Text = "METER OUT OF RANGE"
                lblOutOfRange.Visible = True
            End If
        Else
            ' Only pass/fail is set here, so the displayed values keep the "0" defaults and the
            ' record keeps its own.
            lblPassFail.Text = "N/A"
        End If
        'Set the value of the labels
        lblWavelengthTest.Text = wavelengthTestVal
        lblActualReading.Text = actualReadVal
        lblAllowableLoss.Text = allowableLossVal
        ' The record is written on every call but the deleted case, which keeps the stored loss
        ' and margin for an undo.
        If Not blnDeleted Then MeterData(intCurrentIndex).strAllowableLoss = allowableLossVal
        lblOverhead.Text = overheadMarginVal
        If Not blnDeleted Then MeterData(intCurrentIndex).strOverheadMargin = overheadMarginVal

    End Sub

    Private Sub cboFiberType_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFiberType.DropDownClosed
        cboFiberType.Visible = False
    End Sub

    Private Sub cboFiberType_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFiberType.LostFocus
        cboFiberType.Visible = False
    End Sub

    Private Sub cboFiberType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFiberType.SelectedIndexChanged
        'Check if cboFiberType equals to Other then
        If cboFiberType.SelectedItem = "Other" Then
            'Since the textbox is readonly we have to make this one write when user select Other
            txtFiberType.ReadOnly = False
            txtFiberType.Focus()
        Else
            'Keep textbox read only
            txtFiberType.ReadOnly = True
            If Not cboFiberType.SelectedItem = "Choose" Then
                txtFiberType.Text = cboFiberType.SelectedItem

                'When selected item is not "Other" then setFiberType() so it can be prepare to compute later on
                Dim strFiberType As String = cboFiberType.SelectedItem
                ' This also sets the current reading's blnFiberSet, before Apply is pressed.
                dblFiberAttenuation = setFiberType(strFiberType)
            End If
        End If

    End Sub

    'Set the fiber type attenuation per km or meter base on the fiber type selected in the form
    Private Function setFiberType(ByVal strType As String)
        Dim dblAttenuation As Double = 0
        ' 850 is tested first, so every fiber type at 850 nm gets 3.5 dB/km.
        If MeterData(intCurrentIndex).strWavelength = "850" Then
            dblAttenuation = 3.5
        ElseIf (strType = "MM - 62.5um" Or strType = "MM - 50um") And (MeterData(intCurrentIndex).strWavelength = "1300" Or MeterData(intCurrentIndex).strWavelength = "1310") Then
            dblAttenuation = 1.5
        ElseIf strType = "SM - Outdoor" Then
            dblAttenuation = 0.5
        ElseIf strType = "SM - Indoor" Then
            dblAttenuation = 1
        End If
        ' The reading is marked set even when 0 was returned, so results are then computed with no
        ' fiber attenuation.
        MeterData(intCurrentIndex).blnFiberSet = True
        Return dblAttenuation

    End Function

    'This function will parse the input depending on the printing data. This will used by the print methods
    Public Function getJobID()
        ' This is the text box value, which can differ from the job ID stored in the current
        ' record.
        Dim strJobID As String = Trim(txtJobID.Text)
        Return strJobID
    End Function

    Public Function printUserInformation()
        Dim INFO_DATA As String = ""

        ' The date is split as month/day/year with "/" separators, whatever the machine's short
        ' date is.
        Dim tmpDate As Date = Today
        Dim dateArr() As String = Split(tmpDate.ToString("M/d/yyyy", Globalization.CultureInfo.InvariantCulture), "/")
        Dim intMonth As Integer = dateArr(0)            'Month number of the current date
        Dim strMonth As String = monthArray(intMonth - 1) 'Month abbreviation taken from monthArray
        Dim finalDate As String = strMonth & " " & dateArr(1) & ", " & dateArr(2)

        'RESET the data
        INFO_DATA = ""

        INFO_DATA = "Company Name:                 " & vbTab & lblCompany.Text & vbCrLf
        INFO_DATA &= "Telephone:                   " & vbTab & vbTab & lblPhone.Text & vbCrLf
        INFO_DATA &= "Test By:                     " & vbTab & vbTab & Trim(txtTestedBy.Text) & vbCrLf
        INFO_DATA &= "Report Date:                 " & vbTab & vbTab & finalDate & vbCrLf
        INFO_DATA &= "Meter Model:                 " & vbTab & vbTab & strMeterModel & vbCrLf
        INFO_DATA &= "Calibration Date:            " & vbTab & vbTab & strCalDate

        Return INFO_DATA
    End Function

    'Handle the printing of fiber parameters
    Public Function printFiberParameters()
        Dim FIBER_DATA As String = ""
        Dim intIndex As Integer = intCurrentIndex
        Dim lengthLabelModel As String = "Fiber Length (in Kilometer):"
        If Not strMeterModel = "SYRINEX OM220A" Then
            ' The meter label is shorter, so the extra tab keeps the value column aligned.
            lengthLabelModel = "Fiber Length (in Meter):" & vbTab 'only meter has extra tab
        End If

        If MeterData IsNot Nothing Then

            FIBER_DATA &= lengthLabelModel & vbTab & MeterData(intIndex).dblLength & vbCrLf
            FIBER_DATA &= "Number of Connectors:        " & vbTab & MeterData(intIndex).intNumConnector & vbCrLf
            FIBER_DATA &= "Number of Splices:           " & vbTab & vbTab & MeterData(intIndex).intNumSplice & vbCrLf
            FIBER_DATA &= "Connector Type:              " & vbTab & vbTab & MeterData(intIndex).strConnectorType & vbCrLf
            FIBER_DATA &= "Fiber Type:                  " & vbTab & vbTab & MeterData(intIndex).strFiberType & vbCrLf
            FIBER_DATA &= "Fiber Detail:                " & vbTab & vbTab & MeterData(intIndex).strFiberDetail
        Else
            FIBER_DATA = "DATA_EMPTY"
        End If
        Return FIBER_DATA
    End Function

    'Handle the printing of meter readings on the report
    Public Function printMeterReading()
        Dim RESULT_DATA As String = ""
        Dim intIndex As Integer = intCurrentIndex
        If MeterData IsNot Nothing Then
            ' This and the other print functions read only the reading at intCurrentIndex, so each
            ' reading must be the one displayed when its report text is built.
            RESULT_DATA &= "Reading ID:                  " & vbTab & vbTab & MeterData(intIndex).strReadingID & vbCrLf
            RESULT_DATA &= "User Fiber ID:               " & vbTab & vbTab & MeterData(intIndex).strUserFiberID & vbCrLf
            RESULT_DATA &= "Result:                      " & vbTab & vbTab & CStr(MeterData(intIndex).dblResult) & vbTab & vbTab

            'Check to ensure that value is valid
            Dim strReadingDate As String
            Dim wattHeader As String = ""

            'Set the equivalent watts SYRINEX250B
            If IsNumeric(MeterData(intIndex).strMilliWatts) Then
                Dim wattValue As Double = CDbl(MeterData(intIndex).strMilliWatts)
                If wattValue > 100 Then
                    wattHeader = (wattHeaderLBL.Text & "   " & MeterData(intIndex).strMilliWatts)
                Else
                    wattHeader = (wattHeaderLBL.Text & "   " & MeterData(intIndex).strMilliWatts)
                End If
            End If

            'For dB do not assign the milliwattField
            If MeterData(intIndex).strUnit = "dB" Then
                ' dB readings carry no power value, so no watt line is printed.
                wattHeader = ""
            End If

            RESULT_DATA &= wattHeader & vbCrLf
            RESULT_DATA &= "dB/dBm:                      " & vbTab & vbTab & MeterData(intIndex).strUnit & vbCrLf
            RESULT_DATA &= "Wavelength:                  " & vbTab & vbTab & MeterData(intIndex).strWavelength & " nm" & vbCrLf
            RESULT_DATA &= "Read Time:                   " & vbTab & vbTab & MeterData(intIndex).strTime & vbCrLf
            strReadingDate = formatMeterDate(MeterData(intIndex).strDate)
            RESULT_DATA &= "Read Date:                   " & vbTab & vbTab & strReadingDate

        Else
            RESULT_DATA = "DATA_EMPTY"
        End If


        Return RESULT_DATA
    End Function

    'Handle the printing of fiber analysis test used by the report
    Public Function printTestResults()
        Dim RESULT_DATA As String = ""
        Dim intIndex As Integer = intCurrentIndex
        Dim tmpUnits As String = " dB"
        Dim tmpNM As String = " nm"
        If MeterData IsNot Nothing Then

            If MeterData(intIndex).strUnit = "dBm" Then
                ' For dBm readings the " dB" and " nm" suffixes are dropped.
                tmpUnits = ""
                tmpNM = ""
            End If
            RESULT_DATA &= "Wavelength:                  " & vbTab & vbTab & MeterData(intIndex).strWavelength & tmpNM & vbCrLf
            RESULT_DATA &= "Actual Reading:              " & vbTab & vbTab & MeterData(intIndex).dblResult & tmpUnits & vbCrLf
            RESULT_DATA &= "Allowable Loss:              " & vbTab & vbTab & MeterData(intIndex).strAllowableLoss & vbCrLf
            RESULT_DATA &= "Overhead Margin:             " & vbTab & vbTab & MeterData(intIndex).strOverheadMargin & vbCrLf & vbCrLf

            RESULT_DATA &= "Pass/Fail:                   " & vbTab & vbTab & MeterData(intIndex).strPassFail
        Else
            RESULT_DATA = "DATA_EMPTY"
        End If
        Return RESULT_DATA
    End Function

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' The button caption is set by displayReadings from blnDelete, so it is the current delete
        ' state of this reading.
        If MeterData IsNot Nothing Then
            'Mark for and remove meter data 
            If btnDelete.Text = "DELETE" Then
                'This data is purged from the list and not saved. It should be ignored!!
                MeterData(intCurrentIndex).blnDelete = True
            Else
                MeterData(intCurrentIndex).blnDelete = False
                'Reset the settings since the readings is being CONTINUED
            End If
            ' Redisplaying applies the deleted or restored layout at once.
            displayReadings(intCurrentIndex)
        End If
    End Sub

    Private Sub cboPassFail_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPassFail.DropDownClosed
        cboPassFail.Visible = False
    End Sub

    Private Sub cboPassFail_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPassFail.LostFocus
        cboPassFail.Visible = False
    End Sub

    Private Sub cboPassFail_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPassFail.SelectedIndexChanged
        If MeterData IsNot Nothing Then
            'Only set the rating when PASS or FAIL has been chosen
            If Not cboPassFail.SelectedItem = "Choose" Then

                ' This writes straight to the record, without Apply and without setting
                ' blnChanged.
                MeterData(intCurrentIndex).strPassFail = cboPassFail.SelectedItem
                lblPassFail.Text = cboPassFail.SelectedItem
            End If
        End If

    End Sub

    Private Sub btnFiberType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFiberType.Click
        'Make sure its not empty
        If MeterData IsNot Nothing Then
            'Move the FIBER TYPE in the SPOT and set it visible
            cboFiberType.SelectedIndex = 0
            ' These coordinates lay the hidden combo over txtFiberType. Resetting to "Choose"
            ' first keeps the change handler from overwriting the shown text.
            cboFiberType.Left = 121
            cboFiberType.Top = 83
            cboFiberType.Width = 108
            cboFiberType.Visible = True
            cboFiberType.Focus()
        End If
    End Sub

    Private Sub btnConnType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnType.Click
        'Make sure its not empty
        If MeterData IsNot Nothing Then
            'Move the CONNECTOR TYPE in the SPOT and set it visible
            cboConnectorType.SelectedIndex = 0
            ' The same overlay over txtConnType.
            cboConnectorType.Left = 121
            cboConnectorType.Top = 153
            cboConnectorType.Width = 108
            cboConnectorType.Visible = True
            cboConnectorType.Focus()
        End If
    End Sub

    Private Sub btnPassFail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPassFail.Click
        'Make sure its not empty
        If MeterData IsNot Nothing Then
            'Move the PASS/FAIL list in the SPOT and set it visible
            cboPassFail.SelectedIndex = 0
            ' The overlay position for the pass/fail list.
            cboPassFail.Top = 158
            cboPassFail.Visible = True
            cboPassFail.Focus()
        End If
    End Sub

    Private Sub lblWatts_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblWatts.TextChanged, lblResult.TextChanged
        ' The header follows the same bands as the conversion in loadMeterData. For example, "-50"
        ' gives NanoWatt, "-20" gives MicroWatt, and "-3", "-10" and "+15" give MilliWatt.
        If IsNumeric(lblWatts.Text) Then
            Dim strResult As String = lblResult.Text 'Get the reading value
            'Negate it, so a level below 0 dBm is a positive number
            Dim dblResult As Double = -CDbl(strResult)
            If dblResult > 40 Then
                wattHeaderLBL.Text = "NanoWatt:"
            ElseIf dblResult > 10 Then
                wattHeaderLBL.Text = "MicroWatt:"
            Else
                wattHeaderLBL.Text = "MilliWatt:"
            End If
        End If
    End Sub

    'Stop the caret symbol in the textbox. The caret not allow to be entered since our delimited used when saving data
    Private Sub txtConnType_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtConnType.KeyPress
        ' The caret is the field delimiter in saved data, so it is blocked here and in the
        ' handlers below.
        If e.KeyChar = "^"c Then
            e.Handled = True
        End If
    End Sub

    'Stop the caret symbol in the textbox. The caret not allow to be entered since our delimited used when saving data
    Private Sub txtFiberType_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFiberType.KeyPress
        If e.KeyChar = "^"c Then
            e.Handled = True
        End If
    End Sub

    'Stop the caret symbol in the textbox. The caret not allow to be entered since our delimited used when saving data
    Private Sub txtUserFiberID_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtUserFiberID.KeyPress
        If e.KeyChar = "^"c Then
            e.Handled = True
        End If
    End Sub

    'Stop the caret symbol in the textbox. The caret not allow to be entered since our delimited used when saving data
    Private Sub txtJobID_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtJobID.KeyPress
        If e.KeyChar = "^"c Then
            e.Handled = True
        End If
    End Sub

    'Stop the caret symbol in the textbox. The caret not allow to be entered since our delimited used when saving data
    Private Sub txtTestedBy_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTestedBy.KeyPress
        If e.KeyChar = "^"c Then
            e.Handled = True
        End If
    End Sub
End Class
