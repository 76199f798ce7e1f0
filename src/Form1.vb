Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports PCBI.Automation

Partial Public Class Form1
      Inherits Form

    Public Sub New()
        ' The Me.InitializeComponent call is required for Windows Forms designer support.
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs synchronously on the UI thread, so the form stays unresponsive until the dialog and
    ''' message box close.
    ''' </summary>
    Private Sub button1_Click(sender As Object, e As EventArgs) Handles button1.Click
      ' Shows number of given object type into a gerber file
      ' Check DemoHelper for further information
      DemoHelper.CreateGerberReport()
    End Sub
End Class
