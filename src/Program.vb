Module Program
    ''' <summary>
    ''' The main entry point for the application.
    ''' </summary>
    <System.STAThread()> _
    Public Sub Main()
        ' Both must run before the first window exists, hence before Form1 is created.
        System.Windows.Forms.Application.EnableVisualStyles()
        System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)
        System.Windows.Forms.Application.Run(New Form1())
    End Sub

End Module
