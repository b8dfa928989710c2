Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs every test on one UI thread, as the programs run their forms, and drives the forms as a
''' tap, a key or a timer would.
''' </summary>
Public Module Ui
    Private ReadOnly failures As New List(Of Exception)
    Private ReadOnly work As New BlockingCollection(Of Action)()
    Private ReadOnly uiThread As Thread = StartUiThread()

    Private Function StartUiThread() As Thread
        Dim t As New Thread(Sub()
                                AddHandler Application.ThreadException, Sub(s, e) failures.Add(e.Exception)
                                For Each job In work.GetConsumingEnumerable()
                                    job()
                                Next
                            End Sub)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    ''' <summary>Closes what the last test left open, then runs body on the UI thread.</summary>
    Public Sub Run(body As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            work.Add(Sub()
                         Try
                             CloseAll()
                             body()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub CloseAll()
        For Each form In Application.OpenForms.Cast(Of Form)().ToList()
            For Each field In form.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                If field.FieldType Is GetType(Windows.Forms.Timer) Then CType(field.GetValue(form), Windows.Forms.Timer)?.Dispose()
            Next
            form.Dispose()
        Next
        failures.Clear()
    End Sub

    ''' <summary>Lets messages and timers run until the condition holds (ten seconds at most).</summary>
    Public Sub WaitFor(condition As Func(Of Boolean))
        Dim limit = DateTime.Now.AddSeconds(10)
        Do
            Application.DoEvents()
            If failures.Count > 0 Then ExceptionDispatchInfo.Capture(failures(0)).Throw()
            If condition() Then Return
            Assert.True(DateTime.Now < limit, "timed out")
            Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>The newest open form of that type, or Nothing.</summary>
    Public Function Open(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ''' <summary>A card screen's page label and the captions it shows, in order.</summary>
    Public Function Page(label As Label, cards As Panel) As String
        Return label.Text & " " & String.Join(",", cards.Controls.OfType(Of Label)().Select(Function(l) l.Text))
    End Function

    ''' <summary>Calls a protected On... method, as a tap, key or tick does.</summary>
    Public Sub Raise(target As Object, name As String, args As EventArgs)
        Try
            target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {args})
        Catch ex As TargetInvocationException
            ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    Public Sub Tap(control As Control)
        Raise(control, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>Starts a timer that reads and closes each message box (MsgBox waits for it).</summary>
    Public Function CloseMessages(read As List(Of String)) As Windows.Forms.Timer
        Dim closer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                        read.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                        box.Close()
                                    Next
                                End Sub
        closer.Start()
        Return closer
    End Function
End Module
