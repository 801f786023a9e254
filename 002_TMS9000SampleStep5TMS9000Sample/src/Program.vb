Friend NotInheritable Class Program
    Private Sub New()
    End Sub
    <STAThread()> _
    Friend Shared Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        ' The name is shared by every process, so a second copy that opens it gets the same mutex.
        Dim mutex As New Threading.Mutex(False, "Mutex EPSON TM-S9000 Sample Program Step5")    ' Create a mutex in ownershipless state.
        ' Check whether the name mutex is already launched.
        If Not (mutex.WaitOne(0, False)) Then                                                   ' A mutex with the name is already existing.
            MessageBox.Show("Already launched the application.", "Duplicate Running", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' The mutex stays owned until the main form closes, so a second copy is refused the whole
        ' time.
        Application.Run(New TMS9000SampleForm())

        mutex.ReleaseMutex()
    End Sub
End Class
