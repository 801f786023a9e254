Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What a test needs to run a program's window as a user would: a device folder named by
''' MFDEVICE_DIR, a working folder for ScanResult, and a watcher that answers the dialogs the
''' program shows (on any thread) and records them as "caption|text".
''' </summary>
Public Class Harness
    Implements IDisposable

    Public ReadOnly DeviceDir As String
    Public ReadOnly WorkDir As String
    Public ReadOnly Dialogs As New List(Of String)
    ''' <summary>The button pressed in a message box, from its caption.</summary>
    Public Answer As Func(Of String, String) = Function(strCaption) "OK"
    ''' <summary>Runs on the dialog's own thread when a configuration dialog has opened.</summary>
    Public Configure As Action(Of Form) = Nothing

    Private ReadOnly m_strOldDir As String
    Private ReadOnly m_objSeen As New List(Of Form)
    Private m_bStop As Boolean = False
    Private ReadOnly m_objWatcher As Thread

    Public Sub New()
        Dim strRoot As String = Path.Combine(Path.GetTempPath(), "mfdevice-test-" & Guid.NewGuid().ToString("N"))
        DeviceDir = Path.Combine(strRoot, "device")
        WorkDir = Path.Combine(strRoot, "work")
        Directory.CreateDirectory(Path.Combine(DeviceDir, "feeder"))
        Directory.CreateDirectory(WorkDir)
        Environment.SetEnvironmentVariable("MFDEVICE_DIR", DeviceDir)
        m_strOldDir = Directory.GetCurrentDirectory()
        Directory.SetCurrentDirectory(WorkDir)
        m_objWatcher = New Thread(AddressOf Watch)
        m_objWatcher.IsBackground = True
        m_objWatcher.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_bStop = True
        m_objWatcher.Join()
        Directory.SetCurrentDirectory(m_strOldDir)
    End Sub

    ''' <summary>
    ''' A document in the feeder: a light picture with a red mark (bright in IR) at its lower right,
    ''' and an optional MICR line. Print data is drawn at its upper left.
    ''' </summary>
    Public Sub AddDocument(ByVal strName As String, Optional ByVal strMicr As String = Nothing)
        Using objPicture As New Bitmap(400, 180)
            Using objGraphics As Graphics = Graphics.FromImage(objPicture)
                objGraphics.Clear(Color.FromArgb(240, 235, 220))
                objGraphics.FillRectangle(Brushes.Red, 300, 100, 60, 40)
            End Using
            objPicture.Save(Path.Combine(DeviceDir, "feeder", strName & ".png"), Imaging.ImageFormat.Png)
        End Using
        If strMicr IsNot Nothing Then
            File.WriteAllText(Path.Combine(DeviceDir, "feeder", strName & ".micr"), strMicr & vbLf)
        End If
    End Sub

    Public Sub SetDevice(ByVal strIni As String)
        File.WriteAllText(Path.Combine(DeviceDir, "device.ini"), strIni)
    End Sub

    Public Function DeviceFile(ByVal strRelative As String) As String
        Return Path.Combine(DeviceDir, strRelative)
    End Function

    Public Function ResultFile(ByVal strName As String) As String
        Return Path.Combine(WorkDir, "ScanResult", strName)
    End Function

    ''' <summary>
    ''' Whether anything dark was drawn at the upper left of a picture, where print data goes.
    ''' </summary>
    Public Shared Function HasPrint(ByVal strFile As String) As Boolean
        Using objPicture As New Bitmap(strFile)
            For nY As Integer = 10 To Math.Min(60, objPicture.Height - 1)
                For nX As Integer = 10 To Math.Min(150, objPicture.Width - 1)
                    If objPicture.GetPixel(nX, nY).GetBrightness() < 0.3 Then
                        Return True
                    End If
                Next
            Next
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Waits until that many dialogs of the caption have been answered and none is open any more,
    ''' then a moment longer for what the program does after the last one.
    ''' </summary>
    Public Function WaitForDialogs(ByVal strCaption As String, ByVal nCount As Integer) As Boolean
        Dim bDone As Boolean = WaitFor(Function() DialogCount(strCaption) = nCount AndAlso Not IsDialogOpen())
        WaitFor(Function() False, 1)
        Return bDone
    End Function

    Private Shared Function IsDialogOpen() As Boolean
        For Each objForm As Form In Application.OpenForms
            If objForm.GetType().Name.Contains("MessageBox") Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function DialogCount(ByVal strCaption As String) As Integer
        SyncLock Dialogs
            Return Dialogs.FindAll(Function(strDialog) strDialog.StartsWith(strCaption & "|")).Count
        End SyncLock
    End Function

    ''' <summary>
    ''' Runs the body on a thread of its own, as a program's UI thread, and rethrows what it threw.
    ''' </summary>
    Public Shared Sub RunUi(ByVal objBody As Action)
        Dim objError As Exception = Nothing
        Dim objThread As New Thread(Sub()
                                        Try
                                            objBody()
                                        Catch ex As Exception
                                            objError = ex
                                        End Try
                                    End Sub)
        objThread.SetApartmentState(ApartmentState.STA)
        objThread.Start()
        If Not objThread.Join(120000) Then
            Throw New TimeoutException("The window did not finish.")
        End If
        If objError IsNot Nothing Then
            Throw New Exception(objError.Message, objError)
        End If
    End Sub

    ''' <summary>
    ''' Pumps the UI thread's messages until the condition holds; False after the time-out.
    ''' </summary>
    Public Shared Function WaitFor(ByVal objCondition As Func(Of Boolean), Optional ByVal nSeconds As Integer = 20) As Boolean
        Dim dtEnd As DateTime = DateTime.Now.AddSeconds(nSeconds)
        Do
            Application.DoEvents()
            If objCondition() Then
                Return True
            End If
            Thread.Sleep(20)
        Loop While DateTime.Now < dtEnd
        Return False
    End Function

    Public Shared Function Find(Of T As Control)(ByVal objForm As Form, ByVal strName As String) As T
        Return CType(objForm.Controls.Find(strName, True)(0), T)
    End Function

    Public Shared Sub Click(ByVal objForm As Form, ByVal strName As String)
        Find(Of Button)(objForm, strName).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Opens the window as Program does and waits until it has loaded; Nothing when Load closed it.
    ''' </summary>
    Public Shared Function Open(ByVal objForm As Form) As Form
        objForm.Show()
        WaitFor(Function() objForm.IsDisposed OrElse objForm.Visible, 5)
        Application.DoEvents()
        Return If(objForm.IsDisposed OrElse Not objForm.Visible, Nothing, objForm)
    End Function

    Private Sub Watch()
        Do Until m_bStop
            Thread.Sleep(50)
            Dim aobjForm() As Form
            Try
                aobjForm = New Form(Application.OpenForms.Count - 1) {}
                CType(Application.OpenForms, ICollection).CopyTo(aobjForm, 0)
            Catch
                Continue Do
            End Try
            For Each objForm As Form In aobjForm
                If objForm Is Nothing OrElse m_objSeen.Contains(objForm) OrElse Not objForm.Visible OrElse Not objForm.IsHandleCreated Then
                    Continue For
                End If
                If objForm.GetType().Name.Contains("MessageBox") Then
                    m_objSeen.Add(objForm)
                    AnswerMessage(objForm)
                ElseIf objForm.GetType().Name = "ConfigureForm" AndAlso Configure IsNot Nothing Then
                    m_objSeen.Add(objForm)
                    Thread.Sleep(200)
                    Dim objDialog As Form = objForm
                    objDialog.BeginInvoke(New MethodInvoker(Sub() Configure(objDialog)))
                End If
            Next
        Loop
    End Sub

    Private Sub AnswerMessage(ByVal objForm As Form)
        Dim objText As FieldInfo = objForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim strCaption As String = objForm.Text
        SyncLock Dialogs
            Dialogs.Add(strCaption & "|" & If(objText Is Nothing, "", CStr(objText.GetValue(objForm))))
        End SyncLock
        Dim strButton As String = Answer(strCaption)
        For Each objControl As Control In objForm.Controls
            If TypeOf objControl Is Button AndAlso objControl.Text = strButton Then
                Dim objButton As Button = CType(objControl, Button)
                objForm.BeginInvoke(New MethodInvoker(Sub() objButton.PerformClick()))
            End If
        Next
    End Sub
End Class
