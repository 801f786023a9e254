''' <summary>
''' Starts the application with visual styles on and runs TMS9000SampleForm on an STA thread until
''' the form closes.
''' </summary>
Friend NotInheritable Class Program
    Private Sub New()
    End Sub
    <STAThread()> _
    Friend Shared Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(New TMS9000SampleForm())
    End Sub
End Class
