Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Runs each test's body on one long-lived UI thread, as the program runs its forms on one thread.</summary>
Public Module Ui
    Private ReadOnly work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private ReadOnly thread As Thread = StartThread()

    Private Function StartThread() As Thread
        Dim t As New Thread(Sub()
                                For Each a In work.GetConsumingEnumerable()
                                    a()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Public Sub Run(body As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Lets the form's timers and messages run for the given time.</summary>
    Public Sub Pump(ms As Integer)
        Dim until = DateTime.Now.AddMilliseconds(ms)
        While DateTime.Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    Private ReadOnly firstSeen As New Dictionary(Of Form, Date)

    ''' <summary>Fills the file dialog that Mono's dialog form f hosts with path and presses its Open/Save button, once it
    ''' has listed its folder for a second and its thumbnail thread is stopped (pressed while that thread waits on this
    ''' one, Mono's dialog deadlocks); False while it is not yet answered.</summary>
    Public Function AnswerFileDialog(f As Form, path As String) As Boolean
        Const Hidden = BindingFlags.NonPublic Or BindingFlags.Instance
        If Not firstSeen.ContainsKey(f) Then firstSeen(f) = Date.Now
        If Date.Now < firstSeen(f).AddSeconds(1) Then Return False
        Dim d = f.GetType().GetField("owner", Hidden).GetValue(f)
        Dim view = GetType(FileDialog).GetField("mwfFileView", Hidden).GetValue(d)
        Dim creator = view.GetType().GetField("thumbCreator", Hidden).GetValue(view)
        If creator IsNot Nothing Then
            Dim lock = creator.GetType().GetField("lockobject", Hidden).GetValue(creator), stopped = creator.GetType().GetField("stopped", Hidden)
            If Not Monitor.TryEnter(lock) Then Return False
            Dim wasStopped = CBool(stopped.GetValue(creator))
            stopped.SetValue(creator, True)
            Monitor.Exit(lock)
            If Not wasStopped Then Return False
        End If
        firstSeen.Remove(f)
        CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(d), ComboBox).Text = path
        CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(d), Button).PerformClick()
        Return True
    End Function
End Module
