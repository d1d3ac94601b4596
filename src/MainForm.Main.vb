' Entry point: shows a new MainForm and runs its message loop until that form closes.
Imports System.Data.OleDb
Imports System.Resources
Imports System.ComponentModel
Imports System.Math
Imports System.Threading
Imports System.Drawing.Drawing2D
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for clipboard, drag-and-drop and common
    ''' dialogs.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New MainForm)
    End Sub

End Class
