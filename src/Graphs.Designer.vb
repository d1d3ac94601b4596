Partial Public Class Graphs
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ViewOneSecond As System.Windows.Forms.MenuItem
    Friend WithEvents View As System.Windows.Forms.MenuItem
    Friend WithEvents FilePrint As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ViewAverage As System.Windows.Forms.MenuItem
    Friend WithEvents ViewOptions As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents ViewChgVoltage As System.Windows.Forms.MenuItem
    Friend WithEvents LastCycle As System.Windows.Forms.MenuItem
    Friend WithEvents ViewDschVoltage As System.Windows.Forms.MenuItem
    Friend WithEvents PreviousCycle As System.Windows.Forms.MenuItem

    'Form overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Graphs))
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.FilePrint = New System.Windows.Forms.MenuItem()
        Me.View = New System.Windows.Forms.MenuItem()
        Me.ViewChgVoltage = New System.Windows.Forms.MenuItem()
        Me.ViewDschVoltage = New System.Windows.Forms.MenuItem()
        Me.ViewOptions = New System.Windows.Forms.MenuItem()
        Me.ViewAverage = New System.Windows.Forms.MenuItem()
        Me.ViewOneSecond = New System.Windows.Forms.MenuItem()
        Me.PreviousCycle = New System.Windows.Forms.MenuItem()
        Me.LastCycle = New System.Windows.Forms.MenuItem()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.View, Me.PreviousCycle, Me.LastCycle})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FilePrint})
        Me.MenuItem1.Text = "&File"
        '
        'FilePrint
        '
        Me.FilePrint.Index = 0
        Me.FilePrint.Text = "&Print"
        '
        'View
        '
        Me.View.Index = 1
        Me.View.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ViewChgVoltage, Me.ViewDschVoltage, Me.ViewOptions})
        Me.View.Text = "&View"
        '
        'ViewChgVoltage
        '
        Me.ViewChgVoltage.Checked = True
        Me.ViewChgVoltage.Index = 0
        Me.ViewChgVoltage.Text = "&Charge Voltage"
        '
        'ViewDschVoltage
        '
        Me.ViewDschVoltage.Index = 1
        Me.ViewDschVoltage.Text = "Discharge &Voltage"
        Me.ViewDschVoltage.Visible = False
        '
        'ViewOptions
        '
        Me.ViewOptions.Index = 2
        Me.ViewOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ViewAverage, Me.ViewOneSecond})
        Me.ViewOptions.Text = "&Options"
        '
        'ViewAverage
        '
        Me.ViewAverage.Index = 0
        Me.ViewAverage.Text = "&Average Data"
        '
        'ViewOneSecond
        '
        Me.ViewOneSecond.Index = 1
        Me.ViewOneSecond.Text = "&One Second Logging"
        '
        'PreviousCycle
        '
        Me.PreviousCycle.Index = 2
        Me.PreviousCycle.Text = "&Previous"
        '
        'LastCycle
        '
        Me.LastCycle.Index = 3
        Me.LastCycle.Text = "&Last"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Location = New System.Drawing.Point(141, 10)
        Me.PrintPreviewDialog1.MaximumSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Opacity = 1.0R
        Me.PrintPreviewDialog1.TransparencyKey = System.Drawing.Color.Empty
        Me.PrintPreviewDialog1.Visible = False
        '
        'Graphs
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(392, 248)
        Me.DockPadding.Bottom = 10
        Me.DockPadding.Left = 10
        Me.DockPadding.Right = 10
        Me.DockPadding.Top = 10
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(400, 275)
        Me.Name = "Graphs"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Graphs"

    End Sub
End Class
