Imports com.epson.bank.driver

Partial Class TMS9000SampleForm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
            If (Not (components) Is Nothing) Then
                components.Dispose()
            End If
            Dim errResult As ErrorCode = ErrorCode.SUCCESS
            Try
                errResult = TerminateDriver()
                If (ErrorCode.SUCCESS <> errResult) Then
                    ShowErrorMessage(errResult)
                End If
            Catch
                MyBase.Dispose(disposing)
            End Try
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer = Nothing

    Private Sub InitializeComponent()
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnMicrCleaning = New System.Windows.Forms.Button
        Me.btnConfig = New System.Windows.Forms.Button
        Me.btnScanCancel = New System.Windows.Forms.Button
        Me.btnScan = New System.Windows.Forms.Button
        Me.stImage4IRFront = New System.Windows.Forms.PictureBox
        Me.stImage4RGBBack = New System.Windows.Forms.PictureBox
        Me.stImage4IRBack = New System.Windows.Forms.PictureBox
        Me.stImage4RGBFront = New System.Windows.Forms.PictureBox
        Me.stMicrText = New System.Windows.Forms.Label
        Me.edtMicrText = New System.Windows.Forms.TextBox
        Me.stImage2Front = New System.Windows.Forms.PictureBox
        Me.stImage2Back = New System.Windows.Forms.PictureBox
        Me.btnPrint = New System.Windows.Forms.Button
        CType(Me.stImage4IRFront, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stImage4RGBBack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stImage4IRBack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stImage4RGBFront, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stImage2Front, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stImage2Back, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(500, 495)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(90, 25)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnMicrCleaning
        '
        Me.btnMicrCleaning.Location = New System.Drawing.Point(300, 495)
        Me.btnMicrCleaning.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMicrCleaning.Name = "btnMicrCleaning"
        Me.btnMicrCleaning.Size = New System.Drawing.Size(90, 25)
        Me.btnMicrCleaning.TabIndex = 10
        Me.btnMicrCleaning.Text = "MICR Cleaning"
        Me.btnMicrCleaning.UseVisualStyleBackColor = True
        '
        'btnConfig
        '
        Me.btnConfig.Location = New System.Drawing.Point(12, 495)
        Me.btnConfig.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnConfig.Name = "btnConfig"
        Me.btnConfig.Size = New System.Drawing.Size(90, 25)
        Me.btnConfig.TabIndex = 9
        Me.btnConfig.Text = "Config"
        Me.btnConfig.UseVisualStyleBackColor = True
        '
        'btnScanCancel
        '
        Me.btnScanCancel.Location = New System.Drawing.Point(204, 495)
        Me.btnScanCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnScanCancel.Name = "btnScanCancel"
        Me.btnScanCancel.Size = New System.Drawing.Size(90, 25)
        Me.btnScanCancel.TabIndex = 8
        Me.btnScanCancel.Text = "ScanCancel"
        Me.btnScanCancel.UseVisualStyleBackColor = True
        '
        'btnScan
        '
        Me.btnScan.Location = New System.Drawing.Point(108, 495)
        Me.btnScan.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnScan.Name = "btnScan"
        Me.btnScan.Size = New System.Drawing.Size(90, 25)
        Me.btnScan.TabIndex = 7
        Me.btnScan.Text = "Scan"
        Me.btnScan.UseVisualStyleBackColor = True
        '
        'stImage4IRFront
        '
        Me.stImage4IRFront.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.stImage4IRFront.Location = New System.Drawing.Point(304, 148)
        Me.stImage4IRFront.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stImage4IRFront.Name = "stImage4IRFront"
        Me.stImage4IRFront.Size = New System.Drawing.Size(286, 119)
        Me.stImage4IRFront.TabIndex = 18
        Me.stImage4IRFront.TabStop = False
        '
        'stImage4RGBBack
        '
        Me.stImage4RGBBack.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.stImage4RGBBack.Location = New System.Drawing.Point(12, 275)
        Me.stImage4RGBBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stImage4RGBBack.Name = "stImage4RGBBack"
        Me.stImage4RGBBack.Size = New System.Drawing.Size(286, 119)
        Me.stImage4RGBBack.TabIndex = 17
        Me.stImage4RGBBack.TabStop = False
        '
        'stImage4IRBack
        '
        Me.stImage4IRBack.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.stImage4IRBack.Location = New System.Drawing.Point(304, 275)
        Me.stImage4IRBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stImage4IRBack.Name = "stImage4IRBack"
        Me.stImage4IRBack.Size = New System.Drawing.Size(286, 119)
        Me.stImage4IRBack.TabIndex = 16
        Me.stImage4IRBack.TabStop = False
        '
        'stImage4RGBFront
        '
        Me.stImage4RGBFront.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.stImage4RGBFront.Location = New System.Drawing.Point(12, 148)
        Me.stImage4RGBFront.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stImage4RGBFront.Name = "stImage4RGBFront"
        Me.stImage4RGBFront.Size = New System.Drawing.Size(286, 119)
        Me.stImage4RGBFront.TabIndex = 15
        Me.stImage4RGBFront.TabStop = False
        '
        'stMicrText
        '
        Me.stMicrText.AutoSize = True
        Me.stMicrText.Location = New System.Drawing.Point(12, 32)
        Me.stMicrText.Name = "stMicrText"
        Me.stMicrText.Size = New System.Drawing.Size(60, 13)
        Me.stMicrText.TabIndex = 14
        Me.stMicrText.Text = "MICR Data"
        '
        'edtMicrText
        '
        Me.edtMicrText.Location = New System.Drawing.Point(79, 28)
        Me.edtMicrText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.edtMicrText.Name = "edtMicrText"
        Me.edtMicrText.Size = New System.Drawing.Size(510, 20)
        Me.edtMicrText.TabIndex = 13
        '
        'stImage2Front
        '
        Me.stImage2Front.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.stImage2Front.Location = New System.Drawing.Point(14, 65)
        Me.stImage2Front.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stImage2Front.Name = "stImage2Front"
        Me.stImage2Front.Size = New System.Drawing.Size(576, 204)
        Me.stImage2Front.TabIndex = 19
        Me.stImage2Front.TabStop = False
        '
        'stImage2Back
        '
        Me.stImage2Back.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.stImage2Back.Location = New System.Drawing.Point(12, 275)
        Me.stImage2Back.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.stImage2Back.Name = "stImage2Back"
        Me.stImage2Back.Size = New System.Drawing.Size(578, 204)
        Me.stImage2Back.TabIndex = 20
        Me.stImage2Back.TabStop = False
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(396, 495)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(90, 25)
        Me.btnPrint.TabIndex = 21
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'TMS9000SampleForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(601, 528)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.stImage4IRFront)
        Me.Controls.Add(Me.stImage4RGBBack)
        Me.Controls.Add(Me.stImage4IRBack)
        Me.Controls.Add(Me.stImage4RGBFront)
        Me.Controls.Add(Me.stMicrText)
        Me.Controls.Add(Me.edtMicrText)
        Me.Controls.Add(Me.stImage2Front)
        Me.Controls.Add(Me.stImage2Back)
        Me.Controls.Add(Me.btnMicrCleaning)
        Me.Controls.Add(Me.btnConfig)
        Me.Controls.Add(Me.btnScanCancel)
        Me.Controls.Add(Me.btnScan)
        Me.Controls.Add(Me.btnExit)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "TMS9000SampleForm"
        Me.Text = "TMS9000SampleForm"
        CType(Me.stImage4IRFront, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.stImage4RGBBack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.stImage4IRBack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.stImage4RGBFront, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.stImage2Front, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.stImage2Back, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents btnExit As System.Windows.Forms.Button
    Private WithEvents btnMicrCleaning As System.Windows.Forms.Button
    Private WithEvents btnConfig As System.Windows.Forms.Button
    Private WithEvents btnScanCancel As System.Windows.Forms.Button
    Private WithEvents btnScan As System.Windows.Forms.Button
    Private WithEvents stImage4IRFront As System.Windows.Forms.PictureBox
    Private WithEvents stImage4RGBBack As System.Windows.Forms.PictureBox
    Private WithEvents stImage4IRBack As System.Windows.Forms.PictureBox
    Private WithEvents stImage4RGBFront As System.Windows.Forms.PictureBox
    Private WithEvents stMicrText As System.Windows.Forms.Label
    Private WithEvents edtMicrText As System.Windows.Forms.TextBox
    Private WithEvents stImage2Front As System.Windows.Forms.PictureBox
    Private WithEvents stImage2Back As System.Windows.Forms.PictureBox
    Private WithEvents btnPrint As System.Windows.Forms.Button
End Class
