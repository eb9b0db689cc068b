<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Generate_Button As System.Windows.Forms.Button
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.FileName = New System.Windows.Forms.TextBox
        Me.ChooseFile = New System.Windows.Forms.Button
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.MainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuFileOpen = New System.Windows.Forms.MenuItem
        Me.MenuExit = New System.Windows.Forms.MenuItem
        Me.MenuAbout = New System.Windows.Forms.MenuItem
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.SliceNoDisplay = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.SliderPanel = New System.Windows.Forms.Panel
        Me.over_val = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Track_Overscan = New System.Windows.Forms.TrackBar
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.pps = New System.Windows.Forms.Label
        Me.ppsx = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.StatusBar = New System.Windows.Forms.StatusBar
        Me.Label6 = New System.Windows.Forms.Label
        Generate_Button = New System.Windows.Forms.Button
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SliderPanel.SuspendLayout()
        CType(Me.Track_Overscan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Generate_Button
        '
        Generate_Button.Location = New System.Drawing.Point(5, 160)
        Generate_Button.Name = "Generate_Button"
        Generate_Button.Size = New System.Drawing.Size(395, 23)
        Generate_Button.TabIndex = 3
        Generate_Button.Text = "Generate"
        Generate_Button.UseVisualStyleBackColor = True
        AddHandler Generate_Button.Click, New System.EventHandler(AddressOf Me.Calculate_Click)

        '
        'FileName
        '
        Me.FileName.AllowDrop = True
        Me.FileName.Location = New System.Drawing.Point(12, 25)
        Me.FileName.Name = "FileName"
        Me.FileName.Size = New System.Drawing.Size(307, 20)
        Me.FileName.TabIndex = 1
        '
        'ChooseFile
        '
        Me.ChooseFile.Location = New System.Drawing.Point(325, 23)
        Me.ChooseFile.Name = "ChooseFile"
        Me.ChooseFile.Size = New System.Drawing.Size(75, 23)
        Me.ChooseFile.TabIndex = 3
        Me.ChooseFile.Text = "Choose File"
        Me.ChooseFile.UseVisualStyleBackColor = True
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.Filter = "PTGui Project Files|*.pts|Hugin Project Files|*.pto"
        Me.OpenFileDialog.Title = "Open Panotools Project File"
        '
        'MainMenu
        '
        Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuAbout})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFileOpen, Me.MenuExit})
        Me.MenuItem1.Text = "File"
        '
        'MenuFileOpen
        '
        Me.MenuFileOpen.Index = 0
        Me.MenuFileOpen.Text = "Open"
        '
        'MenuExit
        '
        Me.MenuExit.Index = 1
        Me.MenuExit.Text = "Exit"
        '
        'MenuAbout
        '
        Me.MenuAbout.Index = 1
        Me.MenuAbout.Text = "About"
        '
        'TrackBar1
        '
        Me.TrackBar1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TrackBar1.LargeChange = 1
        Me.TrackBar1.Location = New System.Drawing.Point(5, 45)
        Me.TrackBar1.Maximum = 36
        Me.TrackBar1.Minimum = 1
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(395, 45)
        Me.TrackBar1.TabIndex = 2
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.TrackBar1.Value = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "2) Number of Slices:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(378, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(19, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "36"
        '
        'SliceNoDisplay
        '
        Me.SliceNoDisplay.AutoSize = True
        Me.SliceNoDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SliceNoDisplay.Location = New System.Drawing.Point(137, 16)
        Me.SliceNoDisplay.Name = "SliceNoDisplay"
        Me.SliceNoDisplay.Size = New System.Drawing.Size(14, 13)
        Me.SliceNoDisplay.TabIndex = 10
        Me.SliceNoDisplay.Text = "1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "1"
        '
        'SliderPanel
        '
        Me.SliderPanel.Controls.Add(Me.over_val)
        Me.SliderPanel.Controls.Add(Me.Label10)
        Me.SliderPanel.Controls.Add(Me.Label9)
        Me.SliderPanel.Controls.Add(Me.Track_Overscan)
        Me.SliderPanel.Controls.Add(Me.Label8)
        Me.SliderPanel.Controls.Add(Me.Label7)
        Me.SliderPanel.Controls.Add(Me.pps)
        Me.SliderPanel.Controls.Add(Me.ppsx)
        Me.SliderPanel.Controls.Add(Generate_Button)
        Me.SliderPanel.Controls.Add(Me.Label1)
        Me.SliderPanel.Controls.Add(Me.SliceNoDisplay)
        Me.SliderPanel.Controls.Add(Me.TrackBar1)
        Me.SliderPanel.Controls.Add(Me.Label3)
        Me.SliderPanel.Controls.Add(Me.Label2)
        Me.SliderPanel.Controls.Add(Me.Label4)
        Me.SliderPanel.Controls.Add(Me.Label5)
        Me.SliderPanel.Enabled = False
        Me.SliderPanel.Location = New System.Drawing.Point(0, 52)
        Me.SliderPanel.Name = "SliderPanel"
        Me.SliderPanel.Size = New System.Drawing.Size(400, 186)
        Me.SliderPanel.TabIndex = 11
        '
        'over_val
        '
        Me.over_val.AutoSize = True
        Me.over_val.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.over_val.Location = New System.Drawing.Point(258, 77)
        Me.over_val.Name = "over_val"
        Me.over_val.Size = New System.Drawing.Size(31, 13)
        Me.over_val.TabIndex = 20
        Me.over_val.Text = "0 px"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(366, 128)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(31, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "5000"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(187, 128)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "0"
        '
        'Track_Overscan
        '
        Me.Track_Overscan.Location = New System.Drawing.Point(179, 96)
        Me.Track_Overscan.Maximum = 50
        Me.Track_Overscan.Name = "Track_Overscan"
        Me.Track_Overscan.Size = New System.Drawing.Size(218, 45)
        Me.Track_Overscan.TabIndex = 17
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(187, 77)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Overscan:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(9, 144)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(191, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "3) Generate Sliced Project Files:"
        '
        'pps
        '
        Me.pps.AutoSize = True
        Me.pps.Location = New System.Drawing.Point(94, 110)
        Me.pps.Name = "pps"
        Me.pps.Size = New System.Drawing.Size(0, 13)
        Me.pps.TabIndex = 14
        '
        'ppsx
        '
        Me.ppsx.AutoSize = True
        Me.ppsx.Location = New System.Drawing.Point(76, 93)
        Me.ppsx.Name = "ppsx"
        Me.ppsx.Size = New System.Drawing.Size(0, 13)
        Me.ppsx.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Slice width:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 110)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Pixels per slice:"
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 244)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Size = New System.Drawing.Size(404, 26)
        Me.StatusBar.TabIndex = 12
        Me.StatusBar.Text = "Idle"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "1) Input File:"
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(404, 270)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.FileName)
        Me.Controls.Add(Me.ChooseFile)
        Me.Controls.Add(Me.SliderPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu
        Me.Name = "Main"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Panotools Slicer"
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SliderPanel.ResumeLayout(False)
        Me.SliderPanel.PerformLayout()
        CType(Me.Track_Overscan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FileName As System.Windows.Forms.TextBox
    Friend WithEvents ChooseFile As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFileOpen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SliceNoDisplay As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SliderPanel As System.Windows.Forms.Panel
    Friend WithEvents ppsx As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pps As System.Windows.Forms.Label
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Track_Overscan As System.Windows.Forms.TrackBar
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents over_val As System.Windows.Forms.Label
End Class
