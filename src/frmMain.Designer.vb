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
        Me.ButGenerate = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtExecutable = New System.Windows.Forms.TextBox()
        Me.txtSetupFile = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMinDistance = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMaxDistance = New System.Windows.Forms.TextBox()
        Me.txtDistanceRange = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtMaxIron = New System.Windows.Forms.TextBox()
        Me.txtMinIron = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtMaxBora = New System.Windows.Forms.TextBox()
        Me.txtMinBora = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtMaxGerm = New System.Windows.Forms.TextBox()
        Me.txtMinGerm = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtMaxAttempts = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtPlanetRange = New System.Windows.Forms.TextBox()
        Me.txtMaxPlanets = New System.Windows.Forms.TextBox()
        Me.txtMinPlanets = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.cmbObserver = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtCentreRange = New System.Windows.Forms.TextBox()
        Me.txtMaxCentre = New System.Windows.Forms.TextBox()
        Me.txtMinCentre = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButGenerate
        '
        Me.ButGenerate.Location = New System.Drawing.Point(15, 293)
        Me.ButGenerate.Name = "ButGenerate"
        Me.ButGenerate.Size = New System.Drawing.Size(75, 23)
        Me.ButGenerate.TabIndex = 0
        Me.ButGenerate.Text = "Generate"
        Me.ButGenerate.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Stars Executable"
        '
        'txtExecutable
        '
        Me.txtExecutable.Location = New System.Drawing.Point(115, 28)
        Me.txtExecutable.Name = "txtExecutable"
        Me.txtExecutable.Size = New System.Drawing.Size(405, 20)
        Me.txtExecutable.TabIndex = 2
        Me.txtExecutable.Text = "C:\Documents and Settings\Mibelio\Desktop\noencrel\noencrel.exe"
        '
        'txtSetupFile
        '
        Me.txtSetupFile.Location = New System.Drawing.Point(115, 54)
        Me.txtSetupFile.Name = "txtSetupFile"
        Me.txtSetupFile.Size = New System.Drawing.Size(405, 20)
        Me.txtSetupFile.TabIndex = 4
        Me.txtSetupFile.Text = "d:\stars\test\test.def"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Game Setup File"
        '
        'txtMinDistance
        '
        Me.txtMinDistance.Location = New System.Drawing.Point(115, 128)
        Me.txtMinDistance.Name = "txtMinDistance"
        Me.txtMinDistance.Size = New System.Drawing.Size(125, 20)
        Me.txtMinDistance.TabIndex = 6
        Me.txtMinDistance.Text = "100"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 126)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "HW Distances"
        '
        'txtMaxDistance
        '
        Me.txtMaxDistance.Location = New System.Drawing.Point(255, 126)
        Me.txtMaxDistance.Name = "txtMaxDistance"
        Me.txtMaxDistance.Size = New System.Drawing.Size(125, 20)
        Me.txtMaxDistance.TabIndex = 7
        Me.txtMaxDistance.Text = "1000"
        '
        'txtDistanceRange
        '
        Me.txtDistanceRange.Location = New System.Drawing.Point(395, 126)
        Me.txtDistanceRange.Name = "txtDistanceRange"
        Me.txtDistanceRange.Size = New System.Drawing.Size(125, 20)
        Me.txtDistanceRange.TabIndex = 8
        Me.txtDistanceRange.Text = "75"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(112, 110)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Minimum"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(252, 110)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Maximum"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(392, 110)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Max Range"
        '
        'txtMaxIron
        '
        Me.txtMaxIron.Location = New System.Drawing.Point(255, 201)
        Me.txtMaxIron.Name = "txtMaxIron"
        Me.txtMaxIron.Size = New System.Drawing.Size(125, 20)
        Me.txtMaxIron.TabIndex = 14
        Me.txtMaxIron.Text = "70"
        '
        'txtMinIron
        '
        Me.txtMinIron.Location = New System.Drawing.Point(115, 201)
        Me.txtMinIron.Name = "txtMinIron"
        Me.txtMinIron.Size = New System.Drawing.Size(125, 20)
        Me.txtMinIron.TabIndex = 13
        Me.txtMinIron.Text = "30"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(12, 201)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Iron Concentration"
        '
        'txtMaxBora
        '
        Me.txtMaxBora.Location = New System.Drawing.Point(255, 227)
        Me.txtMaxBora.Name = "txtMaxBora"
        Me.txtMaxBora.Size = New System.Drawing.Size(125, 20)
        Me.txtMaxBora.TabIndex = 17
        Me.txtMaxBora.Text = "70"
        '
        'txtMinBora
        '
        Me.txtMinBora.Location = New System.Drawing.Point(115, 227)
        Me.txtMinBora.Name = "txtMinBora"
        Me.txtMinBora.Size = New System.Drawing.Size(125, 20)
        Me.txtMinBora.TabIndex = 16
        Me.txtMinBora.Text = "30"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(12, 227)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(98, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Bora Concentration"
        '
        'txtMaxGerm
        '
        Me.txtMaxGerm.Location = New System.Drawing.Point(255, 253)
        Me.txtMaxGerm.Name = "txtMaxGerm"
        Me.txtMaxGerm.Size = New System.Drawing.Size(125, 20)
        Me.txtMaxGerm.TabIndex = 20
        Me.txtMaxGerm.Text = "70"
        '
        'txtMinGerm
        '
        Me.txtMinGerm.Location = New System.Drawing.Point(115, 253)
        Me.txtMinGerm.Name = "txtMinGerm"
        Me.txtMinGerm.Size = New System.Drawing.Size(125, 20)
        Me.txtMinGerm.TabIndex = 19
        Me.txtMinGerm.Text = "30"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(12, 253)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(101, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Germ Concentration"
        '
        'txtMaxAttempts
        '
        Me.txtMaxAttempts.Location = New System.Drawing.Point(115, 80)
        Me.txtMaxAttempts.Name = "txtMaxAttempts"
        Me.txtMaxAttempts.Size = New System.Drawing.Size(51, 20)
        Me.txtMaxAttempts.TabIndex = 22
        Me.txtMaxAttempts.Text = "1"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 13)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Maximum Attempts"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 329)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(508, 214)
        Me.lblStatus.TabIndex = 23
        Me.lblStatus.Text = "Status information"
        '
        'txtPlanetRange
        '
        Me.txtPlanetRange.Location = New System.Drawing.Point(395, 151)
        Me.txtPlanetRange.Name = "txtPlanetRange"
        Me.txtPlanetRange.Size = New System.Drawing.Size(125, 20)
        Me.txtPlanetRange.TabIndex = 27
        Me.txtPlanetRange.Text = "5"
        '
        'txtMaxPlanets
        '
        Me.txtMaxPlanets.Location = New System.Drawing.Point(255, 151)
        Me.txtMaxPlanets.Name = "txtMaxPlanets"
        Me.txtMaxPlanets.Size = New System.Drawing.Size(125, 20)
        Me.txtMaxPlanets.TabIndex = 26
        Me.txtMaxPlanets.Text = "40"
        '
        'txtMinPlanets
        '
        Me.txtMinPlanets.Location = New System.Drawing.Point(115, 151)
        Me.txtMinPlanets.Name = "txtMinPlanets"
        Me.txtMinPlanets.Size = New System.Drawing.Size(125, 20)
        Me.txtMinPlanets.TabIndex = 25
        Me.txtMinPlanets.Text = "10"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(12, 151)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(79, 13)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "Closest Planets"
        '
        'butCancel
        '
        Me.butCancel.Location = New System.Drawing.Point(105, 293)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 28
        Me.butCancel.Text = "Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'cmbObserver
        '
        Me.cmbObserver.FormattingEnabled = True
        Me.cmbObserver.Items.AddRange(New Object() {"None", "Player 1", "Player 2", "Player 3", "Player 4", "Player 5", "Player 6", "Player 7", "Player 8", "Player 9", "Player 10", "Player 11", "Player 12", "Player 13", "Player 14", "Player 15", "Player 16"})
        Me.cmbObserver.Location = New System.Drawing.Point(395, 80)
        Me.cmbObserver.Name = "cmbObserver"
        Me.cmbObserver.Size = New System.Drawing.Size(125, 21)
        Me.cmbObserver.TabIndex = 29
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(301, 83)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(79, 13)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Observer Race"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(532, 24)
        Me.MenuStrip1.TabIndex = 31
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveSettingsToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'SaveSettingsToolStripMenuItem
        '
        Me.SaveSettingsToolStripMenuItem.Name = "SaveSettingsToolStripMenuItem"
        Me.SaveSettingsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SaveSettingsToolStripMenuItem.Tag = "SaveSettings"
        Me.SaveSettingsToolStripMenuItem.Text = "&Save Settings"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.AboutToolStripMenuItem.Tag = "About"
        Me.AboutToolStripMenuItem.Text = "&About"
        '
        'txtCentreRange
        '
        Me.txtCentreRange.Location = New System.Drawing.Point(395, 175)
        Me.txtCentreRange.Name = "txtCentreRange"
        Me.txtCentreRange.Size = New System.Drawing.Size(125, 20)
        Me.txtCentreRange.TabIndex = 35
        Me.txtCentreRange.Text = "200"
        '
        'txtMaxCentre
        '
        Me.txtMaxCentre.Location = New System.Drawing.Point(255, 175)
        Me.txtMaxCentre.Name = "txtMaxCentre"
        Me.txtMaxCentre.Size = New System.Drawing.Size(125, 20)
        Me.txtMaxCentre.TabIndex = 34
        Me.txtMaxCentre.Text = "4000"
        '
        'txtMinCentre
        '
        Me.txtMinCentre.Location = New System.Drawing.Point(115, 175)
        Me.txtMinCentre.Name = "txtMinCentre"
        Me.txtMinCentre.Size = New System.Drawing.Size(125, 20)
        Me.txtMinCentre.TabIndex = 33
        Me.txtMinCentre.Text = "0"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(12, 175)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(106, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "Distance from Centre"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(532, 509)
        Me.Controls.Add(Me.txtCentreRange)
        Me.Controls.Add(Me.txtMaxCentre)
        Me.Controls.Add(Me.txtMinCentre)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmbObserver)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.txtPlanetRange)
        Me.Controls.Add(Me.txtMaxPlanets)
        Me.Controls.Add(Me.txtMinPlanets)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtMaxAttempts)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtMaxGerm)
        Me.Controls.Add(Me.txtMinGerm)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtMaxBora)
        Me.Controls.Add(Me.txtMinBora)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtMaxIron)
        Me.Controls.Add(Me.txtMinIron)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtDistanceRange)
        Me.Controls.Add(Me.txtMaxDistance)
        Me.Controls.Add(Me.txtMinDistance)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSetupFile)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtExecutable)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButGenerate)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "Stars Universe Selector"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButGenerate As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtExecutable As System.Windows.Forms.TextBox
    Friend WithEvents txtSetupFile As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMinDistance As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMaxDistance As System.Windows.Forms.TextBox
    Friend WithEvents txtDistanceRange As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtMaxIron As System.Windows.Forms.TextBox
    Friend WithEvents txtMinIron As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMaxBora As System.Windows.Forms.TextBox
    Friend WithEvents txtMinBora As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtMaxGerm As System.Windows.Forms.TextBox
    Friend WithEvents txtMinGerm As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtMaxAttempts As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents txtPlanetRange As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxPlanets As System.Windows.Forms.TextBox
    Friend WithEvents txtMinPlanets As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents cmbObserver As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtCentreRange As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxCentre As System.Windows.Forms.TextBox
    Friend WithEvents txtMinCentre As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label

End Class
