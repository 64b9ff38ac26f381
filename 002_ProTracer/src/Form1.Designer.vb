<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txtURL = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAppType = New System.Windows.Forms.TextBox()
        Me.lnkGetBays = New System.Windows.Forms.LinkLabel()
        Me.txtResponse = New System.Windows.Forms.TextBox()
        Me.cboBays = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkMonitorBay = New System.Windows.Forms.CheckBox()
        Me.TimerMonitor = New System.Windows.Forms.Timer(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDevID = New System.Windows.Forms.TextBox()
        Me.txtBayRev = New System.Windows.Forms.TextBox()
        Me.txtTargetRev = New System.Windows.Forms.TextBox()
        Me.lnkGetTargets = New System.Windows.Forms.LinkLabel()
        Me.lnkPoll = New System.Windows.Forms.LinkLabel()
        Me.txtShotID = New System.Windows.Forms.TextBox()
        Me.lnkGetShot = New System.Windows.Forms.LinkLabel()
        Me.lblIncoming = New System.Windows.Forms.Label()
        Me.lblPolling = New System.Windows.Forms.Label()
        Me.TimerCheckHole = New System.Windows.Forms.Timer(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtHoleXYZ = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBrg = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtURL
        '
        Me.txtURL.Location = New System.Drawing.Point(97, 33)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(395, 20)
        Me.txtURL.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "ProTracer URL"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "App Type"
        '
        'txtAppType
        '
        Me.txtAppType.Location = New System.Drawing.Point(97, 59)
        Me.txtAppType.Name = "txtAppType"
        Me.txtAppType.Size = New System.Drawing.Size(200, 20)
        Me.txtAppType.TabIndex = 2
        '
        'lnkGetBays
        '
        Me.lnkGetBays.AutoSize = True
        Me.lnkGetBays.Location = New System.Drawing.Point(337, 90)
        Me.lnkGetBays.Name = "lnkGetBays"
        Me.lnkGetBays.Size = New System.Drawing.Size(50, 13)
        Me.lnkGetBays.TabIndex = 4
        Me.lnkGetBays.TabStop = True
        Me.lnkGetBays.Text = "Get Bays"
        '
        'txtResponse
        '
        Me.txtResponse.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtResponse.Location = New System.Drawing.Point(12, 163)
        Me.txtResponse.Multiline = True
        Me.txtResponse.Name = "txtResponse"
        Me.txtResponse.Size = New System.Drawing.Size(543, 278)
        Me.txtResponse.TabIndex = 5
        '
        'cboBays
        '
        Me.cboBays.FormattingEnabled = True
        Me.cboBays.Location = New System.Drawing.Point(97, 113)
        Me.cboBays.Name = "cboBays"
        Me.cboBays.Size = New System.Drawing.Size(200, 21)
        Me.cboBays.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Active Bay"
        '
        'chkMonitorBay
        '
        Me.chkMonitorBay.AutoSize = True
        Me.chkMonitorBay.Location = New System.Drawing.Point(97, 140)
        Me.chkMonitorBay.Name = "chkMonitorBay"
        Me.chkMonitorBay.Size = New System.Drawing.Size(123, 17)
        Me.chkMonitorBay.TabIndex = 8
        Me.chkMonitorBay.Text = "Monitor Bay enabled"
        Me.chkMonitorBay.UseVisualStyleBackColor = True
        '
        'TimerMonitor
        '
        Me.TimerMonitor.Interval = 1000
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Device ID"
        '
        'txtDevID
        '
        Me.txtDevID.Location = New System.Drawing.Point(97, 87)
        Me.txtDevID.Name = "txtDevID"
        Me.txtDevID.Size = New System.Drawing.Size(200, 20)
        Me.txtDevID.TabIndex = 9
        '
        'txtBayRev
        '
        Me.txtBayRev.Location = New System.Drawing.Point(404, 87)
        Me.txtBayRev.Name = "txtBayRev"
        Me.txtBayRev.Size = New System.Drawing.Size(88, 20)
        Me.txtBayRev.TabIndex = 11
        '
        'txtTargetRev
        '
        Me.txtTargetRev.Location = New System.Drawing.Point(404, 116)
        Me.txtTargetRev.Name = "txtTargetRev"
        Me.txtTargetRev.Size = New System.Drawing.Size(88, 20)
        Me.txtTargetRev.TabIndex = 13
        '
        'lnkGetTargets
        '
        Me.lnkGetTargets.AutoSize = True
        Me.lnkGetTargets.Location = New System.Drawing.Point(337, 119)
        Me.lnkGetTargets.Name = "lnkGetTargets"
        Me.lnkGetTargets.Size = New System.Drawing.Size(63, 13)
        Me.lnkGetTargets.TabIndex = 12
        Me.lnkGetTargets.TabStop = True
        Me.lnkGetTargets.Text = "Get Targets"
        '
        'lnkPoll
        '
        Me.lnkPoll.AutoSize = True
        Me.lnkPoll.Location = New System.Drawing.Point(134, 451)
        Me.lnkPoll.Name = "lnkPoll"
        Me.lnkPoll.Size = New System.Drawing.Size(54, 13)
        Me.lnkPoll.TabIndex = 14
        Me.lnkPoll.TabStop = True
        Me.lnkPoll.Text = "Poll Shots"
        '
        'txtShotID
        '
        Me.txtShotID.Location = New System.Drawing.Point(219, 448)
        Me.txtShotID.Name = "txtShotID"
        Me.txtShotID.Size = New System.Drawing.Size(78, 20)
        Me.txtShotID.TabIndex = 15
        '
        'lnkGetShot
        '
        Me.lnkGetShot.AutoSize = True
        Me.lnkGetShot.Location = New System.Drawing.Point(327, 451)
        Me.lnkGetShot.Name = "lnkGetShot"
        Me.lnkGetShot.Size = New System.Drawing.Size(49, 13)
        Me.lnkGetShot.TabIndex = 16
        Me.lnkGetShot.TabStop = True
        Me.lnkGetShot.Text = "Get Shot"
        '
        'lblIncoming
        '
        Me.lblIncoming.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIncoming.AutoSize = True
        Me.lblIncoming.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblIncoming.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblIncoming.Location = New System.Drawing.Point(441, 446)
        Me.lblIncoming.Name = "lblIncoming"
        Me.lblIncoming.Size = New System.Drawing.Size(112, 20)
        Me.lblIncoming.TabIndex = 17
        Me.lblIncoming.Text = "Incoming Shot"
        Me.lblIncoming.Visible = False
        '
        'lblPolling
        '
        Me.lblPolling.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPolling.AutoSize = True
        Me.lblPolling.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblPolling.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPolling.Location = New System.Drawing.Point(14, 448)
        Me.lblPolling.Name = "lblPolling"
        Me.lblPolling.Size = New System.Drawing.Size(71, 20)
        Me.lblPolling.TabIndex = 18
        Me.lblPolling.Text = "Polling...."
        Me.lblPolling.Visible = False
        '
        'TimerCheckHole
        '
        Me.TimerCheckHole.Interval = 1000
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Current Hole"
        '
        'txtHoleXYZ
        '
        Me.txtHoleXYZ.Location = New System.Drawing.Point(97, 7)
        Me.txtHoleXYZ.Name = "txtHoleXYZ"
        Me.txtHoleXYZ.Size = New System.Drawing.Size(200, 20)
        Me.txtHoleXYZ.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(319, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Bearing"
        '
        'txtBrg
        '
        Me.txtBrg.Location = New System.Drawing.Point(368, 7)
        Me.txtBrg.Name = "txtBrg"
        Me.txtBrg.Size = New System.Drawing.Size(78, 20)
        Me.txtBrg.TabIndex = 21
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(567, 474)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtBrg)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtHoleXYZ)
        Me.Controls.Add(Me.lblPolling)
        Me.Controls.Add(Me.lblIncoming)
        Me.Controls.Add(Me.lnkGetShot)
        Me.Controls.Add(Me.txtShotID)
        Me.Controls.Add(Me.lnkPoll)
        Me.Controls.Add(Me.txtTargetRev)
        Me.Controls.Add(Me.lnkGetTargets)
        Me.Controls.Add(Me.txtBayRev)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtDevID)
        Me.Controls.Add(Me.chkMonitorBay)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboBays)
        Me.Controls.Add(Me.txtResponse)
        Me.Controls.Add(Me.lnkGetBays)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtAppType)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtURL)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtURL As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtAppType As TextBox
    Friend WithEvents lnkGetBays As LinkLabel
    Friend WithEvents txtResponse As TextBox
    Friend WithEvents cboBays As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents chkMonitorBay As CheckBox
    Friend WithEvents TimerMonitor As Timer
    Friend WithEvents Label4 As Label
    Friend WithEvents txtDevID As TextBox
    Friend WithEvents txtBayRev As TextBox
    Friend WithEvents txtTargetRev As TextBox
    Friend WithEvents lnkGetTargets As LinkLabel
    Friend WithEvents lnkPoll As LinkLabel
    Friend WithEvents txtShotID As TextBox
    Friend WithEvents lnkGetShot As LinkLabel
    Friend WithEvents lblIncoming As Label
    Friend WithEvents lblPolling As Label
    Friend WithEvents TimerCheckHole As Timer
    Friend WithEvents Label5 As Label
    Friend WithEvents txtHoleXYZ As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtBrg As TextBox
End Class
