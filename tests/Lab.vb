Imports System.Collections.Concurrent
Imports System.Diagnostics
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Helpers of the tests, which run in the lab (hnlab, with hnpeer behind hn0): each drives a
''' program's MainForm on the UI thread and answers the message boxes it shows.
''' </summary>
Public Module Lab

    Private ReadOnly work As New BlockingCollection(Of Action)
    Private ReadOnly ui As Thread = StartUi()

    ''' <summary>
    ''' One thread runs every test, as a program's Main thread runs its forms: WinForms posts to
    ''' the thread that first made a control.
    ''' </summary>
    Private Function StartUi() As Thread
        Dim thread As New Thread(Sub()
                                     For Each test In work.GetConsumingEnumerable()
                                         test()
                                     Next
                                 End Sub) With {.IsBackground = True}
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        Return thread
    End Function

    Public Sub OnUiThread(test As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim()
            work.Add(Sub()
                         Try
                             test()
                         Catch ex As Exception
                             failure = ExceptionDispatchInfo.Capture(ex)
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>
    ''' Pumps the thread's messages until done holds, for at most the given time.
    ''' </summary>
    Public Function Pump(done As Func(Of Boolean), Optional milliseconds As Integer = 5000) As Boolean
        Dim watch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            If done() Then Return True
            Thread.Sleep(10)
        Loop While watch.ElapsedMilliseconds < milliseconds
        Return False
    End Function

    ''' <summary>
    ''' Runs action, closing each modal box it shows, and returns the boxes' captions.
    ''' </summary>
    Public Function Boxes(action As Action) As List(Of String)
        Dim captions As New List(Of String)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Modal).ToList()
                                       captions.Add(box.Text)
                                       box.Close()
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return captions
    End Function

    ''' <summary>
    ''' Runs a shell command on the peer host, hnpeer.
    ''' </summary>
    Public Sub FromPeer(command As String)
        Using peer = Process.Start(New ProcessStartInfo("ip", "netns exec hnpeer bash -c """ & command & """") With {.UseShellExecute = False})
            peer.WaitForExit()
        End Using
    End Sub

    ''' <summary>
    ''' A value of hn0 as Linux reports it.
    ''' </summary>
    Public Function Hn0(file As String) As String
        Return IO.File.ReadAllText("/sys/class/net/hn0/" & file).Trim()
    End Function

End Module
