Partial Class Form1

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.CoolButton1 = New GardeVel.CoolButton
        Me.CoolButton2 = New GardeVel.CoolButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CoolButton3 = New GardeVel.CoolButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.CoolButton4 = New GardeVel.CoolButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.CoolButton5 = New GardeVel.CoolButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.CoolButton6 = New GardeVel.CoolButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.CoolButton7 = New GardeVel.CoolButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.CoolButton8 = New GardeVel.CoolButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.CoolButton9 = New GardeVel.CoolButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.CoolButton10 = New GardeVel.CoolButton
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.CoolButton11 = New GardeVel.CoolButton
        Me.Label12 = New System.Windows.Forms.Label
        Me.CoolButton12 = New GardeVel.CoolButton
        Me.Label13 = New System.Windows.Forms.Label
        Me.CoolButton13 = New GardeVel.CoolButton
        Me.cboVoice = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'CoolButton1
        '
        Me.CoolButton1.ClickSoundFile = ""
        Me.CoolButton1.ClickSpeechText = Nothing
        Me.CoolButton1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CoolButton1.HoverSoundFile = ""
        Me.CoolButton1.HoverSpeechText = Nothing
        Me.CoolButton1.Image = Nothing
        Me.CoolButton1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CoolButton1.Location = New System.Drawing.Point(168, 8)
        Me.CoolButton1.Name = "CoolButton1"
        Me.CoolButton1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CoolButton1.ShowTextEffects = False
        Me.CoolButton1.Size = New System.Drawing.Size(144, 32)
        Me.CoolButton1.TabIndex = 0
        Me.CoolButton1.TabStop = False
        Me.CoolButton1.Text = "Registered Version"
        '
        'CoolButton2
        '
        Me.CoolButton2.ButtonTheme = GardeVel.CoolButton.Themes.LiquidChrome_XP_w_Sound
        Me.CoolButton2.ClickSoundFile = ""
        Me.CoolButton2.ClickSpeechText = ""
        Me.CoolButton2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CoolButton2.HoverSoundFile = ""
        Me.CoolButton2.HoverSpeechText = ""
        Me.CoolButton2.Image = Nothing
        Me.CoolButton2.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CoolButton2.Location = New System.Drawing.Point(168, 56)
        Me.CoolButton2.Name = "CoolButton2"
        Me.CoolButton2.ShowTextEffects = False
        Me.CoolButton2.Size = New System.Drawing.Size(144, 32)
        Me.CoolButton2.TabIndex = 1
        Me.CoolButton2.Text = "Trial Version"
        Me.CoolButton2.ThemeColor = System.Drawing.Color.Gainsboro
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Liquid Chrome XP w/sound"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Soft Glass XP w/speech"
        '
        'CoolButton3
        '
        Me.CoolButton3.ButtonTheme = GardeVel.CoolButton.Themes.SoftGlass_XP_w_Speech
        Me.CoolButton3.ClickSoundFile = Nothing
        Me.CoolButton3.ClickSpeechText = Nothing
        Me.CoolButton3.HoverSoundFile = Nothing
        Me.CoolButton3.HoverSpeechText = Nothing
        Me.CoolButton3.Image = Nothing
        Me.CoolButton3.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CoolButton3.Location = New System.Drawing.Point(168, 104)
        Me.CoolButton3.Name = "CoolButton3"
        Me.CoolButton3.Size = New System.Drawing.Size(144, 32)
        Me.CoolButton3.TabIndex = 4
        Me.CoolButton3.Text = "Trial Version"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Windows XP"
        '
        'CoolButton4
        '
        Me.CoolButton4.ButtonTheme = GardeVel.CoolButton.Themes.Windows_XP
        Me.CoolButton4.ClickSoundFile = Nothing
        Me.CoolButton4.ClickSpeechText = Nothing
        Me.CoolButton4.HoverSoundFile = Nothing
        Me.CoolButton4.HoverSpeechText = Nothing
        Me.CoolButton4.Image = Nothing
        Me.CoolButton4.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CoolButton4.Location = New System.Drawing.Point(168, 152)
        Me.CoolButton4.Name = "CoolButton4"
        Me.CoolButton4.Size = New System.Drawing.Size(144, 32)
        Me.CoolButton4.TabIndex = 6
        Me.CoolButton4.Text = "Trial Version"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "MSN Login Button"
        '
        'CoolButton5
        '
        Me.CoolButton5.ButtonTheme = GardeVel.CoolButton.Themes.MSN_Login_Button
        Me.CoolButton5.ClickSoundFile = Nothing
        Me.CoolButton5.ClickSpeechText = Nothing
        Me.CoolButton5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CoolButton5.ForeColor = System.Drawing.Color.LightPink
        Me.CoolButton5.HoverSoundFile = Nothing
        Me.CoolButton5.HoverSpeechText = Nothing
        Me.CoolButton5.Image = Nothing
        Me.CoolButton5.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CoolButton5.Location = New System.Drawing.Point(168, 200)
        Me.CoolButton5.Name = "CoolButton5"
        Me.CoolButton5.Size = New System.Drawing.Size(144, 32)
        Me.CoolButton5.TabIndex = 8
        Me.CoolButton5.Text = "Trial Version"
        Me.CoolButton5.ThemeColor = System.Drawing.Color.DodgerBlue
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 208)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Aqua Button"
        '
        'CoolButton6
        '
        Me.CoolButton6.ButtonTheme = GardeVel.CoolButton.Themes.Aqua_Button
        Me.CoolButton6.ClickSoundFile = Nothing
        Me.CoolButton6.ClickSpeechText = Nothing
        Me.CoolButton6.HoverSoundFile = Nothing
        Me.CoolButton6.HoverSpeechText = Nothing
        Me.CoolButton6.Image = Nothing
        Me.CoolButton6.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CoolButton6.Location = New System.Drawing.Point(176, 248)
        Me.CoolButton6.Name = "CoolButton6"
        Me.CoolButton6.Size = New System.Drawing.Size(136, 32)
        Me.CoolButton6.TabIndex = 10
        Me.CoolButton6.Text = "Trial Version"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 256)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Hover 3D Button"
        '
        'CoolButton7
        '
        Me.CoolButton7.ButtonTheme = GardeVel.CoolButton.Themes.Hover_3D_Button
        Me.CoolButton7.ClickSoundFile = Nothing
        Me.CoolButton7.ClickSpeechText = Nothing
        Me.CoolButton7.HoverSoundFile = Nothing
        Me.CoolButton7.HoverSpeechText = Nothing
        Me.CoolButton7.Image = Nothing
        Me.CoolButton7.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CoolButton7.Location = New System.Drawing.Point(176, 296)
        Me.CoolButton7.Name = "CoolButton7"
        Me.CoolButton7.Size = New System.Drawing.Size(136, 32)
        Me.CoolButton7.TabIndex = 12
        Me.CoolButton7.Text = "Trial Version"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 304)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 16)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Office XP Button"
        '
        'CoolButton8
        '
        Me.CoolButton8.ButtonTheme = GardeVel.CoolButton.Themes.Office_XP_Button
        Me.CoolButton8.ClickSoundFile = Nothing
        Me.CoolButton8.ClickSpeechText = Nothing
        Me.CoolButton8.HoverSoundFile = Nothing
        Me.CoolButton8.HoverSpeechText = Nothing
        Me.CoolButton8.Image = Nothing
        Me.CoolButton8.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CoolButton8.Location = New System.Drawing.Point(176, 344)
        Me.CoolButton8.Name = "CoolButton8"
        Me.CoolButton8.Size = New System.Drawing.Size(136, 32)
        Me.CoolButton8.TabIndex = 14
        Me.CoolButton8.Text = "Trial Version"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 352)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 16)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Office 2003"
        '
        'CoolButton9
        '
        Me.CoolButton9.BackColor = System.Drawing.SystemColors.Control
        Me.CoolButton9.ButtonTheme = GardeVel.CoolButton.Themes.Office_2003
        Me.CoolButton9.ClickSoundFile = Nothing
        Me.CoolButton9.ClickSpeechText = Nothing
        Me.CoolButton9.HoverSoundFile = Nothing
        Me.CoolButton9.HoverSpeechText = Nothing
        Me.CoolButton9.Image = Nothing
        Me.CoolButton9.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CoolButton9.Location = New System.Drawing.Point(176, 392)
        Me.CoolButton9.Name = "CoolButton9"
        Me.CoolButton9.Size = New System.Drawing.Size(136, 32)
        Me.CoolButton9.TabIndex = 16
        Me.CoolButton9.Text = "Trial Version"
        Me.CoolButton9.ThemeColor = System.Drawing.Color.LightGray
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 400)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 16)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Macintosh"
        '
        'CoolButton10
        '
        Me.CoolButton10.ClickSoundFile = ""
        Me.CoolButton10.ClickSpeechText = Nothing
        Me.CoolButton10.HoverSoundFile = ""
        Me.CoolButton10.HoverSpeechText = Nothing
        Me.CoolButton10.Image = CType(resources.GetObject("CoolButton10.Image"), System.Drawing.Image)
        Me.CoolButton10.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CoolButton10.Location = New System.Drawing.Point(360, 32)
        Me.CoolButton10.Name = "CoolButton10"
        Me.CoolButton10.Size = New System.Drawing.Size(80, 88)
        Me.CoolButton10.TabIndex = 18
        Me.CoolButton10.Text = "Trial Version"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(328, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 16)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Button with image"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(328, 136)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(144, 16)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Button with image and text"
        '
        'CoolButton11
        '
        Me.CoolButton11.ButtonTheme = GardeVel.CoolButton.Themes.LiquidChrome_XP_w_Sound
        Me.CoolButton11.ClickSoundFile = Nothing
        Me.CoolButton11.ClickSpeechText = Nothing
        Me.CoolButton11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CoolButton11.ForeColor = System.Drawing.Color.Green
        Me.CoolButton11.HoverSoundFile = Nothing
        Me.CoolButton11.HoverSpeechText = Nothing
        Me.CoolButton11.Image = CType(resources.GetObject("CoolButton11.Image"), System.Drawing.Image)
        Me.CoolButton11.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.CoolButton11.Location = New System.Drawing.Point(328, 152)
        Me.CoolButton11.Name = "CoolButton11"
        Me.CoolButton11.ShowTextEffects = False
        Me.CoolButton11.Size = New System.Drawing.Size(136, 32)
        Me.CoolButton11.TabIndex = 21
        Me.CoolButton11.Text = "Trial Version"
        Me.CoolButton11.ThemeColor = System.Drawing.Color.Aquamarine
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(328, 200)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(144, 32)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Button with background image (overrides theme)"
        '
        'CoolButton12
        '
        Me.CoolButton12.BackgroundImage = CType(resources.GetObject("CoolButton12.BackgroundImage"), System.Drawing.Image)
        Me.CoolButton12.ClickSoundFile = Nothing
        Me.CoolButton12.ClickSpeechText = Nothing
        Me.CoolButton12.HoverSoundFile = Nothing
        Me.CoolButton12.HoverSpeechText = Nothing
        Me.CoolButton12.Image = Nothing
        Me.CoolButton12.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CoolButton12.Location = New System.Drawing.Point(344, 240)
        Me.CoolButton12.Name = "CoolButton12"
        Me.CoolButton12.Size = New System.Drawing.Size(120, 32)
        Me.CoolButton12.TabIndex = 23
        Me.CoolButton12.Text = "Trial Version"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.MediumVioletRed
        Me.Label13.Location = New System.Drawing.Point(328, 280)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(160, 104)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Click the button below to get the unrestricted registered version and the compl" & _
            "ete Visual Basic .NET source code for only $49.95  The Text Property can be cha" & _
            "nged in the registered version"
        '
        'CoolButton13
        '
        Me.CoolButton13.ButtonTheme = GardeVel.CoolButton.Themes.MSN_Login_Button
        Me.CoolButton13.ClickSoundFile = Nothing
        Me.CoolButton13.ClickSpeechText = Nothing
        Me.CoolButton13.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CoolButton13.ForeColor = System.Drawing.Color.Red
        Me.CoolButton13.HoverSoundFile = Nothing
        Me.CoolButton13.HoverSpeechText = Nothing
        Me.CoolButton13.Image = Nothing
        Me.CoolButton13.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CoolButton13.Location = New System.Drawing.Point(336, 392)
        Me.CoolButton13.Name = "CoolButton13"
        Me.CoolButton13.Size = New System.Drawing.Size(144, 32)
        Me.CoolButton13.TabIndex = 25
        Me.CoolButton13.Text = "Buy"
        Me.CoolButton13.ThemeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'cboVoice
        '
        Me.cboVoice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVoice.Location = New System.Drawing.Point(8, 72)
        Me.cboVoice.Name = "cboVoice"
        Me.cboVoice.Size = New System.Drawing.Size(120, 22)
        Me.cboVoice.TabIndex = 26
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(496, 445)
        Me.Controls.Add(Me.cboVoice)
        Me.Controls.Add(Me.CoolButton13)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.CoolButton12)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.CoolButton11)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.CoolButton10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.CoolButton9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.CoolButton8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CoolButton7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CoolButton6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CoolButton5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CoolButton4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CoolButton3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CoolButton2)
        Me.Controls.Add(Me.CoolButton1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cool .NET Buttons Demo"
        Me.ResumeLayout(False)

    End Sub

    Dim WithEvents CoolButton1 As GardeVel.CoolButton
	Friend WithEvents CoolButton2 As GardeVel.CoolButton
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents CoolButton3 As GardeVel.CoolButton
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents CoolButton4 As GardeVel.CoolButton
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents CoolButton5 As GardeVel.CoolButton
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents CoolButton6 As GardeVel.CoolButton
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents CoolButton7 As GardeVel.CoolButton
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents CoolButton8 As GardeVel.CoolButton
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents CoolButton9 As GardeVel.CoolButton
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents CoolButton10 As GardeVel.CoolButton
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents CoolButton11 As GardeVel.CoolButton
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents CoolButton12 As GardeVel.CoolButton
	Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CoolButton13 As GardeVel.CoolButton
	Friend WithEvents cboVoice As System.Windows.Forms.ComboBox

End Class
