Imports System.Threading

Namespace BackgroundTask

    ''' <summary>
    ''' Runs a form's work on a thread of its own and reports its steps back: FireEvent raises GralCallBack
    ''' on the thread that created this object (the form's UI thread), waiting until the handler is done,
    ''' so the handler may touch the form's controls and steps arrive in the order they were fired.
    ''' </summary>
    Public Class CLS_BackgroundCallBack

        Public Event GralCallBack(sender As Object, e As CLS_BackgroundResponse)

        Private ReadOnly _context As SynchronizationContext
        Private ReadOnly _ownerThreadId As Integer

        ''' <summary>The thread last started by RunMethod.</summary>
        Public Property ThreadToRun As Thread

        ''' <summary>Set by the form to ask the running work to stop; the work reads it.</summary>
        Public Property CancellationPending As Boolean

        Public Sub New()
            _context = SynchronizationContext.Current
            _ownerThreadId = Thread.CurrentThread.ManagedThreadId
        End Sub

        ''' <summary>Starts the thread as a background thread (it does not keep the program alive).</summary>
        Public Sub RunMethod(thread As Thread)
            CancellationPending = False
            ThreadToRun = thread
            thread.IsBackground = True
            thread.Start()
        End Sub

        ''' <summary>Reports a step to the GralCallBack handlers on the creating thread.</summary>
        Public Sub FireEvent(info As CLS_BackgroundResponseInfo)
            Dim e As New CLS_BackgroundResponse(info)
            If _context Is Nothing OrElse Thread.CurrentThread.ManagedThreadId = _ownerThreadId Then
                RaiseEvent GralCallBack(Me, e)
            Else
                Try
                    _context.Send(Sub(state) RaiseEvent GralCallBack(Me, e), Nothing)
                Catch ex As System.ComponentModel.InvalidAsynchronousStateException
                    ' The owner's UI thread is gone (its form was closed): nobody is left to report to.
                End Try
            End If
        End Sub

    End Class

    ''' <summary>The event data of GralCallBack: the step reported.</summary>
    Public Class CLS_BackgroundResponse
        Inherits EventArgs

        Public Sub New(response As CLS_BackgroundResponseInfo)
            Me.Response = response
        End Sub

        Public ReadOnly Property Response As CLS_BackgroundResponseInfo
    End Class

    ''' <summary>A step of background work: its name (StepCustom), messages and the values it carries.</summary>
    Public Class CLS_BackgroundResponseInfo
        Public Property StepCustom As String = String.Empty
        Public Property MssgGral As String = String.Empty
        Public Property MssgDet As String = String.Empty
        Public Property MssgError As String = String.Empty
        Public Property TableValue As DataTable
        Public Property IntValue As Integer
        Public Property StrValue As String = String.Empty
        Public Property BoolValue As Boolean
        Public Property Obj As Object
    End Class

End Namespace
