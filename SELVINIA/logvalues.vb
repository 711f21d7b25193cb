''' <summary>
''' Keeps a short in-memory log of timestamped info and error messages in one queue shared by every
''' instance, dropping the oldest entries as new ones arrive. Callers add entries, read them back as
''' one newest-first text block, or ask whether any kept entry is an error.
''' </summary>
Friend Class logvalues
    Public Structure logdatas
        Dim mydatetime As Date
        Dim mymessage As String
        Dim mymodule As String
        Dim iserror As Boolean
    End Structure
    Private Const maxentry As Integer = 10
    ''' <summary>
    ''' The constructor argument only sets the starting capacity and is not a limit.
    ''' </summary>
    Friend Shared log_Queue As New Queue(maxentry)

    Public Sub AddLogData(ByVal MyModule As String, ByVal MyMessage As String, ByVal iserror As Boolean)

        Dim newdata As logdatas
        ' Trimming happens before the add, so the queue peaks at 11 entries: with 10 stored the
        ' loop is skipped and the add makes 11, and the next call drops one and then adds one.
        While log_Queue.Count > maxentry
            log_Queue.Dequeue()
        End While
        newdata.mydatetime = Now
        newdata.mymodule = MyModule
        newdata.mymessage = MyMessage
        newdata.iserror = iserror
        log_Queue.Enqueue(newdata)

    End Sub
    Public Function GetAllMessageAsString() As String
        Dim allstring As String = ""
        Dim strg As String
        Dim log_values As logdatas
        Dim tomsg As IEnumerator
        tomsg = log_Queue.GetEnumerator
        Do While tomsg.MoveNext
            strg = ""
            log_values = DirectCast(tomsg.Current, logdatas)
            strg += " " & log_values.mydatetime.ToString("T")
            If log_values.iserror = True Then
                strg += "  Err.  "
            Else
                strg += "  Info  "
            End If
            strg = strg & " " & log_values.mymodule
            strg = strg & " " & log_values.mymessage & Environment.NewLine
            ' Each line is put in front of the earlier ones, so the newest entry comes first; "T"
            ' gives the time without the date.
            allstring = strg + allstring
        Loop
        Return allstring
    End Function
    ''' <summary>
    ''' Only kept entries count, so an error already trimmed from the queue no longer makes this
    ''' True.
    ''' </summary>
    Public Function Haserrors() As Boolean
        Dim log_values As logdatas
        Dim tomsg As IEnumerator
        tomsg = log_Queue.GetEnumerator
        Do While tomsg.MoveNext
            log_values = DirectCast(tomsg.Current, logdatas)
            If log_values.iserror = True Then
                Return True
            End If
        Loop
        Return False
    End Function
End Class
