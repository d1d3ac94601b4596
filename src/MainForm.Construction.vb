' Builds and tears down the main form and holds its shared fields: an EEPROM buffer, three ComPort
' objects, meter and temp arrays, and one instance of each child window.
#Region "Imports"

Imports System
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Drawing
Imports ACOMPORTLib
Imports Microsoft.Win32
Imports System.Windows.Forms

#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components may be Nothing, and it is released only when disposing is True.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region " Variables "

    ''' <summary>
    ''' Upper bound 300 gives 301 elements, indexes 0 through 300.
    ''' </summary>
    Dim EEPROM(300) As Integer
    Dim m_ComPort As New ComPort
    Dim m_ComPort2 As New ComPort
    Dim m_ComPort3 As New ComPort
    ''' <summary>
    ''' Bound 20 gives 21 elements, as in TempData.
    ''' </summary>
    Dim MeterData(20) As Int16
    Dim TempData(20) As Int16
    Dim GraphsWin As New Graphs
    Dim AboutWin As New About
    Dim CalibrateAmpsWin As New CalibrateAmps
    Dim CalibrationWin As New Calibration
    Dim ScriptWin As New Script

#End Region

End Class
