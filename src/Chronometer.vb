Option Explicit On
Option Strict On

Imports System.Timers


Namespace Library

''' <remarks>
'''   The Chronometer class can be used anywhere you would like to perform timing.
'''   You could use StartCount and StopCount to calculate how long a function
'''   takes to execute.
''' </remarks>
Public Class Chronometer

  ''' <summary>
  ''' All state is shared, so every instance drives one timer and one count. The constructor must
  ''' run at least once before StartCount, or mTimer is Nothing.
  ''' </summary>
  Private Shared WithEvents mTimer As System.Timers.Timer
  Private Shared mdDuration As Decimal = 0
  Private Shared mbStarted As Boolean = False


  Public Property Seconds() As Decimal
    Set(ByVal Value As Decimal)
    End Set
    Get
      ' After 10 ticks mdDuration is 1000 and this returns 1.
      Return mdDuration / 1000
    End Get
  End Property

  ''' <summary>
  ''' Adds the 100 ms interval per tick, so time is counted in 100 ms steps and partial intervals
  ''' are dropped.
  ''' </summary>
  Private Shared Sub mTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles mTimer.Elapsed
    mdDuration = CDec(CDbl(mdDuration) + mTimer.Interval)
  End Sub

  ''' <summary>
  ''' The first instance makes the shared timer; later ones leave it, and a running count, as they are.
  ''' </summary>
  Public Sub New()
    If mTimer Is Nothing Then
      mTimer = New System.Timers.Timer
      mTimer.Interval = 100
    End If
  End Sub

  '''---------------------------------------------------------------------------
  ''' <summary>
  '''   Starts the counter for the chronometer.
  ''' </summary>
  ''' ************************************************************************
  Public Shared Sub StartCount()
    If mbStarted Then
      MsgBox("The chronometer has been started. Use Restart method.")
    Else
      mdDuration = 0
      mbStarted = True
      mTimer.Start()
    End If
  End Sub

  '''---------------------------------------------------------------------------
  ''' <summary>
  '''   Restarts the count from Zero.
  ''' </summary>
  ''' ************************************************************************
  Public Shared Sub Restart()
    ' Clearing the flag lets StartCount reset the count to zero even while the timer is running.
    mbStarted = False
    StartCount()
  End Sub

  '''---------------------------------------------------------------------------
  ''' <summary>
  ''' Stops the counter for the chronometer.
  ''' </summary>
  ''' ************************************************************************
  Public Shared Function StopCount() As Decimal
    mTimer.Stop()
    mbStarted = False
    Return (mdDuration / 1000)
  End Function

  Public Shared Sub Benchmark(ByVal asBenchmarkItemName As String)
    Dim ldDur As Decimal

    ' Read before StopCount, so the message shows the count at the moment of the call. Counting
    ' does not need to have started.
    ldDur = mdDuration / 1000
    StopCount()
    MsgBox(ldDur & " second(s) used in " & asBenchmarkItemName & ".")
  End Sub

End Class
End Namespace
