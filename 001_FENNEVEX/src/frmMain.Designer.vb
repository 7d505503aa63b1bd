<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpenFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckIfMeterIsConnectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectCOMPORTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.COM1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.COM2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.COM3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.COM4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.COM5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.COM6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UserInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDownload = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckDatabaseStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTestMode = New System.Windows.Forms.ToolStripMenuItem
        Me.MeterDataToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ChangeWavelengthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChangeModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZeroReferenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.SerialPortmeterread = New System.IO.Ports.SerialPort(Me.components)
        Me.bgWorker = New System.ComponentModel.BackgroundWorker
        Me.btnPrintReading = New System.Windows.Forms.Button
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btnPreview = New System.Windows.Forms.Button
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblLoadingGif = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MainDisplay1 = New FENNEVEX.MainDisplay
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuSetup, Me.mnuDownload, Me.mnuTestMode})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(909, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenFile, Me.mnuSaveFile, Me.mnuSaveAs, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(35, 20)
        Me.mnuFile.Text = "File"
        '
        'mnuSaveFile
        '
        Me.mnuSaveFile.Name = "mnuSaveFile"
        Me.mnuSaveFile.Size = New System.Drawing.Size(152, 22)
        Me.mnuSaveFile.Text = "Save File"
        '
        'mnuOpenFile
        '
        Me.mnuOpenFile.Name = "mnuOpenFile"
        Me.mnuOpenFile.Size = New System.Drawing.Size(152, 22)
        Me.mnuOpenFile.Text = "Open File"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(152, 22)
        Me.mnuExit.Text = "Exit"
        '
        'mnuSetup
        '
        Me.mnuSetup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckIfMeterIsConnectedToolStripMenuItem, Me.SelectCOMPORTToolStripMenuItem, Me.UserInformationToolStripMenuItem})
        Me.mnuSetup.Name = "mnuSetup"
        Me.mnuSetup.Size = New System.Drawing.Size(47, 20)
        Me.mnuSetup.Text = "Setup"
        '
        'CheckIfMeterIsConnectedToolStripMenuItem
        '
        Me.CheckIfMeterIsConnectedToolStripMenuItem.Name = "CheckIfMeterIsConnectedToolStripMenuItem"
        Me.CheckIfMeterIsConnectedToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.CheckIfMeterIsConnectedToolStripMenuItem.Text = "Check if Meter is Connected"
        '
        'SelectCOMPORTToolStripMenuItem
        '
        Me.SelectCOMPORTToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.COM1ToolStripMenuItem, Me.COM2ToolStripMenuItem, Me.COM3ToolStripMenuItem, Me.COM4ToolStripMenuItem, Me.COM5ToolStripMenuItem, Me.COM6ToolStripMenuItem})
        Me.SelectCOMPORTToolStripMenuItem.Name = "SelectCOMPORTToolStripMenuItem"
        Me.SelectCOMPORTToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.SelectCOMPORTToolStripMenuItem.Text = "Select COM PORT"
        '
        'COM1ToolStripMenuItem
        '
        Me.COM1ToolStripMenuItem.Name = "COM1ToolStripMenuItem"
        Me.COM1ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.COM1ToolStripMenuItem.Text = "COM1"
        '
        'COM2ToolStripMenuItem
        '
        Me.COM2ToolStripMenuItem.Name = "COM2ToolStripMenuItem"
        Me.COM2ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.COM2ToolStripMenuItem.Text = "COM2"
        '
        'COM3ToolStripMenuItem
        '
        Me.COM3ToolStripMenuItem.Name = "COM3ToolStripMenuItem"
        Me.COM3ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.COM3ToolStripMenuItem.Text = "COM3"
        '
        'COM4ToolStripMenuItem
        '
        Me.COM4ToolStripMenuItem.Name = "COM4ToolStripMenuItem"
        Me.COM4ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.COM4ToolStripMenuItem.Text = "COM4"
        '
        'COM5ToolStripMenuItem
        '
        Me.COM5ToolStripMenuItem.Name = "COM5ToolStripMenuItem"
        Me.COM5ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.COM5ToolStripMenuItem.Text = "COM5"
        '
        'COM6ToolStripMenuItem
        '
        Me.COM6ToolStripMenuItem.Name = "COM6ToolStripMenuItem"
        Me.COM6ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.COM6ToolStripMenuItem.Text = "COM6"
        '
        'UserInformationToolStripMenuItem
        '
        Me.UserInformationToolStripMenuItem.Name = "UserInformationToolStripMenuItem"
        Me.UserInformationToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.UserInformationToolStripMenuItem.Text = "User Information"
        '
        'mnuDownload
        '
        Me.mnuDownload.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckDatabaseStatusToolStripMenuItem, Me.DownloadDatabaseToolStripMenuItem})
        Me.mnuDownload.Name = "mnuDownload"
        Me.mnuDownload.Size = New System.Drawing.Size(92, 20)
        Me.mnuDownload.Text = "Download Data"
        '
        'CheckDatabaseStatusToolStripMenuItem
        '
        Me.CheckDatabaseStatusToolStripMenuItem.Name = "CheckDatabaseStatusToolStripMenuItem"
        Me.CheckDatabaseStatusToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.CheckDatabaseStatusToolStripMenuItem.Text = "Check Database Status"
        '
        'DownloadDatabaseToolStripMenuItem
        '
        Me.DownloadDatabaseToolStripMenuItem.Name = "DownloadDatabaseToolStripMenuItem"
        Me.DownloadDatabaseToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.DownloadDatabaseToolStripMenuItem.Text = "Download Database"
        '
        'mnuTestMode
        '
        Me.mnuTestMode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MeterDataToolStripMenuItem1, Me.ChangeWavelengthToolStripMenuItem, Me.ChangeModeToolStripMenuItem, Me.ZeroReferenceToolStripMenuItem})
        Me.mnuTestMode.Name = "mnuTestMode"
        Me.mnuTestMode.Size = New System.Drawing.Size(109, 20)
        Me.mnuTestMode.Text = "Test Mode Options"
        '
        'MeterDataToolStripMenuItem1
        '
        Me.MeterDataToolStripMenuItem1.Name = "MeterDataToolStripMenuItem1"
        Me.MeterDataToolStripMenuItem1.Size = New System.Drawing.Size(183, 22)
        Me.MeterDataToolStripMenuItem1.Text = "Meter Data"
        '
        'ChangeWavelengthToolStripMenuItem
        '
        Me.ChangeWavelengthToolStripMenuItem.Name = "ChangeWavelengthToolStripMenuItem"
        Me.ChangeWavelengthToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ChangeWavelengthToolStripMenuItem.Text = "Change Wavelength"
        '
        'ChangeModeToolStripMenuItem
        '
        Me.ChangeModeToolStripMenuItem.Name = "ChangeModeToolStripMenuItem"
        Me.ChangeModeToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ChangeModeToolStripMenuItem.Text = "Change Mode"
        '
        'ZeroReferenceToolStripMenuItem
        '
        Me.ZeroReferenceToolStripMenuItem.Name = "ZeroReferenceToolStripMenuItem"
        Me.ZeroReferenceToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ZeroReferenceToolStripMenuItem.Text = "Zero Reference"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'btnPrintReading
        '
        Me.btnPrintReading.Enabled = False
        Me.btnPrintReading.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrintReading.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.btnPrintReading.Location = New System.Drawing.Point(768, 491)
        Me.btnPrintReading.Name = "btnPrintReading"
        Me.btnPrintReading.Size = New System.Drawing.Size(110, 27)
        Me.btnPrintReading.TabIndex = 3
        Me.btnPrintReading.Text = "Print Report"
        Me.btnPrintReading.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(768, 81)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(25, 21)
        Me.RichTextBox1.TabIndex = 5
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.Visible = False
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "SYRINEX"
        Me.SaveFileDialog1.Filter = "Meter Reading files(*.SYRINEX)|*.SYRINEX"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "SYRINEX"
        Me.OpenFileDialog1.Filter = "Meter Reading files(*.SYRINEX)|*.SYRINEX"
        '
        'btnPreview
        '
        Me.btnPreview.Enabled = False
        Me.btnPreview.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.btnPreview.Location = New System.Drawing.Point(658, 491)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(104, 27)
        Me.btnPreview.TabIndex = 2
        Me.btnPreview.Text = "Print Preview"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(799, 81)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(59, 17)
        Me.ListBox1.TabIndex = 6
        Me.ListBox1.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(478, 368)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(100, 14)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 12
        Me.ProgressBar1.Visible = False
        '
        'lblLoadingGif
        '
        Me.lblLoadingGif.AutoSize = True
        Me.lblLoadingGif.Location = New System.Drawing.Point(402, 369)
        Me.lblLoadingGif.Name = "lblLoadingGif"
        Me.lblLoadingGif.Size = New System.Drawing.Size(78, 13)
        Me.lblLoadingGif.TabIndex = 9
        Me.lblLoadingGif.Text = "Downloading..."
        Me.lblLoadingGif.Visible = False
        '
        'MainDisplay1
        '
        Me.MainDisplay1.Location = New System.Drawing.Point(5, 29)
        Me.MainDisplay1.Name = "MainDisplay1"
        Me.MainDisplay1.Size = New System.Drawing.Size(897, 503)
        Me.MainDisplay1.TabIndex = 1
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Size = New System.Drawing.Size(152, 22)
        Me.mnuSaveAs.Text = "Save File As"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(909, 538)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnPrintReading)
        Me.Controls.Add(Me.lblLoadingGif)
        Me.Controls.Add(Me.MainDisplay1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(917, 572)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "  SYRINEX Reporter"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckIfMeterIsConnectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectCOMPORTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents COM1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents COM2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents COM3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents COM4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents COM5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents COM6ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDownload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckDatabaseStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents SerialPortmeterread As System.IO.Ports.SerialPort
    Friend WithEvents mnuTestMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeWavelengthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MeterDataToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZeroReferenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents MainDisplay1 As MainDisplay
    Friend WithEvents bgWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnPrintReading As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents UserInformationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblLoadingGif As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem

End Class
