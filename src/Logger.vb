' Collects log lines in memory and appends them to a dated file from a background thread, started
' in the constructor, that flushes every 200 ms. log only adds to a list under one lock. flush
' swaps that list for an empty one and writes the old batch under a second lock, so only one flush
' writes at a time. shutMeDown asks the thread to stop and waits for its final flush, and after
' that each log call writes at once.
Imports System.IO

Public Class Logger
    Public file As String
    Private logs As ArrayList
    Private toFlush As ArrayList
    Private locker As Object
    Private flushlock As Object
    Private shutdown As Boolean
    Private shutdownrequested As Boolean

    Private Class LogMessage
        Public message As String
        Public timestamp As Date
        Public Sub New(m As String, t As Date)
            message = m
            timestamp = t
        End Sub
    End Class

    Public Sub New(filename As String)
        file = filename
        logs = New ArrayList
        locker = New Object
        flushlock = New Object
        shutdown = False
        shutdownrequested = False
        Dim flushThread As Threading.Thread
        flushThread = New Threading.Thread(AddressOf Me.autoflush)
        flushThread.Start()
    End Sub

    Public Sub log(message As String)
        Me.log(message, Now())
    End Sub

    Public Sub log(message As String, timestamp As Date)
        Dim l As LogMessage = New LogMessage(message, timestamp)
        SyncLock locker
            logs.Add(l)
        End SyncLock

        ' Once the background thread has stopped, nothing else would write this message, so it is
        ' flushed here.
        If shutdown Then
            Me.flush()
        End If
    End Sub

    Public Sub shutMeDown()
        shutdownrequested = True
        Dim i As Int32
        ' 100 waits of 100 ms make the 10 seconds. If the thread has not finished by then, the
        ' method returns anyway.
        i = 100  '10 seconds

        While (Not shutdown) And i > 0
            i = i - 1
            Threading.Thread.Sleep(100) 'wait for the flushing thread to finish
        End While
    End Sub

    Public Sub autoflush()
        While Not shutdownrequested
            Me.flush()
            Threading.Thread.Sleep(200) 'continually flushing behind me.
        End While
        shutdown = True
        Me.flush()
    End Sub

    Public Sub flush()
        Dim failedWrites As Int32 = 0
        Dim prefix As String

        SyncLock flushlock
            'wait until previous flush is completed.  
            SyncLock locker
                ' Swapping the list lets log keep adding while this batch is written outside
                ' locker.
                toFlush = logs
                logs = New ArrayList
            End SyncLock

            While toFlush IsNot Nothing
                Dim sw As StreamWriter = Nothing
                Try
                    ' The date comes from the time of writing, not the message timestamps. Month
                    ' and day are padded to two digits, so month 3 becomes "03". One reading of
                    ' the clock gives all three, so the name never mixes two dates.
                    Dim today As Date = Now
                    prefix = today.Year.ToString + "_"
                    If today.Month < 10 Then
                        prefix = prefix + "0"
                    End If
                    prefix = prefix + today.Month.ToString + "_"
                    If today.Day < 10 Then
                        prefix = prefix + "0"
                    End If
                    prefix = prefix + today.Day.ToString + "_"
                    ' The file name is the year_MM_DD_ prefix followed by file, so each day's
                    ' lines go to a separate file opened for appending.
                    sw = New StreamWriter(New FileStream(prefix + file, FileMode.Append))
                    For Each l As LogMessage In toFlush
                        sw.WriteLine(l.timestamp.ToString + " : " + l.message)
                    Next
                    sw.Close()
                    toFlush = Nothing
                Catch ex As Exception
                    ' The writer is closed so its handle does not block the retry.
                    Try
                        If Not sw Is Nothing Then sw.Close()
                    Catch
                    End Try
                    failedWrites = failedWrites + 1
                    ' A failed batch is retried whole, with no pause, up to 101 attempts. After
                    ' that a warning is shown and the batch is dropped.
                    If failedWrites > 100 Then
                        MessageBox.Show("Error writing log file: " + ex.Message + vbCrLf + " --Some logs may have been discarded or written multiple times--")
                        Exit Sub
                    End If
                End Try
            End While
        End SyncLock
    End Sub
End Class
