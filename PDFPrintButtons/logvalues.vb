' Keeps an in-memory log of timestamped info and error entries in one Shared queue, so every
' logvalues instance sees the same entries. AddLogData trims and appends, GetAllMessageAsString
' renders the entries newest first, and Haserrors scans them for errors.
Option Strict On
Class logvalues
    ''' <summary>
    ''' Queue takes this only as its initial capacity; the limit itself is kept by the loop in
    ''' AddLogData.
    ''' </summary>
    Private Const maxentry As Integer = 50
    ''' <summary>
    ''' logging queue  fifo
    ''' </summary>
    Friend Shared log_Queue As New Queue(maxentry)
    ''' <summary>
    ''' log data struct
    ''' </summary>
    Public Structure logdatas
        Dim mydatetime As DateTime
        Dim mymessage As String
        Dim mymodule As String
        Dim iserror As Boolean
    End Structure
    ''' <summary>
    ''' add error or info to log queue
    ''' </summary>
    Public Sub AddLogData(ByVal MyModule As String, ByVal MyMessage As String, ByVal iserror As Boolean)
        'remove the oldest error
        Dim MyLogData As New logdatas
        ' Runs before the enqueue and only while Count exceeds maxentry, so the queue settles at
        ' maxentry + 1. At 51 entries one is dequeued, and the new entry makes 51 again.
        Do While log_Queue.Count > maxentry
            log_Queue.Dequeue()
        Loop
        MyLogData.mydatetime = Now
        MyLogData.mymodule = MyModule
        MyLogData.mymessage = MyMessage
        MyLogData.iserror = iserror
        log_Queue.Enqueue(MyLogData)
    End Sub
    ''' <summary>
    ''' get all message as string
    ''' </summary>
    Public Function GetAllMessageAsString() As String
        Dim myenumerator As System.Collections.IEnumerator
        Dim LogData_Queue_Item As logdatas
        GetAllMessageAsString = ""
        myenumerator = log_Queue.GetEnumerator()
        While myenumerator.MoveNext()
            Dim messagestr As String = ""
            LogData_Queue_Item = CType(myenumerator.Current(), logdatas)
            messagestr = messagestr & " " & (LogData_Queue_Item.mydatetime.ToString("T"))
            If LogData_Queue_Item.iserror Then
                messagestr = messagestr & "  Err.  "
            Else
                messagestr = messagestr & "  Info  "
            End If
            messagestr = messagestr & " " & LogData_Queue_Item.mymodule
            messagestr = messagestr & " " & LogData_Queue_Item.mymessage & Environment.NewLine
            ' Prepending turns the oldest-to-newest walk into newest first: entries A then B give
            ' B's line before A's.
            GetAllMessageAsString = messagestr & GetAllMessageAsString
        End While
    End Function
    Public Function Haserrors() As Boolean
        Dim myenumerator As System.Collections.IEnumerator
        Dim LogData_Queue_Item As logdatas

        myenumerator = log_Queue.GetEnumerator()
        While myenumerator.MoveNext()
            LogData_Queue_Item = CType(myenumerator.Current(), logdatas)
            ' Stops at the first error entry; an empty queue gives False.
            If LogData_Queue_Item.iserror Then
                Return True
            End If
        End While
        Return False
    End Function
End Class
