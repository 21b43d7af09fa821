Imports System.Reflection
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives GarleVik's Form1 in this process: each test runs in a new folder (the temp folder is a
''' relative path), pumps the form's timers and answers the modal MsgBox and file dialogs itself.
''' </summary>
Public Class Ui
    Implements IDisposable

    Public Const TempFolder As String = "C:/Valnetia Technologies/mdws-temp/"
    Public ReadOnly Folder As String
    Public Form As GarleVik.Form1
    Private ReadOnly answers As New Queue(Of Func(Of Form, Boolean))
    Private ReadOnly watcher As New Timer With {.Interval = 50}
    ''' <summary>The text of each message box that was answered, in order.</summary>
    Public ReadOnly Messages As New List(Of String)

    Public Sub New()
        Folder = Path.Combine(Path.GetTempPath(), "garlevik-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        ' The file dialogs fall back to the desktop folder when the last one they showed is gone.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        GarleVik.My.MySettings.Default.FirstTime = False
        AddHandler watcher.Tick, AddressOf AnswerOpenForm
        watcher.Start()
    End Sub

    Public Function Start() As GarleVik.Form1
        Form = New GarleVik.Form1
        Form.Show()
        Pump(100)
        Return Form
    End Function

    Public Shared Sub Pump(ByVal ms As Integer)
        Dim until = DateTime.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While DateTime.Now < until
    End Sub

    ''' <summary>Writes a silent mono 8 kHz WAV file of the given length.</summary>
    Public Function Wav(ByVal name As String, Optional ByVal seconds As Double = 1, Optional ByVal folderName As String = "music") As String
        Dim dir = Path.Combine(Folder, folderName)
        Directory.CreateDirectory(dir)
        Dim file = Path.Combine(dir, name)
        Dim samples = CInt(8000 * seconds)
        Using w As New BinaryWriter(IO.File.Create(file))
            w.Write("RIFF".ToCharArray()) : w.Write(36 + samples) : w.Write("WAVEfmt ".ToCharArray())
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write("data".ToCharArray()) : w.Write(samples) : w.Write(Enumerable.Repeat(CByte(128), samples).ToArray())
        End Using
        Return file
    End Function

    ''' <summary>Answers the next message box with the given button.</summary>
    Public Sub AnswerMessage(ByVal result As DialogResult)
        answers.Enqueue(Function(f)
                            If f.GetType().Name <> "MessageBoxForm" Then Return False
                            Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                            f.DialogResult = result
                            Return True
                        End Function)
    End Sub

    ''' <summary>Answers the next open or save dialog with the given path.</summary>
    Public Sub AnswerFile(ByVal file As String)
        answers.Enqueue(Function(f)
                            Dim dialog = Owner(f)
                            If Not TypeOf dialog Is FileDialog Then Return False
                            Dim field = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
                            field("fileNameComboBox").Text = file
                            field("openSaveButton").PerformClick()
                            Return True
                        End Function)
    End Sub

    ''' <summary>Answers the next folder dialog with the given folder.</summary>
    Public Sub AnswerFolder(ByVal dir As String)
        answers.Enqueue(Function(f)
                            Dim dialog = TryCast(Owner(f), FolderBrowserDialog)
                            If dialog Is Nothing Then Return False
                            dialog.SelectedPath = dir
                            f.DialogResult = DialogResult.OK
                            Return True
                        End Function)
    End Sub

    Private Shared Function Owner(ByVal f As Form) As Object
        Dim field = f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).FirstOrDefault(Function(x) GetType(CommonDialog).IsAssignableFrom(x.FieldType))
        Return If(field Is Nothing, Nothing, field.GetValue(f))
    End Function

    Private Sub AnswerOpenForm(ByVal sender As Object, ByVal e As EventArgs)
        If answers.Count = 0 Then Return
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Visible AndAlso Not TypeOf f Is GarleVik.Form1 AndAlso answers.Peek()(f) Then
                answers.Dequeue()
                Return
            End If
        Next
    End Sub

    ''' <summary>Raises a protected mouse event of a control as a press of the left button would.</summary>
    Public Shared Sub Mouse(ByVal control As Control, ByVal eventName As String, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod(eventName, BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(control, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    Public ReadOnly Property Playing As String
        Get
            Return Path.GetFileName(Form.MainPlayer.currentMedia.sourceURL)
        End Get
    End Property

    Public Function Rows() As String()
        Return Form.PlayL.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(0).Text & "." & i.SubItems(1).Text).ToArray()
    End Function

    Public Function TempFiles() As String()
        Return Directory.GetFiles(TempFolder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        watcher.Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        ' Sends the windows' removal to the X server, so xdotool finds no stale window of these forms.
        Application.DoEvents()
        Environment.CurrentDirectory = Path.GetTempPath()
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
