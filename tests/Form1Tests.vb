Public Class Form1Tests

    ' Clicks "Start Demo" on a shown Form1. A timer answers the file dialog with fileName, or
    ' cancels it where fileName is Nothing, and closes the "Result" message box.
    ' Returns what the demo wrote to the console.
    Private Shared Function ClickStartDemo(fileName As String) As String
        ' Mono's file dialog starts on the desktop folder; where that is missing, Open only warns.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        Dim output As New StringWriter()
        Console.SetOut(output)
        Using form As New WindowsFormsApplicationCSharp.Form1(), timer As New Timer() With {.Interval = 300}
            AddHandler timer.Tick,
                Sub()
                    For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                        If dialog Is form Then Continue For
                        If dialog.Text = "Result" Then
                            dialog.AcceptButton.PerformClick()
                        ElseIf fileName Is Nothing Then
                            dialog.CancelButton.PerformClick()
                        Else
                            dialog.ActiveControl.Text = fileName
                            dialog.AcceptButton.PerformClick()
                        End If
                    Next
                End Sub
            form.Show()
            timer.Start()
            CType(form.Controls("button1"), Button).PerformClick()
        End Using
        Return output.ToString()
    End Function

    <Fact>
    Public Sub StartDemoReportsTheGerberFilesObjects()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Dim fileName As String = Path.Combine(folder, "demo.gbr")
        ' Two flashes, a line, an arc and a region; the comment, the extended commands, the move,
        ' the region's own D01s and the flash after M02 make no objects.
        File.WriteAllText(fileName, String.Join(Environment.NewLine,
            "G04 not a line: X1Y1D01*", "%FSLAX24Y24*%", "%MOIN*%", "%ADD10C,0.010*%", "D10*",
            "X1000Y0D03*", "X2000Y0D03*", "G01X0Y0D02*", "X5000Y0D01*", "G03X6000Y1000I0J1000D01*",
            "G36*", "X0Y0D02*", "X100Y0D01*", "X100Y100D01*", "X0Y0D01*", "G37*", "M02*", "X0Y0D03*"))

        Dim report As String = ClickStartDemo(fileName)

        Assert.Equal(String.Join(Environment.NewLine, "Report Gerber File demo.gbr", "Pads: 2",
                                 "Lines: 1", "Arcs: 1", "Others: 1", ""), report)
    End Sub

    <Fact>
    Public Sub CancellingTheFileDialogReportsNothing()
        Assert.Equal("", ClickStartDemo(Nothing))
    End Sub
End Class
