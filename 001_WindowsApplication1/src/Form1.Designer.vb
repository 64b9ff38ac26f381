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
        Me.components = New System.ComponentModel.Container
        Me.cboCourse = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.panelMain = New System.Windows.Forms.Panel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lblCarvedXYZCount = New System.Windows.Forms.Label
        Me.lblSRTMObjCount = New System.Windows.Forms.Label
        Me.lblSRTMmeshCount = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lnkCarveSRTM = New System.Windows.Forms.LinkLabel
        Me.lnkBuildSRTMPSD = New System.Windows.Forms.LinkLabel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblSRTMDTMlocated = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lnkGenSRTMTerrainModel = New System.Windows.Forms.LinkLabel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblSRTMDDScount = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblDDSCount = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lnkCreateSRTMddsFiles = New System.Windows.Forms.LinkLabel
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblSRTMJPGlocated = New System.Windows.Forms.Label
        Me.lnkCreateDDS = New System.Windows.Forms.LinkLabel
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblJPGlocated = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtResolution = New System.Windows.Forms.TextBox
        Me.cboResolution = New System.Windows.Forms.ComboBox
        Me.lnkBuildPSD = New System.Windows.Forms.LinkLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblPSDlocated = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblDTMlocated = New System.Windows.Forms.Label
        Me.lblTERlocated = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lnkGenTerrainModel = New System.Windows.Forms.LinkLabel
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnLaunch = New System.Windows.Forms.Button
        Me.TimerResize = New System.Windows.Forms.Timer(Me.components)
        Me.lnkRefresh = New System.Windows.Forms.LinkLabel
        Me.panelMain.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboCourse
        '
        Me.cboCourse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCourse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboCourse.FormattingEnabled = True
        Me.cboCourse.Location = New System.Drawing.Point(91, 6)
        Me.cboCourse.Name = "cboCourse"
        Me.cboCourse.Size = New System.Drawing.Size(174, 21)
        Me.cboCourse.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Gray
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Select Course"
        '
        'panelMain
        '
        Me.panelMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.panelMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelMain.Controls.Add(Me.GroupBox4)
        Me.panelMain.Controls.Add(Me.GroupBox3)
        Me.panelMain.Controls.Add(Me.GroupBox2)
        Me.panelMain.Controls.Add(Me.GroupBox1)
        Me.panelMain.Controls.Add(Me.Button1)
        Me.panelMain.Controls.Add(Me.btnLaunch)
        Me.panelMain.ForeColor = System.Drawing.Color.White
        Me.panelMain.Location = New System.Drawing.Point(11, 33)
        Me.panelMain.Name = "panelMain"
        Me.panelMain.Size = New System.Drawing.Size(380, 557)
        Me.panelMain.TabIndex = 3
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblCarvedXYZCount)
        Me.GroupBox4.Controls.Add(Me.lblSRTMObjCount)
        Me.GroupBox4.Controls.Add(Me.lblSRTMmeshCount)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.lnkCarveSRTM)
        Me.GroupBox4.Controls.Add(Me.lnkBuildSRTMPSD)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.lblSRTMDTMlocated)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.lnkGenSRTMTerrainModel)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 125)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(372, 164)
        Me.GroupBox4.TabIndex = 15
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "SRTM Elevations"
        '
        'lblCarvedXYZCount
        '
        Me.lblCarvedXYZCount.AutoSize = True
        Me.lblCarvedXYZCount.Location = New System.Drawing.Point(205, 55)
        Me.lblCarvedXYZCount.Name = "lblCarvedXYZCount"
        Me.lblCarvedXYZCount.Size = New System.Drawing.Size(13, 13)
        Me.lblCarvedXYZCount.TabIndex = 19
        Me.lblCarvedXYZCount.Text = "0"
        '
        'lblSRTMObjCount
        '
        Me.lblSRTMObjCount.AutoSize = True
        Me.lblSRTMObjCount.Location = New System.Drawing.Point(205, 81)
        Me.lblSRTMObjCount.Name = "lblSRTMObjCount"
        Me.lblSRTMObjCount.Size = New System.Drawing.Size(13, 13)
        Me.lblSRTMObjCount.TabIndex = 18
        Me.lblSRTMObjCount.Text = "0"
        '
        'lblSRTMmeshCount
        '
        Me.lblSRTMmeshCount.AutoSize = True
        Me.lblSRTMmeshCount.Location = New System.Drawing.Point(204, 109)
        Me.lblSRTMmeshCount.Name = "lblSRTMmeshCount"
        Me.lblSRTMmeshCount.Size = New System.Drawing.Size(13, 13)
        Me.lblSRTMmeshCount.TabIndex = 17
        Me.lblSRTMmeshCount.Text = "0"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(13, 55)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(175, 13)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Carved SRTM DTMs located (XYZ)"
        '
        'lnkCarveSRTM
        '
        Me.lnkCarveSRTM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkCarveSRTM.AutoSize = True
        Me.lnkCarveSRTM.LinkColor = System.Drawing.Color.White
        Me.lnkCarveSRTM.Location = New System.Drawing.Point(233, 55)
        Me.lnkCarveSRTM.Name = "lnkCarveSRTM"
        Me.lnkCarveSRTM.Size = New System.Drawing.Size(96, 13)
        Me.lnkCarveSRTM.TabIndex = 11
        Me.lnkCarveSRTM.TabStop = True
        Me.lnkCarveSRTM.Text = "Carve SRTM DTM"
        '
        'lnkBuildSRTMPSD
        '
        Me.lnkBuildSRTMPSD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkBuildSRTMPSD.AutoSize = True
        Me.lnkBuildSRTMPSD.LinkColor = System.Drawing.Color.White
        Me.lnkBuildSRTMPSD.Location = New System.Drawing.Point(233, 81)
        Me.lnkBuildSRTMPSD.Name = "lnkBuildSRTMPSD"
        Me.lnkBuildSRTMPSD.Size = New System.Drawing.Size(126, 13)
        Me.lnkBuildSRTMPSD.TabIndex = 2
        Me.lnkBuildSRTMPSD.TabStop = True
        Me.lnkBuildSRTMPSD.Text = "Generate Terrain Objects"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(158, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Raw SRTM DTM located (XYZ)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 108)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(133, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "SRTM Terrain mesh Count"
        '
        'lblSRTMDTMlocated
        '
        Me.lblSRTMDTMlocated.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSRTMDTMlocated.AutoSize = True
        Me.lblSRTMDTMlocated.Font = New System.Drawing.Font("Wingdings", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblSRTMDTMlocated.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblSRTMDTMlocated.Location = New System.Drawing.Point(198, 25)
        Me.lblSRTMDTMlocated.Name = "lblSRTMDTMlocated"
        Me.lblSRTMDTMlocated.Size = New System.Drawing.Size(34, 30)
        Me.lblSRTMDTMlocated.TabIndex = 6
        Me.lblSRTMDTMlocated.Text = ChrW(&HF0FC)
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(13, 81)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(152, 13)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "SRTM  Meshs Objects located"
        '
        'lnkGenSRTMTerrainModel
        '
        Me.lnkGenSRTMTerrainModel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkGenSRTMTerrainModel.AutoSize = True
        Me.lnkGenSRTMTerrainModel.LinkColor = System.Drawing.Color.White
        Me.lnkGenSRTMTerrainModel.Location = New System.Drawing.Point(232, 108)
        Me.lnkGenSRTMTerrainModel.Name = "lnkGenSRTMTerrainModel"
        Me.lnkGenSRTMTerrainModel.Size = New System.Drawing.Size(124, 13)
        Me.lnkGenSRTMTerrainModel.TabIndex = 4
        Me.lnkGenSRTMTerrainModel.TabStop = True
        Me.lnkGenSRTMTerrainModel.Text = "Generate Unigine Meshs"
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(3, 433)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(372, 80)
        Me.GroupBox3.TabIndex = 14
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Options"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblSRTMDDScount)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.lblDDSCount)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.lnkCreateSRTMddsFiles)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.lblSRTMJPGlocated)
        Me.GroupBox2.Controls.Add(Me.lnkCreateDDS)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.lblJPGlocated)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 295)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(372, 132)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Aerial Imagery"
        '
        'lblSRTMDDScount
        '
        Me.lblSRTMDDScount.AutoSize = True
        Me.lblSRTMDDScount.Location = New System.Drawing.Point(205, 101)
        Me.lblSRTMDDScount.Name = "lblSRTMDDScount"
        Me.lblSRTMDDScount.Size = New System.Drawing.Size(13, 13)
        Me.lblSRTMDDScount.TabIndex = 16
        Me.lblSRTMDDScount.Text = "0"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(13, 102)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 13)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Carved DDS Count"
        '
        'lblDDSCount
        '
        Me.lblDDSCount.AutoSize = True
        Me.lblDDSCount.Location = New System.Drawing.Point(205, 45)
        Me.lblDDSCount.Name = "lblDDSCount"
        Me.lblDDSCount.Size = New System.Drawing.Size(13, 13)
        Me.lblDDSCount.TabIndex = 14
        Me.lblDDSCount.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(98, 13)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Carved DDS Count"
        '
        'lnkCreateSRTMddsFiles
        '
        Me.lnkCreateSRTMddsFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkCreateSRTMddsFiles.AutoSize = True
        Me.lnkCreateSRTMddsFiles.LinkColor = System.Drawing.Color.White
        Me.lnkCreateSRTMddsFiles.Location = New System.Drawing.Point(232, 101)
        Me.lnkCreateSRTMddsFiles.Name = "lnkCreateSRTMddsFiles"
        Me.lnkCreateSRTMddsFiles.Size = New System.Drawing.Size(119, 13)
        Me.lnkCreateSRTMddsFiles.TabIndex = 10
        Me.lnkCreateSRTMddsFiles.TabStop = True
        Me.lnkCreateSRTMddsFiles.Text = "Create SRTM DDS files"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(137, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "SRTM Aerial Image located"
        '
        'lblSRTMJPGlocated
        '
        Me.lblSRTMJPGlocated.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSRTMJPGlocated.AutoSize = True
        Me.lblSRTMJPGlocated.Font = New System.Drawing.Font("Wingdings", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblSRTMJPGlocated.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblSRTMJPGlocated.Location = New System.Drawing.Point(198, 75)
        Me.lblSRTMJPGlocated.Name = "lblSRTMJPGlocated"
        Me.lblSRTMJPGlocated.Size = New System.Drawing.Size(34, 30)
        Me.lblSRTMJPGlocated.TabIndex = 12
        Me.lblSRTMJPGlocated.Text = ChrW(&HF0FC)
        '
        'lnkCreateDDS
        '
        Me.lnkCreateDDS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkCreateDDS.AutoSize = True
        Me.lnkCreateDDS.LinkColor = System.Drawing.Color.White
        Me.lnkCreateDDS.Location = New System.Drawing.Point(233, 45)
        Me.lnkCreateDDS.Name = "lnkCreateDDS"
        Me.lnkCreateDDS.Size = New System.Drawing.Size(85, 13)
        Me.lnkCreateDDS.TabIndex = 7
        Me.lnkCreateDDS.TabStop = True
        Me.lnkCreateDDS.Text = "Create DDS files"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(138, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Master Aerial Image located"
        '
        'lblJPGlocated
        '
        Me.lblJPGlocated.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblJPGlocated.AutoSize = True
        Me.lblJPGlocated.Font = New System.Drawing.Font("Wingdings", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblJPGlocated.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblJPGlocated.Location = New System.Drawing.Point(198, 20)
        Me.lblJPGlocated.Name = "lblJPGlocated"
        Me.lblJPGlocated.Size = New System.Drawing.Size(34, 30)
        Me.lblJPGlocated.TabIndex = 9
        Me.lblJPGlocated.Text = ChrW(&HF0FC)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtResolution)
        Me.GroupBox1.Controls.Add(Me.cboResolution)
        Me.GroupBox1.Controls.Add(Me.lnkBuildPSD)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblPSDlocated)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lblDTMlocated)
        Me.GroupBox1.Controls.Add(Me.lblTERlocated)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lnkGenTerrainModel)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(372, 116)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Elevations"
        '
        'txtResolution
        '
        Me.txtResolution.Location = New System.Drawing.Point(327, 26)
        Me.txtResolution.Name = "txtResolution"
        Me.txtResolution.Size = New System.Drawing.Size(29, 20)
        Me.txtResolution.TabIndex = 12
        Me.txtResolution.Text = "0.5"
        '
        'cboResolution
        '
        Me.cboResolution.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboResolution.FormattingEnabled = True
        Me.cboResolution.Items.AddRange(New Object() {"4097x4097", "2049x2049", "2049x4097", "2049x1025", "4097x2049", "1025x2049", "2049x1025", "1025x513", "513x1025", "513x257", "257x513", "257x257", "513x513", "1025x1025"})
        Me.cboResolution.Location = New System.Drawing.Point(235, 25)
        Me.cboResolution.Name = "cboResolution"
        Me.cboResolution.Size = New System.Drawing.Size(85, 21)
        Me.cboResolution.TabIndex = 11
        '
        'lnkBuildPSD
        '
        Me.lnkBuildPSD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkBuildPSD.AutoSize = True
        Me.lnkBuildPSD.LinkColor = System.Drawing.Color.White
        Me.lnkBuildPSD.Location = New System.Drawing.Point(233, 52)
        Me.lnkBuildPSD.Name = "lnkBuildPSD"
        Me.lnkBuildPSD.Size = New System.Drawing.Size(119, 13)
        Me.lnkBuildPSD.TabIndex = 2
        Me.lnkBuildPSD.TabStop = True
        Me.lnkBuildPSD.Text = "Generate Terrain Image"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Raw DTM located (XYZ)"
        '
        'lblPSDlocated
        '
        Me.lblPSDlocated.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPSDlocated.AutoSize = True
        Me.lblPSDlocated.Font = New System.Drawing.Font("Wingdings", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblPSDlocated.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblPSDlocated.Location = New System.Drawing.Point(198, 46)
        Me.lblPSDlocated.Name = "lblPSDlocated"
        Me.lblPSDlocated.Size = New System.Drawing.Size(34, 30)
        Me.lblPSDlocated.TabIndex = 8
        Me.lblPSDlocated.Text = ChrW(&HF0FC)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Terrain Model located"
        '
        'lblDTMlocated
        '
        Me.lblDTMlocated.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDTMlocated.AutoSize = True
        Me.lblDTMlocated.Font = New System.Drawing.Font("Wingdings", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblDTMlocated.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblDTMlocated.Location = New System.Drawing.Point(198, 25)
        Me.lblDTMlocated.Name = "lblDTMlocated"
        Me.lblDTMlocated.Size = New System.Drawing.Size(34, 30)
        Me.lblDTMlocated.TabIndex = 6
        Me.lblDTMlocated.Text = ChrW(&HF0FC)
        '
        'lblTERlocated
        '
        Me.lblTERlocated.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTERlocated.AutoSize = True
        Me.lblTERlocated.Font = New System.Drawing.Font("Wingdings", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblTERlocated.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblTERlocated.Location = New System.Drawing.Point(198, 72)
        Me.lblTERlocated.Name = "lblTERlocated"
        Me.lblTERlocated.Size = New System.Drawing.Size(34, 30)
        Me.lblTERlocated.TabIndex = 10
        Me.lblTERlocated.Text = ChrW(&HF0FC)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Terrain PSD located"
        '
        'lnkGenTerrainModel
        '
        Me.lnkGenTerrainModel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkGenTerrainModel.AutoSize = True
        Me.lnkGenTerrainModel.LinkColor = System.Drawing.Color.White
        Me.lnkGenTerrainModel.Location = New System.Drawing.Point(232, 79)
        Me.lnkGenTerrainModel.Name = "lnkGenTerrainModel"
        Me.lnkGenTerrainModel.Size = New System.Drawing.Size(129, 13)
        Me.lnkGenTerrainModel.TabIndex = 4
        Me.lnkGenTerrainModel.TabStop = True
        Me.lnkGenTerrainModel.Text = "Generate Unigine Terrain "
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(290, 228)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 47)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btnLaunch
        '
        Me.btnLaunch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLaunch.AutoSize = True
        Me.btnLaunch.BackColor = System.Drawing.Color.DarkOrange
        Me.btnLaunch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLaunch.Location = New System.Drawing.Point(115, 519)
        Me.btnLaunch.Name = "btnLaunch"
        Me.btnLaunch.Size = New System.Drawing.Size(165, 31)
        Me.btnLaunch.TabIndex = 1
        Me.btnLaunch.Text = "Launch Course"
        Me.btnLaunch.UseVisualStyleBackColor = False
        '
        'TimerResize
        '
        '
        'lnkRefresh
        '
        Me.lnkRefresh.AutoSize = True
        Me.lnkRefresh.Location = New System.Drawing.Point(274, 9)
        Me.lnkRefresh.Name = "lnkRefresh"
        Me.lnkRefresh.Size = New System.Drawing.Size(44, 13)
        Me.lnkRefresh.TabIndex = 4
        Me.lnkRefresh.TabStop = True
        Me.lnkRefresh.Text = "Refresh"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(28, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(403, 602)
        Me.Controls.Add(Me.lnkRefresh)
        Me.Controls.Add(Me.panelMain)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboCourse)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "Form1"
        Me.Text = "Course Builder"
        Me.panelMain.ResumeLayout(False)
        Me.panelMain.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboCourse As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents panelMain As System.Windows.Forms.Panel
    Friend WithEvents lnkGenTerrainModel As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkBuildPSD As System.Windows.Forms.LinkLabel
    Friend WithEvents btnLaunch As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDTMlocated As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblPSDlocated As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTERlocated As System.Windows.Forms.Label
    Friend WithEvents TimerResize As System.Windows.Forms.Timer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lnkCreateDDS As System.Windows.Forms.LinkLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblJPGlocated As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lnkBuildSRTMPSD As System.Windows.Forms.LinkLabel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblSRTMDTMlocated As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lnkGenSRTMTerrainModel As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkCreateSRTMddsFiles As System.Windows.Forms.LinkLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblSRTMJPGlocated As System.Windows.Forms.Label
    Friend WithEvents lblDDSCount As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lnkCarveSRTM As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSRTMDDScount As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblSRTMmeshCount As System.Windows.Forms.Label
    Friend WithEvents lblCarvedXYZCount As System.Windows.Forms.Label
    Friend WithEvents lblSRTMObjCount As System.Windows.Forms.Label
    Friend WithEvents lnkRefresh As System.Windows.Forms.LinkLabel
    Friend WithEvents cboResolution As System.Windows.Forms.ComboBox
    Friend WithEvents txtResolution As System.Windows.Forms.TextBox

End Class
