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
        Me.pbIcon = New System.Windows.Forms.PictureBox()
        Me.lblTempMain = New System.Windows.Forms.Label()
        Me.lblTempUnit = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lblHumidity = New System.Windows.Forms.Label()
        Me.tTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblWindSpeed = New System.Windows.Forms.Label()
        Me.lblWindDir = New System.Windows.Forms.Label()
        Me.lblPressure = New System.Windows.Forms.Label()
        Me.WindSock_A1 = New WeatherControl_WindSock_A.WindSock_A()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.pbIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbIcon
        '
        Me.pbIcon.Location = New System.Drawing.Point(254, 6)
        Me.pbIcon.Name = "pbIcon"
        Me.pbIcon.Size = New System.Drawing.Size(48, 48)
        Me.pbIcon.TabIndex = 0
        Me.pbIcon.TabStop = False
        '
        'lblTempMain
        '
        Me.lblTempMain.AutoSize = True
        Me.lblTempMain.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTempMain.Location = New System.Drawing.Point(12, 9)
        Me.lblTempMain.Name = "lblTempMain"
        Me.lblTempMain.Size = New System.Drawing.Size(51, 39)
        Me.lblTempMain.TabIndex = 1
        Me.lblTempMain.Text = "24"
        '
        'lblTempUnit
        '
        Me.lblTempUnit.AutoSize = True
        Me.lblTempUnit.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTempUnit.Location = New System.Drawing.Point(66, 9)
        Me.lblTempUnit.Name = "lblTempUnit"
        Me.lblTempUnit.Size = New System.Drawing.Size(14, 16)
        Me.lblTempUnit.TabIndex = 2
        Me.lblTempUnit.Text = "c"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(308, 32)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(23, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "U"
        Me.tTip1.SetToolTip(Me.Button1, "Update Weather")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(308, 6)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(23, 23)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "S"
        Me.tTip1.SetToolTip(Me.Button2, "Settings and Options")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lblHumidity
        '
        Me.lblHumidity.AutoSize = True
        Me.lblHumidity.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHumidity.Location = New System.Drawing.Point(147, 32)
        Me.lblHumidity.Name = "lblHumidity"
        Me.lblHumidity.Size = New System.Drawing.Size(26, 13)
        Me.lblHumidity.TabIndex = 6
        Me.lblHumidity.Text = "Hm:"
        Me.tTip1.SetToolTip(Me.lblHumidity, "Humidity")
        Me.tTip1.ToolTipTitle = "Tiny Weather"
        '
        'lblWindSpeed
        '
        Me.lblWindSpeed.AutoSize = True
        Me.lblWindSpeed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWindSpeed.Location = New System.Drawing.Point(147, 6)
        Me.lblWindSpeed.Name = "lblWindSpeed"
        Me.lblWindSpeed.Size = New System.Drawing.Size(29, 13)
        Me.lblWindSpeed.TabIndex = 8
        Me.lblWindSpeed.Text = "Spd:"
        Me.tTip1.SetToolTip(Me.lblWindSpeed, "Wind Speed")
        '
        'lblWindDir
        '
        Me.lblWindDir.AutoSize = True
        Me.lblWindDir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWindDir.Location = New System.Drawing.Point(147, 19)
        Me.lblWindDir.Name = "lblWindDir"
        Me.lblWindDir.Size = New System.Drawing.Size(24, 13)
        Me.lblWindDir.TabIndex = 9
        Me.lblWindDir.Text = "Dir:"
        Me.tTip1.SetToolTip(Me.lblWindDir, "Wind Direction")
        '
        'lblPressure
        '
        Me.lblPressure.AutoSize = True
        Me.lblPressure.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPressure.Location = New System.Drawing.Point(147, 45)
        Me.lblPressure.Name = "lblPressure"
        Me.lblPressure.Size = New System.Drawing.Size(21, 13)
        Me.lblPressure.TabIndex = 10
        Me.lblPressure.Text = "Pr:"
        Me.tTip1.SetToolTip(Me.lblPressure, "Pressure _in")
        '
        'WindSock_A1
        '
        Me.WindSock_A1.Angle = 0!
        Me.WindSock_A1.ArcColor = System.Drawing.Color.LawnGreen
        Me.WindSock_A1.ArcWidth = 3!
        Me.WindSock_A1.DrawLabelPoints = False
        Me.WindSock_A1.Location = New System.Drawing.Point(89, 3)
        Me.WindSock_A1.Name = "WindSock_A1"
        Me.WindSock_A1.Size = New System.Drawing.Size(52, 52)
        Me.WindSock_A1.TabIndex = 7
        Me.WindSock_A1.Text = "WindSock_A1"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(333, 59)
        Me.Controls.Add(Me.lblPressure)
        Me.Controls.Add(Me.lblWindDir)
        Me.Controls.Add(Me.lblWindSpeed)
        Me.Controls.Add(Me.WindSock_A1)
        Me.Controls.Add(Me.lblHumidity)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblTempUnit)
        Me.Controls.Add(Me.lblTempMain)
        Me.Controls.Add(Me.pbIcon)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form1"
        Me.Text = "Tiny Weather"
        CType(Me.pbIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblTempMain As System.Windows.Forms.Label
    Friend WithEvents lblTempUnit As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lblHumidity As System.Windows.Forms.Label
    Friend WithEvents tTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents WindSock_A1 As WeatherControl_WindSock_A.WindSock_A
    Friend WithEvents lblWindSpeed As System.Windows.Forms.Label
    Friend WithEvents lblWindDir As System.Windows.Forms.Label
    Friend WithEvents lblPressure As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
