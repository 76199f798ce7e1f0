' Builds an object-count report for one Gerber file the user picks, through the PCBI automation
' API. It initializes automation, opens a new window with a freshly created job, and takes its
' "pcb" step. The chosen file is added to that step as a layer, its objects are tallied by type,
' and the totals go to both the console and a message box. If the dialog is cancelled, nothing is
' counted or reported.
Imports System
Imports System.Windows.Forms
Imports PCBI.Automation
Imports System.Runtime.InteropServices


Class DemoHelper

  Public Shared Sub CreateGerberReport
    ' Shows Number of given objects of a given gerber file
    ' Init Automation
    IAutomation.IAutomationInit

    ' Create new temp PCBInvestigator Window
    Dim IPCBIWindow As PCBI.Automation.IPCBIWindow = PCBI.Automation.IAutomation.CreateNewPCBIWindow(False, False)
    ' The step name given here must match the one requested from GetStep below.
    Dim JobDirectory As String = IPCBIWindow.CreateNewJobDirectory("C:\tests\FirstTestJob", "FirstTestJob", "pcb")
    IPCBIWindow.LoadODBJob(JobDirectory)
    Dim MyStep As IStep = IPCBIWindow.GetStep("pcb")
    Dim openFileDialog As New OpenFileDialog()
    openFileDialog.Title = "Select gerber file for demo application"

    ' Only OK sets bOpen; Cancel or closing the dialog skips the report.
    Dim bOpen As Boolean = openFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK

    If bOpen Then
      ' Add the gerber file as a layer and get it
      Dim MyGerberLayer As String = MyStep.AddGerberLayer(openFileDialog.FileName, False)
      ' AddGerberLayer returns the layer's name, which is then used to fetch the layer.
      Dim MyLayer As ILayer = MyStep.GetLayer(MyGerberLayer)
      Dim numberPads As Integer = 0
      Dim numberLines As Integer = 0
      Dim numberArcs As Integer = 0
      Dim numberOther As Integer = 0
      ' Iterate over all the objects and count the ones needed
      For Each LayerObject As PCBI.Automation.IObject In MyLayer.GetAllLayerObjects()
        If(LayerObject.Type() = PCBI.Automation.IObjectType.Pad) Then
          numberPads = numberPads + 1
        Else If(LayerObject.Type() = PCBI.Automation.IObjectType.Line) Then
          numberLines = numberLines + 1
        Else If(LayerObject.Type() = PCBI.Automation.IObjectType.Arc) Then
          numberArcs = numberArcs + 1
        Else
          numberOther = numberOther + 1
        End If
      Next

      ' Write report to the console
      System.Console.WriteLine("Report Gerber File " + MyGerberLayer)
      System.Console.WriteLine("Pads: " + numberPads.ToString())
      System.Console.WriteLine("Lines: " + numberLines.ToString())
      System.Console.WriteLine("Arcs: " + numberArcs.ToString())
      System.Console.WriteLine("Others: " + numberOther.ToString())

      MessageBox.Show("Report Gerber File " + MyGerberLayer +
                      Environment.NewLine + "Pads: " + numberPads.ToString() +
                      Environment.NewLine + "Lines: " + numberLines.ToString() +
                      Environment.NewLine + "Arcs: " + numberArcs.ToString() +
                      Environment.NewLine + "Others: " + numberOther.ToString(), "Result", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End If
    ' Reached on both the OK and the cancel path.
    openFileDialog.Dispose()

  End Sub




End Class
