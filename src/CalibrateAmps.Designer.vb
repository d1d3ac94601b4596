Partial Public Class CalibrateAmps
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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


    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents CalDOWN As System.Windows.Forms.Button
    Friend WithEvents CalReset As System.Windows.Forms.Button
    Friend WithEvents CalUP As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CalibrateAmps))
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.CalReset = New System.Windows.Forms.Button
        Me.CalDOWN = New System.Windows.Forms.Button
        Me.CalUP = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(14, 17)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(494, 353)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "The factory charge current reading of the EvtaRix 6S charger is accurate to 10%." & _
        "  However, the cell-to-cell relative current readings are accurate to 1%.  It is " & _
        "the cell-to-cell relative readings that are the most important.  Typical cell cyc" & _
        "le life is 500 cycles, which means the cells will have 80% capacity at the 500 th" & _
        " cycle.  Realistically, temperature difference and physical parameters in the cel" & _
        "l make the cells age at different rates from one another.  That means the relativ" & _
        "e cell capacities of the individual cells will start to diverge as the pack ages." & _
        vbCrLf & vbCrLf & _
        "The charge bars in this viewer are exponential, so they will mostly show the las" & _
        "t 20% of the cell capacity.  They should always read similar capacities when the" & _
        " pack is new, but they will begin to diverge as the pack becomes older.  Charge " & _
        "Divergence on charge over 20% means that a cell needs to be replaced." & _
        vbCrLf & vbCrLf & _
        "Note:  The charge bars are only accurate when the pack is discharged first.  Topp" & _
        "ing off a pack will not allow enough charge current for an accurate measurement." & _
        "  The Nominal Cell capacity that is written on the pack should be entered into the" & _
        " box above the bars." & vbCrLf & vbCrLf & _
        "This viewer can be manually calibrated by fully charging a pack of known capacity" & _
        " and clicking the Calibrate + or Calibrate – buttons.  The calibration is saved i" & _
        "n the viewer." & vbCrLf & vbCrLf & _
        "TO CALIBRATE CELL CAPACITY:" & vbCrLf & vbCrLf & "Step 1)  Charge an empty pack of known capacity." & _
        vbCrLf & vbCrLf & "Step 2)  Click the Calibrate buttons while watching the pack capacity on" & _
        " the main viewer screen.  When the maximum cell capacity is equal to the nominal" & _
        " cell capacity, the viewer is calibrated.  Settings are saved for future charges." & _
        ""
        '
        'CalReset
        '
        Me.CalReset.Location = New System.Drawing.Point(224, 395)
        Me.CalReset.Name = "CalReset"
        Me.CalReset.TabIndex = 1
        Me.CalReset.Text = "Reset"
        '
        'CalDOWN
        '
        Me.CalDOWN.Location = New System.Drawing.Point(329, 394)
        Me.CalDOWN.Name = "CalDOWN"
        Me.CalDOWN.TabIndex = 2
        Me.CalDOWN.Text = "Calibrate --"
        '
        'CalUP
        '
        Me.CalUP.Location = New System.Drawing.Point(119, 395)
        Me.CalUP.Name = "CalUP"
        Me.CalUP.TabIndex = 4
        Me.CalUP.Text = "Calibrate +"
        '
        'CalibrateAmps
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(523, 440)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CalUP, Me.CalDOWN, Me.CalReset, Me.TextBox1})
        Me.DockPadding.Bottom = 10
        Me.DockPadding.Left = 10
        Me.DockPadding.Right = 10
        Me.DockPadding.Top = 10
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(335, 304)
        Me.Name = "CalibrateAmps"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Capacity Calibration"
        Me.ResumeLayout(False)

    End Sub

End Class
