<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainDisplay
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainDisplay))
        Me.gbxFiberTestResult = New System.Windows.Forms.GroupBox
        Me.lblOutOfRange = New System.Windows.Forms.Label
        Me.cboPassFail = New System.Windows.Forms.ComboBox
        Me.btnPassFail = New System.Windows.Forms.Button
        Me.lblActualReading = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.lblPassFail = New System.Windows.Forms.Label
        Me.lblOverhead = New System.Windows.Forms.Label
        Me.lblAllowableLoss = New System.Windows.Forms.Label
        Me.lblWavelengthTest = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.gbxUserParameters = New System.Windows.Forms.GroupBox
        Me.txtUserFiberID = New System.Windows.Forms.TextBox
        Me.txtFiberDetail = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.cboFiberType = New System.Windows.Forms.ComboBox
        Me.cboConnectorType = New System.Windows.Forms.ComboBox
        Me.btnConnType = New System.Windows.Forms.Button
        Me.btnFiberType = New System.Windows.Forms.Button
        Me.btnApplyParameters = New System.Windows.Forms.Button
        Me.txtConnType = New System.Windows.Forms.TextBox
        Me.txtFiberType = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.chkSetAllFiberType = New System.Windows.Forms.CheckBox
        Me.lblNumSplices = New System.Windows.Forms.Label
        Me.lblNumConnectors = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.lblFiberLength = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.gbxUserInformation = New System.Windows.Forms.GroupBox
        Me.txtTestedBy = New System.Windows.Forms.TextBox
        Me.lblCompany = New System.Windows.Forms.Label
        Me.lblPhone = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtJobID = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.gbxMeterReadings = New System.Windows.Forms.GroupBox
        Me.lblCalDate = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.lblDeleted = New System.Windows.Forms.Label
        Me.lblWatts = New System.Windows.Forms.Label
        Me.wattHeaderLBL = New System.Windows.Forms.Label
        Me.lblReadingDate = New System.Windows.Forms.Label
        Me.lblReadingTime = New System.Windows.Forms.Label
        Me.lblWavelengthMeter = New System.Windows.Forms.Label
        Me.lblUnit = New System.Windows.Forms.Label
        Me.lblResult = New System.Windows.Forms.Label
        Me.lblReadingID = New System.Windows.Forms.Label
        Me.lblMeterModel = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnDelete = New System.Windows.Forms.Button
        Me.lblReadingCount = New System.Windows.Forms.Label
        Me.cboReadingNumber = New System.Windows.Forms.ComboBox
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.gbxMeterParameters = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.gbxFiberTestResult.SuspendLayout()
        Me.gbxUserParameters.SuspendLayout()
        Me.gbxUserInformation.SuspendLayout()
        Me.gbxMeterReadings.SuspendLayout()
        Me.gbxMeterParameters.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxFiberTestResult
        '
        Me.gbxFiberTestResult.Controls.Add(Me.lblOutOfRange)
        Me.gbxFiberTestResult.Controls.Add(Me.cboPassFail)
        Me.gbxFiberTestResult.Controls.Add(Me.btnPassFail)
        Me.gbxFiberTestResult.Controls.Add(Me.lblActualReading)
        Me.gbxFiberTestResult.Controls.Add(Me.Label28)
        Me.gbxFiberTestResult.Controls.Add(Me.lblPassFail)
        Me.gbxFiberTestResult.Controls.Add(Me.lblOverhead)
        Me.gbxFiberTestResult.Controls.Add(Me.lblAllowableLoss)
        Me.gbxFiberTestResult.Controls.Add(Me.lblWavelengthTest)
        Me.gbxFiberTestResult.Controls.Add(Me.Label22)
        Me.gbxFiberTestResult.Controls.Add(Me.Label11)
        Me.gbxFiberTestResult.Controls.Add(Me.Label12)
        Me.gbxFiberTestResult.Controls.Add(Me.Label13)
        Me.gbxFiberTestResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxFiberTestResult.Location = New System.Drawing.Point(625, 219)
        Me.gbxFiberTestResult.Name = "gbxFiberTestResult"
        Me.gbxFiberTestResult.Size = New System.Drawing.Size(269, 215)
        Me.gbxFiberTestResult.TabIndex = 3
        Me.gbxFiberTestResult.TabStop = False
        Me.gbxFiberTestResult.Text = "Fiber Analysis Results"
        '
        'lblOutOfRange
        '
        Me.lblOutOfRange.AutoSize = True
        Me.lblOutOfRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutOfRange.ForeColor = System.Drawing.Color.DarkRed
        Me.lblOutOfRange.Location = New System.Drawing.Point(92, 183)
        Me.lblOutOfRange.Name = "lblOutOfRange"
        Me.lblOutOfRange.Size = New System.Drawing.Size(105, 15)
        Me.lblOutOfRange.TabIndex = 28
        Me.lblOutOfRange.Text = "lblOutOFRange"
        Me.lblOutOfRange.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cboPassFail
        '
        Me.cboPassFail.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPassFail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPassFail.FormattingEnabled = True
        Me.cboPassFail.Items.AddRange(New Object() {"Choose", "PASS", "FAIL"})
        Me.cboPassFail.Location = New System.Drawing.Point(133, 133)
        Me.cboPassFail.Name = "cboPassFail"
        Me.cboPassFail.Size = New System.Drawing.Size(70, 23)
        Me.cboPassFail.TabIndex = 13
        Me.cboPassFail.Visible = False
        '
        'btnPassFail
        '
        Me.btnPassFail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPassFail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPassFail.Location = New System.Drawing.Point(206, 156)
        Me.btnPassFail.Name = "btnPassFail"
        Me.btnPassFail.Size = New System.Drawing.Size(43, 22)
        Me.btnPassFail.TabIndex = 0
        Me.btnPassFail.Text = "SET"
        Me.btnPassFail.UseVisualStyleBackColor = True
        '
        'lblActualReading
        '
        Me.lblActualReading.AutoSize = True
        Me.lblActualReading.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActualReading.Location = New System.Drawing.Point(129, 61)
        Me.lblActualReading.Name = "lblActualReading"
        Me.lblActualReading.Size = New System.Drawing.Size(100, 15)
        Me.lblActualReading.TabIndex = 12
        Me.lblActualReading.Text = "lblActualReading"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(22, 61)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(93, 15)
        Me.Label28.TabIndex = 11
        Me.Label28.Text = "Actual Reading:"
        '
        'lblPassFail
        '
        Me.lblPassFail.AutoSize = True
        Me.lblPassFail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassFail.Location = New System.Drawing.Point(129, 160)
        Me.lblPassFail.Name = "lblPassFail"
        Me.lblPassFail.Size = New System.Drawing.Size(67, 15)
        Me.lblPassFail.TabIndex = 10
        Me.lblPassFail.Text = "lblPassFail"
        '
        'lblOverhead
        '
        Me.lblOverhead.AutoSize = True
        Me.lblOverhead.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOverhead.Location = New System.Drawing.Point(129, 109)
        Me.lblOverhead.Name = "lblOverhead"
        Me.lblOverhead.Size = New System.Drawing.Size(73, 15)
        Me.lblOverhead.TabIndex = 9
        Me.lblOverhead.Text = "lblOverhead"
        '
        'lblAllowableLoss
        '
        Me.lblAllowableLoss.AutoSize = True
        Me.lblAllowableLoss.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAllowableLoss.Location = New System.Drawing.Point(129, 85)
        Me.lblAllowableLoss.Name = "lblAllowableLoss"
        Me.lblAllowableLoss.Size = New System.Drawing.Size(99, 15)
        Me.lblAllowableLoss.TabIndex = 8
        Me.lblAllowableLoss.Text = "lblAllowableLoss"
        '
        'lblWavelengthTest
        '
        Me.lblWavelengthTest.AutoSize = True
        Me.lblWavelengthTest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWavelengthTest.Location = New System.Drawing.Point(129, 37)
        Me.lblWavelengthTest.Name = "lblWavelengthTest"
        Me.lblWavelengthTest.Size = New System.Drawing.Size(107, 15)
        Me.lblWavelengthTest.TabIndex = 6
        Me.lblWavelengthTest.Text = "lblWavelengthTest"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(22, 160)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(60, 15)
        Me.Label22.TabIndex = 5
        Me.Label22.Text = "Pass/Fail:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(22, 109)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(105, 15)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Overhead Margin:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(22, 85)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(92, 15)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Allowable Loss:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(22, 37)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 15)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Wavelength:"
        '
        'gbxUserParameters
        '
        Me.gbxUserParameters.Controls.Add(Me.txtUserFiberID)
        Me.gbxUserParameters.Controls.Add(Me.txtFiberDetail)
        Me.gbxUserParameters.Controls.Add(Me.Label14)
        Me.gbxUserParameters.Controls.Add(Me.cboFiberType)
        Me.gbxUserParameters.Controls.Add(Me.cboConnectorType)
        Me.gbxUserParameters.Controls.Add(Me.btnConnType)
        Me.gbxUserParameters.Controls.Add(Me.btnFiberType)
        Me.gbxUserParameters.Controls.Add(Me.btnApplyParameters)
        Me.gbxUserParameters.Controls.Add(Me.txtConnType)
        Me.gbxUserParameters.Controls.Add(Me.txtFiberType)
        Me.gbxUserParameters.Controls.Add(Me.Label23)
        Me.gbxUserParameters.Controls.Add(Me.Label15)
        Me.gbxUserParameters.Controls.Add(Me.Label19)
        Me.gbxUserParameters.Controls.Add(Me.Label25)
        Me.gbxUserParameters.Controls.Add(Me.chkSetAllFiberType)
        Me.gbxUserParameters.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxUserParameters.Location = New System.Drawing.Point(7, 240)
        Me.gbxUserParameters.Name = "gbxUserParameters"
        Me.gbxUserParameters.Size = New System.Drawing.Size(349, 261)
        Me.gbxUserParameters.TabIndex = 1
        Me.gbxUserParameters.TabStop = False
        Me.gbxUserParameters.Text = "User Fiber Parameters"
        '
        'txtUserFiberID
        '
        Me.txtUserFiberID.BackColor = System.Drawing.SystemColors.Window
        Me.txtUserFiberID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserFiberID.Location = New System.Drawing.Point(122, 36)
        Me.txtUserFiberID.Name = "txtUserFiberID"
        Me.txtUserFiberID.Size = New System.Drawing.Size(178, 21)
        Me.txtUserFiberID.TabIndex = 0
        Me.txtUserFiberID.Text = "txtUserFiberID"
        '
        'txtFiberDetail
        '
        Me.txtFiberDetail.BackColor = System.Drawing.SystemColors.Window
        Me.txtFiberDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFiberDetail.Location = New System.Drawing.Point(121, 112)
        Me.txtFiberDetail.Name = "txtFiberDetail"
        Me.txtFiberDetail.Size = New System.Drawing.Size(180, 21)
        Me.txtFiberDetail.TabIndex = 3
        Me.txtFiberDetail.Text = "txtFiberDetail"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(22, 115)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(73, 15)
        Me.Label14.TabIndex = 21
        Me.Label14.Text = "Fiber Detail:"
        '
        'cboFiberType
        '
        Me.cboFiberType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFiberType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFiberType.FormattingEnabled = True
        Me.cboFiberType.Location = New System.Drawing.Point(19, 182)
        Me.cboFiberType.Name = "cboFiberType"
        Me.cboFiberType.Size = New System.Drawing.Size(31, 23)
        Me.cboFiberType.TabIndex = 3
        Me.cboFiberType.Visible = False
        '
        'cboConnectorType
        '
        Me.cboConnectorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConnectorType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboConnectorType.FormattingEnabled = True
        Me.cboConnectorType.Location = New System.Drawing.Point(18, 210)
        Me.cboConnectorType.Name = "cboConnectorType"
        Me.cboConnectorType.Size = New System.Drawing.Size(32, 23)
        Me.cboConnectorType.TabIndex = 4
        Me.cboConnectorType.Visible = False
        '
        'btnConnType
        '
        Me.btnConnType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConnType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConnType.Location = New System.Drawing.Point(234, 153)
        Me.btnConnType.Name = "btnConnType"
        Me.btnConnType.Size = New System.Drawing.Size(51, 22)
        Me.btnConnType.TabIndex = 5
        Me.btnConnType.Text = "SET"
        Me.btnConnType.UseVisualStyleBackColor = True
        '
        'btnFiberType
        '
        Me.btnFiberType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFiberType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFiberType.Location = New System.Drawing.Point(234, 83)
        Me.btnFiberType.Name = "btnFiberType"
        Me.btnFiberType.Size = New System.Drawing.Size(51, 22)
        Me.btnFiberType.TabIndex = 2
        Me.btnFiberType.Text = "SET"
        Me.btnFiberType.UseVisualStyleBackColor = True
        '
        'btnApplyParameters
        '
        Me.btnApplyParameters.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApplyParameters.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApplyParameters.Location = New System.Drawing.Point(65, 213)
        Me.btnApplyParameters.Name = "btnApplyParameters"
        Me.btnApplyParameters.Size = New System.Drawing.Size(224, 30)
        Me.btnApplyParameters.TabIndex = 6
        Me.btnApplyParameters.Text = "Apply Fiber Parameters"
        Me.btnApplyParameters.UseVisualStyleBackColor = True
        '
        'txtConnType
        '
        Me.txtConnType.BackColor = System.Drawing.SystemColors.Window
        Me.txtConnType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConnType.Location = New System.Drawing.Point(121, 154)
        Me.txtConnType.Name = "txtConnType"
        Me.txtConnType.ReadOnly = True
        Me.txtConnType.Size = New System.Drawing.Size(106, 21)
        Me.txtConnType.TabIndex = 4
        Me.txtConnType.TabStop = False
        Me.txtConnType.Text = "txtConnType"
        '
        'txtFiberType
        '
        Me.txtFiberType.BackColor = System.Drawing.SystemColors.Window
        Me.txtFiberType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFiberType.Location = New System.Drawing.Point(121, 84)
        Me.txtFiberType.Name = "txtFiberType"
        Me.txtFiberType.ReadOnly = True
        Me.txtFiberType.Size = New System.Drawing.Size(106, 21)
        Me.txtFiberType.TabIndex = 1
        Me.txtFiberType.TabStop = False
        Me.txtFiberType.Text = "txtFiberType"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(22, 39)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(82, 15)
        Me.Label23.TabIndex = 17
        Me.Label23.Text = "User Fiber ID:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(22, 157)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(95, 15)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Connector Type:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(22, 87)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(67, 15)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "Fiber Type:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label25.Location = New System.Drawing.Point(63, 179)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(244, 15)
        Me.Label25.TabIndex = 20
        Me.Label25.Text = "(Choose Other to enter own Connector type)"
        '
        'chkSetAllFiberType
        '
        Me.chkSetAllFiberType.AutoSize = True
        Me.chkSetAllFiberType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSetAllFiberType.Location = New System.Drawing.Point(291, 79)
        Me.chkSetAllFiberType.Name = "chkSetAllFiberType"
        Me.chkSetAllFiberType.Size = New System.Drawing.Size(57, 30)
        Me.chkSetAllFiberType.TabIndex = 24
        Me.chkSetAllFiberType.Text = "Apply" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to ALL"
        Me.chkSetAllFiberType.UseVisualStyleBackColor = True
        Me.chkSetAllFiberType.Visible = False
        '
        'lblNumSplices
        '
        Me.lblNumSplices.AutoSize = True
        Me.lblNumSplices.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumSplices.Location = New System.Drawing.Point(157, 84)
        Me.lblNumSplices.Name = "lblNumSplices"
        Me.lblNumSplices.Size = New System.Drawing.Size(87, 15)
        Me.lblNumSplices.TabIndex = 19
        Me.lblNumSplices.Text = "lblNumSplices"
        '
        'lblNumConnectors
        '
        Me.lblNumConnectors.AutoSize = True
        Me.lblNumConnectors.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumConnectors.Location = New System.Drawing.Point(157, 60)
        Me.lblNumConnectors.Name = "lblNumConnectors"
        Me.lblNumConnectors.Size = New System.Drawing.Size(109, 15)
        Me.lblNumConnectors.TabIndex = 18
        Me.lblNumConnectors.Text = "lblNumConnectors"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(22, 84)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(111, 15)
        Me.Label24.TabIndex = 14
        Me.Label24.Text = "Number of Splices:"
        '
        'lblFiberLength
        '
        Me.lblFiberLength.AutoSize = True
        Me.lblFiberLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFiberLength.Location = New System.Drawing.Point(157, 36)
        Me.lblFiberLength.Name = "lblFiberLength"
        Me.lblFiberLength.Size = New System.Drawing.Size(86, 15)
        Me.lblFiberLength.TabIndex = 13
        Me.lblFiberLength.Text = "lblFiberLength"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(22, 36)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(107, 15)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "Fiber Length (km):"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(22, 60)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(133, 15)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "Number of Connectors:"
        '
        'gbxUserInformation
        '
        Me.gbxUserInformation.Controls.Add(Me.txtTestedBy)
        Me.gbxUserInformation.Controls.Add(Me.lblCompany)
        Me.gbxUserInformation.Controls.Add(Me.lblPhone)
        Me.gbxUserInformation.Controls.Add(Me.Label16)
        Me.gbxUserInformation.Controls.Add(Me.Label17)
        Me.gbxUserInformation.Controls.Add(Me.Label18)
        Me.gbxUserInformation.Controls.Add(Me.txtJobID)
        Me.gbxUserInformation.Controls.Add(Me.Label3)
        Me.gbxUserInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxUserInformation.Location = New System.Drawing.Point(7, 79)
        Me.gbxUserInformation.Name = "gbxUserInformation"
        Me.gbxUserInformation.Size = New System.Drawing.Size(349, 155)
        Me.gbxUserInformation.TabIndex = 0
        Me.gbxUserInformation.TabStop = False
        Me.gbxUserInformation.Text = "User Information"
        '
        'txtTestedBy
        '
        Me.txtTestedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTestedBy.Location = New System.Drawing.Point(122, 85)
        Me.txtTestedBy.Name = "txtTestedBy"
        Me.txtTestedBy.Size = New System.Drawing.Size(178, 21)
        Me.txtTestedBy.TabIndex = 0
        Me.txtTestedBy.Text = "Sam Tester"
        '
        'lblCompany
        '
        Me.lblCompany.AutoSize = True
        Me.lblCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.Location = New System.Drawing.Point(122, 31)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(72, 15)
        Me.lblCompany.TabIndex = 4
        Me.lblCompany.Text = "lblCompany"
        '
        'lblPhone
        '
        Me.lblPhone.AutoSize = True
        Me.lblPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone.Location = New System.Drawing.Point(122, 54)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(56, 15)
        Me.lblPhone.TabIndex = 5
        Me.lblPhone.Text = "lblPhone"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(22, 88)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(63, 15)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "Tested By:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(22, 31)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(99, 15)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "Company Name:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(22, 54)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(94, 15)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "Phone Number:"
        '
        'txtJobID
        '
        Me.txtJobID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtJobID.Location = New System.Drawing.Point(122, 112)
        Me.txtJobID.Name = "txtJobID"
        Me.txtJobID.Size = New System.Drawing.Size(178, 21)
        Me.txtJobID.TabIndex = 1
        Me.txtJobID.Text = "txtJobID"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(22, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Job ID:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(476, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(215, 27)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Cable Plant Reporter"
        '
        'gbxMeterReadings
        '
        Me.gbxMeterReadings.Controls.Add(Me.lblCalDate)
        Me.gbxMeterReadings.Controls.Add(Me.Label27)
        Me.gbxMeterReadings.Controls.Add(Me.lblDeleted)
        Me.gbxMeterReadings.Controls.Add(Me.lblWatts)
        Me.gbxMeterReadings.Controls.Add(Me.wattHeaderLBL)
        Me.gbxMeterReadings.Controls.Add(Me.lblReadingDate)
        Me.gbxMeterReadings.Controls.Add(Me.lblReadingTime)
        Me.gbxMeterReadings.Controls.Add(Me.lblWavelengthMeter)
        Me.gbxMeterReadings.Controls.Add(Me.lblUnit)
        Me.gbxMeterReadings.Controls.Add(Me.lblResult)
        Me.gbxMeterReadings.Controls.Add(Me.lblReadingID)
        Me.gbxMeterReadings.Controls.Add(Me.lblMeterModel)
        Me.gbxMeterReadings.Controls.Add(Me.Label10)
        Me.gbxMeterReadings.Controls.Add(Me.Label9)
        Me.gbxMeterReadings.Controls.Add(Me.Label8)
        Me.gbxMeterReadings.Controls.Add(Me.Label7)
        Me.gbxMeterReadings.Controls.Add(Me.Label6)
        Me.gbxMeterReadings.Controls.Add(Me.Label5)
        Me.gbxMeterReadings.Controls.Add(Me.Label2)
        Me.gbxMeterReadings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxMeterReadings.Location = New System.Drawing.Point(380, 79)
        Me.gbxMeterReadings.Name = "gbxMeterReadings"
        Me.gbxMeterReadings.Size = New System.Drawing.Size(221, 286)
        Me.gbxMeterReadings.TabIndex = 2
        Me.gbxMeterReadings.TabStop = False
        Me.gbxMeterReadings.Text = "Meter Readings"
        '
        'lblCalDate
        '
        Me.lblCalDate.AutoSize = True
        Me.lblCalDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalDate.Location = New System.Drawing.Point(103, 57)
        Me.lblCalDate.Name = "lblCalDate"
        Me.lblCalDate.Size = New System.Drawing.Size(64, 15)
        Me.lblCalDate.TabIndex = 29
        Me.lblCalDate.Text = "lblCalDate"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(22, 57)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(57, 15)
        Me.Label27.TabIndex = 28
        Me.Label27.Text = "Cal Date:"
        '
        'lblDeleted
        '
        Me.lblDeleted.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeleted.ForeColor = System.Drawing.Color.DarkRed
        Me.lblDeleted.Location = New System.Drawing.Point(6, 252)
        Me.lblDeleted.Name = "lblDeleted"
        Me.lblDeleted.Size = New System.Drawing.Size(209, 19)
        Me.lblDeleted.TabIndex = 27
        Me.lblDeleted.Text = "lblDeleted"
        Me.lblDeleted.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblWatts
        '
        Me.lblWatts.AutoSize = True
        Me.lblWatts.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWatts.Location = New System.Drawing.Point(103, 131)
        Me.lblWatts.Name = "lblWatts"
        Me.lblWatts.Size = New System.Drawing.Size(73, 15)
        Me.lblWatts.TabIndex = 25
        Me.lblWatts.Text = "lblMilliWatts"
        '
        'wattHeaderLBL
        '
        Me.wattHeaderLBL.AutoSize = True
        Me.wattHeaderLBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wattHeaderLBL.Location = New System.Drawing.Point(22, 131)
        Me.wattHeaderLBL.Name = "wattHeaderLBL"
        Me.wattHeaderLBL.Size = New System.Drawing.Size(63, 15)
        Me.wattHeaderLBL.TabIndex = 24
        Me.wattHeaderLBL.Text = "MilliWatts:"
        '
        'lblReadingDate
        '
        Me.lblReadingDate.AutoSize = True
        Me.lblReadingDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReadingDate.Location = New System.Drawing.Point(103, 223)
        Me.lblReadingDate.Name = "lblReadingDate"
        Me.lblReadingDate.Size = New System.Drawing.Size(93, 15)
        Me.lblReadingDate.TabIndex = 16
        Me.lblReadingDate.Text = "lblReadingDate"
        '
        'lblReadingTime
        '
        Me.lblReadingTime.AutoSize = True
        Me.lblReadingTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReadingTime.Location = New System.Drawing.Point(103, 200)
        Me.lblReadingTime.Name = "lblReadingTime"
        Me.lblReadingTime.Size = New System.Drawing.Size(95, 15)
        Me.lblReadingTime.TabIndex = 15
        Me.lblReadingTime.Text = "lblReadingTime"
        '
        'lblWavelengthMeter
        '
        Me.lblWavelengthMeter.AutoSize = True
        Me.lblWavelengthMeter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWavelengthMeter.Location = New System.Drawing.Point(103, 177)
        Me.lblWavelengthMeter.Name = "lblWavelengthMeter"
        Me.lblWavelengthMeter.Size = New System.Drawing.Size(116, 15)
        Me.lblWavelengthMeter.TabIndex = 14
        Me.lblWavelengthMeter.Text = "lblWavelengthMeter"
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnit.Location = New System.Drawing.Point(103, 154)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(42, 15)
        Me.lblUnit.TabIndex = 13
        Me.lblUnit.Text = "lblUnit"
        '
        'lblResult
        '
        Me.lblResult.AutoSize = True
        Me.lblResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResult.Location = New System.Drawing.Point(103, 108)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(55, 15)
        Me.lblResult.TabIndex = 12
        Me.lblResult.Text = "lblResult"
        '
        'lblReadingID
        '
        Me.lblReadingID.AutoSize = True
        Me.lblReadingID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReadingID.Location = New System.Drawing.Point(103, 85)
        Me.lblReadingID.Name = "lblReadingID"
        Me.lblReadingID.Size = New System.Drawing.Size(79, 15)
        Me.lblReadingID.TabIndex = 11
        Me.lblReadingID.Text = "lblReadingID"
        '
        'lblMeterModel
        '
        Me.lblMeterModel.AutoSize = True
        Me.lblMeterModel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeterModel.Location = New System.Drawing.Point(103, 34)
        Me.lblMeterModel.Name = "lblMeterModel"
        Me.lblMeterModel.Size = New System.Drawing.Size(87, 15)
        Me.lblMeterModel.TabIndex = 10
        Me.lblMeterModel.Text = "lblMeterModel"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(22, 223)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(69, 15)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Read Date:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(22, 200)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 15)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Read Time:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(22, 177)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 15)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Wavelength:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(22, 154)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 15)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "dB/dBm:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(22, 108)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 15)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Result:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(22, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 15)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Reading ID:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(22, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Meter Model:"
        '
        'btnDelete
        '
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Location = New System.Drawing.Point(47, 86)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(125, 23)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "DELETE"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'lblReadingCount
        '
        Me.lblReadingCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReadingCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReadingCount.Location = New System.Drawing.Point(47, 35)
        Me.lblReadingCount.Name = "lblReadingCount"
        Me.lblReadingCount.Size = New System.Drawing.Size(125, 20)
        Me.lblReadingCount.TabIndex = 23
        Me.lblReadingCount.Text = "lblReadingCount"
        Me.lblReadingCount.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cboReadingNumber
        '
        Me.cboReadingNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReadingNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboReadingNumber.FormattingEnabled = True
        Me.cboReadingNumber.Location = New System.Drawing.Point(85, 58)
        Me.cboReadingNumber.Name = "cboReadingNumber"
        Me.cboReadingNumber.Size = New System.Drawing.Size(50, 24)
        Me.cboReadingNumber.TabIndex = 1
        '
        'btnNext
        '
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        Me.btnNext.Location = New System.Drawing.Point(140, 59)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(37, 23)
        Me.btnNext.TabIndex = 2
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrevious.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrevious.Image = CType(resources.GetObject("btnPrevious.Image"), System.Drawing.Image)
        Me.btnPrevious.Location = New System.Drawing.Point(42, 59)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(38, 23)
        Me.btnPrevious.TabIndex = 0
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(57, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(287, 58)
        Me.Label1.TabIndex = 11
        '
        'gbxMeterParameters
        '
        Me.gbxMeterParameters.Controls.Add(Me.lblNumSplices)
        Me.gbxMeterParameters.Controls.Add(Me.Label21)
        Me.gbxMeterParameters.Controls.Add(Me.Label20)
        Me.gbxMeterParameters.Controls.Add(Me.lblNumConnectors)
        Me.gbxMeterParameters.Controls.Add(Me.lblFiberLength)
        Me.gbxMeterParameters.Controls.Add(Me.Label24)
        Me.gbxMeterParameters.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxMeterParameters.Location = New System.Drawing.Point(625, 79)
        Me.gbxMeterParameters.Name = "gbxMeterParameters"
        Me.gbxMeterParameters.Size = New System.Drawing.Size(269, 118)
        Me.gbxMeterParameters.TabIndex = 17
        Me.gbxMeterParameters.TabStop = False
        Me.gbxMeterParameters.Text = "Meter Fiber Parameters"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDelete)
        Me.GroupBox1.Controls.Add(Me.btnPrevious)
        Me.GroupBox1.Controls.Add(Me.btnNext)
        Me.GroupBox1.Controls.Add(Me.cboReadingNumber)
        Me.GroupBox1.Controls.Add(Me.lblReadingCount)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(380, 371)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(221, 130)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Reading Navigation"
        '
        'MainDisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbxMeterParameters)
        Me.Controls.Add(Me.gbxFiberTestResult)
        Me.Controls.Add(Me.gbxUserParameters)
        Me.Controls.Add(Me.gbxUserInformation)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.gbxMeterReadings)
        Me.Controls.Add(Me.Label1)
        Me.Name = "MainDisplay"
        Me.Size = New System.Drawing.Size(901, 504)
        Me.gbxFiberTestResult.ResumeLayout(False)
        Me.gbxFiberTestResult.PerformLayout()
        Me.gbxUserParameters.ResumeLayout(False)
        Me.gbxUserParameters.PerformLayout()
        Me.gbxUserInformation.ResumeLayout(False)
        Me.gbxUserInformation.PerformLayout()
        Me.gbxMeterReadings.ResumeLayout(False)
        Me.gbxMeterReadings.PerformLayout()
        Me.gbxMeterParameters.ResumeLayout(False)
        Me.gbxMeterParameters.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbxFiberTestResult As System.Windows.Forms.GroupBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents gbxUserParameters As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents gbxUserInformation As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents gbxMeterReadings As System.Windows.Forms.GroupBox
    Friend WithEvents txtJobID As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents cboConnectorType As System.Windows.Forms.ComboBox
    Friend WithEvents cboFiberType As System.Windows.Forms.ComboBox
    Friend WithEvents lblPassFail As System.Windows.Forms.Label
    Friend WithEvents lblOverhead As System.Windows.Forms.Label
    Friend WithEvents lblAllowableLoss As System.Windows.Forms.Label
    Friend WithEvents lblWavelengthTest As System.Windows.Forms.Label
    Friend WithEvents lblReadingDate As System.Windows.Forms.Label
    Friend WithEvents lblReadingTime As System.Windows.Forms.Label
    Friend WithEvents lblWavelengthMeter As System.Windows.Forms.Label
    Friend WithEvents lblUnit As System.Windows.Forms.Label
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents lblReadingID As System.Windows.Forms.Label
    Friend WithEvents lblMeterModel As System.Windows.Forms.Label
    Friend WithEvents lblFiberLength As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtTestedBy As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtConnType As System.Windows.Forms.TextBox
    Friend WithEvents txtFiberType As System.Windows.Forms.TextBox
    Friend WithEvents lblNumSplices As System.Windows.Forms.Label
    Friend WithEvents lblNumConnectors As System.Windows.Forms.Label
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents cboReadingNumber As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lblReadingCount As System.Windows.Forms.Label
    Friend WithEvents lblWatts As System.Windows.Forms.Label
    Friend WithEvents wattHeaderLBL As System.Windows.Forms.Label
    Friend WithEvents lblActualReading As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnApplyParameters As System.Windows.Forms.Button
    Friend WithEvents cboPassFail As System.Windows.Forms.ComboBox
    Friend WithEvents lblDeleted As System.Windows.Forms.Label
    Friend WithEvents gbxMeterParameters As System.Windows.Forms.GroupBox
    Friend WithEvents btnFiberType As System.Windows.Forms.Button
    Friend WithEvents btnConnType As System.Windows.Forms.Button
    Friend WithEvents btnPassFail As System.Windows.Forms.Button
    Friend WithEvents lblOutOfRange As System.Windows.Forms.Label
    Friend WithEvents txtFiberDetail As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblCalDate As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtUserFiberID As System.Windows.Forms.TextBox
    Friend WithEvents chkSetAllFiberType As System.Windows.Forms.CheckBox

End Class
