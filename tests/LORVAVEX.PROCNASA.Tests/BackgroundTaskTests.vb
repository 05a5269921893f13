Imports System.Threading
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports Xunit

''' <summary>
''' Checks that CLS_BackgroundCallBack runs its work on a background thread and raises each
''' FireEvent to the GralCallBack handlers on the thread whose SynchronizationContext was current
''' when the callback was created. OneThreadContext plays that owner thread. The callback is built
''' and subscribed inside ui.Run, so ui is its context, and the handler records each step together
''' with the thread it ran on.
''' </summary>
Public Class BackgroundTaskTests

    ''' <summary>Stands for a form's UI thread: runs what is sent to it on one thread of its own, in order.</summary>
    Private Class OneThreadContext
        Inherits SynchronizationContext
        Private ReadOnly _queue As New Collections.Concurrent.BlockingCollection(Of Action)
        Public ReadOnly Thread As Thread
        Public Sub New()
            Thread = New Thread(Sub()
                                    ' GetConsumingEnumerable blocks until work arrives and then
                                    ' runs the items one at a time in the order they were added.
                                    For Each work In _queue.GetConsumingEnumerable()
                                        work()
                                    Next
                                End Sub) With {.IsBackground = True}
            Thread.Start()
        End Sub
        ''' <summary>
        ''' Send waits until the callback has run on the context's own thread before returning.
        ''' </summary>
        Public Overrides Sub Send(d As SendOrPostCallback, state As Object)
            Using done As New ManualResetEventSlim()
                _queue.Add(Sub()
                               d(state)
                               done.Set()
                           End Sub)
                done.Wait()
            End Using
        End Sub
        Public Sub Run(work As Action)
            Send(Sub(s) work(), Nothing)
        End Sub
    End Class

    <Fact>
    Public Sub WorkRunsOffTheOwnerThread_AndStepsComeBackOnIt_InOrder()
        Dim ui As New OneThreadContext()
        Dim callback As CLS_BackgroundCallBack = Nothing
        Dim steps As New List(Of String)
        Dim handlerThreads As New HashSet(Of Integer)
        Dim workThread As Integer = -1
        Dim workInBackground As Boolean = False
        ui.Run(Sub()
                   ' Making ui current on its own thread lets the callback created on the next
                   ' line capture it.
                   SynchronizationContext.SetSynchronizationContext(ui)
                   callback = New CLS_BackgroundCallBack()
                   AddHandler callback.GralCallBack, Sub(sender, e)
                                                         steps.Add(e.Response.StepCustom & ":" & e.Response.IntValue)
                                                         handlerThreads.Add(Thread.CurrentThread.ManagedThreadId)
                                                     End Sub
               End Sub)
        ' The work thread is handed to RunMethod. The test then waits on ThreadToRun for at most
        ' 10000 ms.
        callback.RunMethod(New Thread(Sub()
                                          workThread = Thread.CurrentThread.ManagedThreadId
                                          workInBackground = Thread.CurrentThread.IsBackground
                                          callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "LOAD"})
                                          callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ROW", .IntValue = 7})
                                          callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})
                                      End Sub))
        Assert.True(callback.ThreadToRun.Join(10000))

        ' IntValue left unset reads as 0, so the steps come out as LOAD:0, ROW:7 and FINISHED:0.
        Assert.Equal({"LOAD:0", "ROW:7", "FINISHED:0"}, steps)
        ' Every handler call ran on the ui thread, while the work ran on a different thread marked
        ' as background.
        Assert.Equal({ui.Thread.ManagedThreadId}, handlerThreads)
        Assert.NotEqual(ui.Thread.ManagedThreadId, workThread)
        Assert.True(workInBackground)
    End Sub

End Class
