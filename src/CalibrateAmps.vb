Partial Public Class CalibrateAmps

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub CalibrateAmps_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Me.Hide()
        e.Cancel = True
    End Sub

    Private Sub CalibrateAmps_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Public Sub UpdateList()
    End Sub

    Private Sub CalUP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalUP.Click
        Dim I As Single
        ' Val turns the missing-key default "1" into 1 and unreadable text into 0, which the clamp
        ' raises to 0.8.
        I = Val(GetSetting("CHG4S Viewer", "config", "Current Calibration", "1"))
        I = I + 0.01
        ' Clamping after the step keeps the factor within 0.8 to 1.2; e.g. 1.20 + 0.01 stays 1.20.
        If I > 1.2 Then I = 1.2
        If I < 0.8 Then I = 0.8
        ' Two decimals drop Single drift, so 1.0099999 is stored as 1.01. The period
        ' is kept under any locale, as Val reads only a period.
        SaveSetting("CHG4S Viewer", "config", "Current Calibration", I.ToString("0.00", Globalization.CultureInfo.InvariantCulture))
    End Sub

    Private Sub CalDOWN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalDOWN.Click
        Dim I As Single
        I = Val(GetSetting("CHG4S Viewer", "config", "Current Calibration", "1"))
        I = I - 0.01
        ' Same clamp: 0.80 - 0.01 stays 0.80.
        If I > 1.2 Then I = 1.2
        If I < 0.8 Then I = 0.8
        SaveSetting("CHG4S Viewer", "config", "Current Calibration", I.ToString("0.00", Globalization.CultureInfo.InvariantCulture))
    End Sub


    Private Sub CalReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalReset.Click
        SaveSetting("CHG4S Viewer", "config", "Current Calibration", "1.00")
        MsgBox("Calibration has been Reset to factory default.", MsgBoxStyle.OKOnly + MsgBoxStyle.Information, "Charger 6S")
    End Sub
End Class
