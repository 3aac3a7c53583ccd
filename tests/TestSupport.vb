Imports System.Runtime.ExceptionServices
Imports System.Text
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test bodies on one UI thread with a message loop, answers the dialogs they open, and
''' builds JV-Data records and a database in a temporary folder.
''' </summary>
Public Module TestSupport
    Private _Ui As Form
    Private _Timer As Windows.Forms.Timer
    Private ReadOnly _Answers As New Queue(Of Action(Of Form))
    Private ReadOnly _Seen As New HashSet(Of Form)
    ''' <summary>The text of each dialog answered, "caption: message", in order.</summary>
    Public ReadOnly Dialogs As New List(Of String)

    Public Sub OnUi(body As Action)
        If _Ui Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    _Ui = New Form With {.ShowInTaskbar = False}
                                    Dim h = _Ui.Handle
                                    _Timer = New Windows.Forms.Timer With {.Interval = 50}
                                    AddHandler _Timer.Tick, AddressOf AnswerDialogs
                                    _Timer.Start()
                                    ready.Set()
                                    Application.Run()
                                End Sub)
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            ready.WaitOne()
        End If
        Dim err As Exception = Nothing
        _Ui.Invoke(Sub()
                       Try
                           body()
                       Catch ex As Exception
                           err = ex
                       End Try
                   End Sub)
        If err IsNot Nothing Then ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>
    ''' The next dialog that opens gets this answer; a dialog with none queued is closed.
    ''' </summary>
    Public Sub Answer(action As Action(Of Form))
        _Answers.Enqueue(action)
    End Sub

    Public Sub Answer(result As DialogResult)
        Answer(Sub(f) f.DialogResult = result)
    End Sub

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Modal AndAlso f.Visible AndAlso _Seen.Add(f) Then
                Dim msg = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                Dialogs.Add(f.Text & ": " & If(msg Is Nothing, f.GetType().Name, CStr(msg.GetValue(f))))
                If _Answers.Count > 0 Then _Answers.Dequeue()(f) Else f.Close()
            End If
        Next
    End Sub

    ''' <summary>Lets the UI thread's queued work run.</summary>
    Public Sub Pump(Optional ms As Integer = 200)
        Dim until = Now.AddMilliseconds(ms)
        Do While Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' The addresses the body opens in the browser: a stand-in xdg-open on the PATH writes each one
    ''' down; waits up to 5 s for the count expected.
    ''' </summary>
    Public Function OpenedUrls(count As Integer, body As Action) As String()
        Dim bin = IO.Path.Combine(IO.Path.GetTempPath(), "kc2open_" & Guid.NewGuid().ToString("N"))
        Dim url = IO.Path.Combine(bin, "url")
        IO.Directory.CreateDirectory(bin)
        IO.File.WriteAllText(IO.Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & url & """" & vbLf)
        Process.Start("chmod", "+x " & IO.Path.Combine(bin, "xdg-open")).WaitForExit()
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & oldPath)
        Try
            body()
            Dim until = Now.AddSeconds(5)
            Do Until IO.File.Exists(url) AndAlso IO.File.ReadAllLines(url).Length >= count OrElse Now > until
                Thread.Sleep(50)
            Loop
            Return IO.File.ReadAllLines(url)
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
            IO.Directory.Delete(bin, True)
        End Try
    End Function

    ''' <summary>A new empty database in a temporary folder, made by the program's own code.</summary>
    Public Function NewDatabase() As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "kc2test_" & Guid.NewGuid().ToString("N"))
        DBManager.DataBasePath = dir
        DBManager.CheckCreateTable()
        Return dir
    End Function

    ''' <summary>
    ''' A JV-Data record of the given type and length, spaces where no field is given; each field is
    ''' (1-based byte position, text) written in Shift-JIS. The record ends with CRLF.
    ''' </summary>
    Public Function JvRecord(type As String, length As Integer, ParamArray fields As Object()) As Byte()
        Dim sjis = Encoding.GetEncoding("shift_jis")
        Dim b(length + 1) As Byte
        For i = 0 To length - 1
            b(i) = 32
        Next
        b(length) = 13
        b(length + 1) = 10
        sjis.GetBytes(type).CopyTo(b, 0)
        For i = 0 To fields.Length - 1 Step 2
            sjis.GetBytes(CStr(fields(i + 1))).CopyTo(b, CInt(fields(i)) - 1)
        Next
        Return b
    End Function
End Module
