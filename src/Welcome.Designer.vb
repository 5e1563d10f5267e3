<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Welcome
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Welcome))
        Me.OK = New System.Windows.Forms.Button
        Me.RegionLabel = New System.Windows.Forms.Label
        Me.LanguageLabel = New System.Windows.Forms.Label
        Me.Cancel = New System.Windows.Forms.Button
        Me.cmbProgrammerRegion = New System.Windows.Forms.ComboBox
        Me.ApplicationTitle = New System.Windows.Forms.Label
        Me.Copyright = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ApplicationLabel = New System.Windows.Forms.Label
        Me.cmbApplication = New System.Windows.Forms.ComboBox
        Me.cmbApplicationLanguage = New System.Windows.Forms.ComboBox
        Me.Version = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.Transparent
        Me.OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK.Location = New System.Drawing.Point(406, 416)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 23)
        Me.OK.TabIndex = 4
        Me.OK.Text = "OK"
        Me.OK.UseVisualStyleBackColor = False
        '
        'RegionLabel
        '
        Me.RegionLabel.BackColor = System.Drawing.Color.White
        Me.RegionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RegionLabel.Location = New System.Drawing.Point(127, 343)
        Me.RegionLabel.Name = "RegionLabel"
        Me.RegionLabel.Size = New System.Drawing.Size(118, 23)
        Me.RegionLabel.TabIndex = 0
        Me.RegionLabel.Text = "Region"
        Me.RegionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LanguageLabel
        '
        Me.LanguageLabel.BackColor = System.Drawing.Color.White
        Me.LanguageLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanguageLabel.Location = New System.Drawing.Point(127, 373)
        Me.LanguageLabel.Name = "LanguageLabel"
        Me.LanguageLabel.Size = New System.Drawing.Size(131, 23)
        Me.LanguageLabel.TabIndex = 2
        Me.LanguageLabel.Text = "Language"
        Me.LanguageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.Color.Transparent
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel.Location = New System.Drawing.Point(101, 416)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 23)
        Me.Cancel.TabIndex = 5
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = False
        '
        'cmbProgrammerRegion
        '
        Me.cmbProgrammerRegion.BackColor = System.Drawing.Color.White
        Me.cmbProgrammerRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProgrammerRegion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProgrammerRegion.FormattingEnabled = True
        Me.cmbProgrammerRegion.Items.AddRange(New Object() {"Asia Pacific", "Europe (V2.X Compatible)", "Europe (V1.X Compatible)", "North America"})
        Me.cmbProgrammerRegion.Location = New System.Drawing.Point(300, 346)
        Me.cmbProgrammerRegion.Name = "cmbProgrammerRegion"
        Me.cmbProgrammerRegion.Size = New System.Drawing.Size(165, 21)
        Me.cmbProgrammerRegion.TabIndex = 15
        '
        'ApplicationTitle
        '
        Me.ApplicationTitle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ApplicationTitle.BackColor = System.Drawing.Color.Transparent
        Me.ApplicationTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplicationTitle.Location = New System.Drawing.Point(98, 224)
        Me.ApplicationTitle.Name = "ApplicationTitle"
        Me.ApplicationTitle.Size = New System.Drawing.Size(395, 34)
        Me.ApplicationTitle.TabIndex = 9
        Me.ApplicationTitle.Text = "Application Title"
        Me.ApplicationTitle.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Copyright
        '
        Me.Copyright.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Copyright.BackColor = System.Drawing.Color.Transparent
        Me.Copyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Copyright.Location = New System.Drawing.Point(375, 261)
        Me.Copyright.Name = "Copyright"
        Me.Copyright.Size = New System.Drawing.Size(161, 26)
        Me.Copyright.TabIndex = 12
        Me.Copyright.Text = "Copyright"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = My.Resources.Resources.Zentevik
        Me.Panel1.Controls.Add(Me.Version)
        Me.Panel1.Location = New System.Drawing.Point(50, -3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(489, 298)
        Me.Panel1.TabIndex = 13
        '
        'ApplicationLabel
        '
        Me.ApplicationLabel.AutoSize = True
        Me.ApplicationLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplicationLabel.Location = New System.Drawing.Point(127, 316)
        Me.ApplicationLabel.Name = "ApplicationLabel"
        Me.ApplicationLabel.Size = New System.Drawing.Size(67, 15)
        Me.ApplicationLabel.TabIndex = 14
        Me.ApplicationLabel.Text = "Application"
        '
        'cmbApplication
        '
        Me.cmbApplication.FormattingEnabled = True
        Me.cmbApplication.Items.AddRange(New Object() {"Chronosense", "Dynadimmer"})
        Me.cmbApplication.Location = New System.Drawing.Point(300, 315)
        Me.cmbApplication.Name = "cmbApplication"
        Me.cmbApplication.Size = New System.Drawing.Size(165, 21)
        Me.cmbApplication.TabIndex = 8
        '
        'cmbApplicationLanguage
        '
        Me.cmbApplicationLanguage.BackColor = System.Drawing.Color.White
        Me.cmbApplicationLanguage.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "SelectedApplicationLanguage", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbApplicationLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbApplicationLanguage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbApplicationLanguage.FormattingEnabled = True
        Me.cmbApplicationLanguage.Location = New System.Drawing.Point(300, 376)
        Me.cmbApplicationLanguage.Name = "cmbApplicationLanguage"
        Me.cmbApplicationLanguage.Size = New System.Drawing.Size(165, 21)
        Me.cmbApplicationLanguage.TabIndex = 7
        Me.cmbApplicationLanguage.Text = My.MySettings.Default.SelectedApplicationLanguage
        '
        'Version
        '
        Me.Version.AutoSize = True
        Me.Version.Location = New System.Drawing.Point(440, 248)
        Me.Version.Name = "Version"
        Me.Version.Size = New System.Drawing.Size(42, 13)
        Me.Version.TabIndex = 0
        Me.Version.Text = "Version"
        '
        'Welcome
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(598, 478)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmbApplication)
        Me.Controls.Add(Me.ApplicationLabel)
        Me.Controls.Add(Me.Copyright)
        Me.Controls.Add(Me.ApplicationTitle)
        Me.Controls.Add(Me.cmbProgrammerRegion)
        Me.Controls.Add(Me.cmbApplicationLanguage)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.LanguageLabel)
        Me.Controls.Add(Me.RegionLabel)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Welcome"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents RegionLabel As System.Windows.Forms.Label
    Friend WithEvents LanguageLabel As System.Windows.Forms.Label
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents cmbApplicationLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents cmbProgrammerRegion As System.Windows.Forms.ComboBox
    Friend WithEvents ApplicationTitle As System.Windows.Forms.Label
    Friend WithEvents Copyright As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ApplicationLabel As System.Windows.Forms.Label
    Friend WithEvents cmbApplication As System.Windows.Forms.ComboBox
    Friend WithEvents Version As System.Windows.Forms.Label

End Class
