''' <summary>
''' Oggetto coda di stringhe. Usare Dequeue per recuperare l'elemento che meglio si adatta perchè il primo
''' elemento va in testa alla coda!
''' </summary>
Public Class CodaComandi
    Private coda As Queue
    Sub New()
        coda = New Queue(100)
    End Sub
    Sub Enqueue(ByVal sCmd As String)
        Queue.Synchronized(coda).Enqueue(sCmd)
    End Sub
    ''' <summary>
    ''' Throws InvalidOperationException when empty. Calling Count and then Dequeue is not atomic.
    ''' </summary>
    Function Dequeue() As String
        Return Queue.Synchronized(coda).Dequeue
    End Function
    Function Count() As Integer
        Return Queue.Synchronized(coda).Count
    End Function
End Class
