Partial Class Script
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LineOUT As System.Windows.Forms.Label
    Friend WithEvents AmpsOUT As System.Windows.Forms.Label
    Friend WithEvents ErrorOUT As System.Windows.Forms.Label
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ClearBut As System.Windows.Forms.Button
    Friend WithEvents OneSecond As System.Windows.Forms.CheckBox
    Friend WithEvents ChgLoad As System.Windows.Forms.CheckBox
    Friend WithEvents SecOUT As System.Windows.Forms.Label
    Friend WithEvents TestBut As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TestAmps As System.Windows.Forms.NumericUpDown
    Friend WithEvents ResetTest As System.Windows.Forms.Button
    Friend WithEvents ST As System.Windows.Forms.TextBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Script))
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.ST = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.ErrorOUT = New System.Windows.Forms.Label
        Me.SecOUT = New System.Windows.Forms.Label
        Me.LineOUT = New System.Windows.Forms.Label
        Me.AmpsOUT = New System.Windows.Forms.Label
        Me.ClearBut = New System.Windows.Forms.Button
        Me.ResetTest = New System.Windows.Forms.Button
        Me.OneSecond = New System.Windows.Forms.CheckBox
        Me.TestBut = New System.Windows.Forms.Button
        Me.TestAmps = New System.Windows.Forms.NumericUpDown
        Me.ChgLoad = New System.Windows.Forms.CheckBox
        CType(Me.TestAmps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PrintDocument1
        '
        '
        'PrintDialog1
        '
        '
        'ST
        '
        Me.ST.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ST.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST.Location = New System.Drawing.Point(0, 200)
        Me.ST.Multiline = True
        Me.ST.Name = "ST"
        Me.ST.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ST.Size = New System.Drawing.Size(318, 215)
        Me.ST.TabIndex = 0
        Me.ST.Text = "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "1.6A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "3.2A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "4.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "6.4A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "7.2A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "8.0A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "8.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "9.6A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "10.4A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "11.2A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "12A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "12.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "13.6A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;99" & _
            "99" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "14.4A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "15.2A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "16A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "0.8A;9999" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "ENDTEST"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(318, 129)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "DISCHARGE SCRIPT INSTRUCTIONS" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "All commands are not" & _
            " case or space sensitive.  The ; is required." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "Current setting is:" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "AMPS;SECONDS  (discharges at amps for how many sec" & _
            "onds)" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "Flow control commands:" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "ENDCYCLE  (jumps up to the line after the previous ENDCYCLE or the begi" & _
            "nning of the script)" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "If no ENDCYCLE command is found, the script will automatically repeat." & _
            Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "A charge cycle jumps to the next ENDCYCLE or next line if the seconds didn’t " & _
            "time out" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "ENDTEST ends the discharge."
        '
        'ErrorOUT
        '
        Me.ErrorOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ErrorOUT.ForeColor = System.Drawing.Color.Red
        Me.ErrorOUT.Location = New System.Drawing.Point(8, 132)
        Me.ErrorOUT.Name = "ErrorOUT"
        Me.ErrorOUT.Size = New System.Drawing.Size(259, 14)
        Me.ErrorOUT.TabIndex = 2
        Me.ErrorOUT.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SecOUT
        '
        Me.SecOUT.BackColor = System.Drawing.SystemColors.Control
        Me.SecOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.SecOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SecOUT.Location = New System.Drawing.Point(112, 156)
        Me.SecOUT.Name = "SecOUT"
        Me.SecOUT.Size = New System.Drawing.Size(69, 22)
        Me.SecOUT.TabIndex = 104
        Me.SecOUT.Text = "0 Sec"
        Me.SecOUT.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LineOUT
        '
        Me.LineOUT.BackColor = System.Drawing.SystemColors.Control
        Me.LineOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.LineOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LineOUT.Location = New System.Drawing.Point(166, 156)
        Me.LineOUT.Name = "LineOUT"
        Me.LineOUT.Size = New System.Drawing.Size(150, 22)
        Me.LineOUT.TabIndex = 105
        Me.LineOUT.Text = "Line 1 (0.0A)"
        Me.LineOUT.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AmpsOUT
        '
        Me.AmpsOUT.BackColor = System.Drawing.SystemColors.Control
        Me.AmpsOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.AmpsOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AmpsOUT.Location = New System.Drawing.Point(-8, 156)
        Me.AmpsOUT.Name = "AmpsOUT"
        Me.AmpsOUT.Size = New System.Drawing.Size(115, 22)
        Me.AmpsOUT.TabIndex = 106
        Me.AmpsOUT.Text = "0.000 Amps"
        Me.AmpsOUT.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ClearBut
        '
        Me.ClearBut.Enabled = False
        Me.ClearBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ClearBut.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ClearBut.Location = New System.Drawing.Point(253, 132)
        Me.ClearBut.Name = "ClearBut"
        Me.ClearBut.Size = New System.Drawing.Size(64, 21)
        Me.ClearBut.TabIndex = 107
        Me.ClearBut.Text = "Clear Error"
        '
        'ResetTest
        '
        Me.ResetTest.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ResetTest.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ResetTest.Location = New System.Drawing.Point(253, 178)
        Me.ResetTest.Name = "ResetTest"
        Me.ResetTest.Size = New System.Drawing.Size(64, 21)
        Me.ResetTest.TabIndex = 110
        Me.ResetTest.Text = "Reset Test"
        '
        'OneSecond
        '
        Me.OneSecond.Checked = True
        Me.OneSecond.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OneSecond.Location = New System.Drawing.Point(17, 181)
        Me.OneSecond.Name = "OneSecond"
        Me.OneSecond.Size = New System.Drawing.Size(96, 18)
        Me.OneSecond.TabIndex = 111
        Me.OneSecond.Text = "1 Sec Logging"
        '
        'TestBut
        '
        Me.TestBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.TestBut.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.TestBut.Location = New System.Drawing.Point(168, 178)
        Me.TestBut.Name = "TestBut"
        Me.TestBut.Size = New System.Drawing.Size(35, 21)
        Me.TestBut.TabIndex = 112
        Me.TestBut.Text = "Test"
        '
        'TestAmps
        '
        Me.TestAmps.DecimalPlaces = 1
        Me.TestAmps.Location = New System.Drawing.Point(122, 180)
        Me.TestAmps.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.TestAmps.Name = "TestAmps"
        Me.TestAmps.Size = New System.Drawing.Size(52, 20)
        Me.TestAmps.TabIndex = 113
        '
        'ChgLoad
        '
        Me.ChgLoad.Location = New System.Drawing.Point(205, 181)
        Me.ChgLoad.Name = "ChgLoad"
        Me.ChgLoad.Size = New System.Drawing.Size(46, 18)
        Me.ChgLoad.TabIndex = 114
        Me.ChgLoad.Text = "Chg"
        '
        'Script
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(318, 415)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ChgLoad, Me.TestAmps, Me.TestBut, Me.OneSecond, Me.ResetTest, Me.ClearBut, Me.AmpsOUT, Me.SecOUT, Me.ErrorOUT, Me.TextBox1, Me.ST, Me.LineOUT})
        Me.DockPadding.Top = 200
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(328, 444)
        Me.Name = "Script"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Discharge Script"
        CType(Me.TestAmps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
