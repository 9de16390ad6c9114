Imports System.Threading
Imports System.Timers

''' <summary>
''' The event is raised on a thread-pool thread, so handlers must marshal before touching controls.
''' </summary>
Public Class TimerClass

  Public Event TimerClassFired(ByVal sender As TimerClass, ByVal mReturnObj As Object)

  Private mEnabled As Boolean
  Private mReturnObj As Object

  ' myTimer is kept as a field so the timer does not lose scope (and stop) after it is created.
  Private myTimer As Threading.Timer

  Public WriteOnly Property ReturnObj() As Object
    Set(ByVal Value As Object)
      mReturnObj = Value
    End Set
  End Property

  Public Property Enabled() As Boolean
    Get
      Enabled = mEnabled
    End Get
    Set(ByVal Value As Boolean)
      mEnabled = Value
      If mEnabled Then
        Dim myThread As New Threading.Thread(AddressOf ThreadStart)
        myThread.Start()
      End If
    End Set
  End Property

  Public Sub ThreadStart()
    ' The timer is created stopped and stored before it starts. Due time 0 then fires at once; the
    ' 1000 ms period never repeats because the callback disposes the timer.
    myTimer = New Threading.Timer(AddressOf TimerCB, Nothing, Threading.Timeout.Infinite, 1000)
    myTimer.Change(0, 1000)
  End Sub

  ' When the timer fires, this Sub is called.
  Public Sub TimerCB(ByVal state As Object)
    ' The timer is disposed on the first call, so this runs once only.
    myTimer.Dispose()
    RaiseEvent TimerClassFired(Me, mReturnObj)
    ' Cleared after firing, so ReturnObj must be set again before the next enable.
    mReturnObj = Nothing
  End Sub
End Class
