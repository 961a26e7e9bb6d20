<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.FetchData = New System.Windows.Forms.Button()
        Me.CloseApp = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ComboBoxServers = New System.Windows.Forms.ComboBox()
        Me.RefreshData = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.RDP = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'FetchData
        '
        Me.FetchData.AccessibleDescription = "Fetch Data from Server"
        Me.FetchData.AccessibleName = "FetchData"
        Me.FetchData.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.FetchData.FlatAppearance.BorderSize = 0
        Me.FetchData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FetchData.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FetchData.Location = New System.Drawing.Point(267, 428)
        Me.FetchData.Name = "FetchData"
        Me.FetchData.Size = New System.Drawing.Size(80, 33)
        Me.FetchData.TabIndex = 23
        Me.FetchData.Text = "&Fetch Data"
        Me.FetchData.UseVisualStyleBackColor = False
        '
        'CloseApp
        '
        Me.CloseApp.AccessibleDescription = "Close Application"
        Me.CloseApp.AccessibleName = "CloseApplication"
        Me.CloseApp.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.CloseApp.FlatAppearance.BorderSize = 0
        Me.CloseApp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CloseApp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseApp.Location = New System.Drawing.Point(440, 428)
        Me.CloseApp.Name = "CloseApp"
        Me.CloseApp.Size = New System.Drawing.Size(80, 33)
        Me.CloseApp.TabIndex = 25
        Me.CloseApp.Text = "E&xit"
        Me.CloseApp.UseVisualStyleBackColor = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblStatus.Location = New System.Drawing.Point(22, 336)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(182, 19)
        Me.lblStatus.TabIndex = 19
        Me.lblStatus.Text = "Copying data from server..."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(500, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "This utility will move a copy of ZenviNix data from your Amazon server to your"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(22, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(464, 19)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "local workstation. You can also use it for remote access to your server."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(22, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(477, 19)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Once transferred, you can use the data to generate reports using ZenviNix"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(22, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(452, 19)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Client or ZenviNix Manager, which must also be installed on your local"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(22, 136)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(490, 19)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Note that the data is for reporting purposes only; Any information that you"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(22, 156)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(430, 19)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "enter locally will not be saved to your Amazon server's database."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(22, 206)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(172, 19)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "function of ZenviNix Client."
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(22, 186)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(495, 19)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "If you need to enter data on your local workstation, use the ""Make Replica"""
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(22, 106)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(89, 19)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "workstation."
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AccessibleDescription = "ZenviNix Downloads"
        Me.LinkLabel1.AccessibleName = "ZenviNix Downloads"
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(361, 236)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(64, 19)
        Me.LinkLabel1.TabIndex = 11
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "this link."
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(22, 236)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(344, 19)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "To install local copies of ZenviNix applications, follow"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(424, 236)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 19)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "For more"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AccessibleDescription = "ZenviNix Help"
        Me.LinkLabel2.AccessibleName = "ZenviNix Help"
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.Location = New System.Drawing.Point(158, 256)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(88, 19)
        Me.LinkLabel2.TabIndex = 13
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "help section"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(240, 256)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(153, 19)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "of the ZenviNix website."
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(22, 286)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(491, 19)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "To begin, select ""Fetch Data"" or ""Connect,"" ignore any ""publisher"" warning"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(22, 306)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(500, 19)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = " messages, and log on to your server with your Amazon Windows password."
        '
        'ComboBoxServers
        '
        Me.ComboBoxServers.AccessibleDescription = "List of ZenviNix Servers"
        Me.ComboBoxServers.AccessibleName = "List of ZenviNix Servers"
        Me.ComboBoxServers.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxServers.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxServers.FormattingEnabled = True
        Me.ComboBoxServers.Location = New System.Drawing.Point(26, 431)
        Me.ComboBoxServers.Name = "ComboBoxServers"
        Me.ComboBoxServers.Size = New System.Drawing.Size(235, 27)
        Me.ComboBoxServers.TabIndex = 22
        Me.ComboBoxServers.Visible = False
        '
        'RefreshData
        '
        Me.RefreshData.AutoSize = True
        Me.RefreshData.FlatAppearance.CheckedBackColor = System.Drawing.Color.Black
        Me.RefreshData.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefreshData.Location = New System.Drawing.Point(26, 396)
        Me.RefreshData.Name = "RefreshData"
        Me.RefreshData.Size = New System.Drawing.Size(330, 23)
        Me.RefreshData.TabIndex = 21
        Me.RefreshData.Text = "&Refresh zip file before download (takes longer)"
        Me.RefreshData.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(22, 366)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(354, 19)
        Me.Label18.TabIndex = 20
        Me.Label18.Text = "Zip file on Amazon server is updated daily at 3:00 AM"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(22, 256)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(140, 19)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "information visit the"
        '
        'RDP
        '
        Me.RDP.AccessibleDescription = "Connect to Server via Remote Desktop"
        Me.RDP.AccessibleName = "Connect to Server via Remote Desktop"
        Me.RDP.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.RDP.FlatAppearance.BorderSize = 0
        Me.RDP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RDP.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RDP.Location = New System.Drawing.Point(353, 428)
        Me.RDP.Name = "RDP"
        Me.RDP.Size = New System.Drawing.Size(80, 33)
        Me.RDP.TabIndex = 24
        Me.RDP.Text = "Co&nnect"
        Me.RDP.UseVisualStyleBackColor = False
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(538, 473)
        Me.Controls.Add(Me.RDP)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.RefreshData)
        Me.Controls.Add(Me.ComboBoxServers)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.CloseApp)
        Me.Controls.Add(Me.FetchData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(50, 50)
        Me.Name = "MainForm"
        Me.Text = "Fetch ZenviNix Data"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FetchData As System.Windows.Forms.Button
    Friend WithEvents CloseApp As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxServers As System.Windows.Forms.ComboBox
    Friend WithEvents RefreshData As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents RDP As System.Windows.Forms.Button

End Class
