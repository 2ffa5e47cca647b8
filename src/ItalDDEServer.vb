Imports NDde.Server

''' <summary>
''' The program's DDE server. Every Execute string that the point-of-sale program sends, such as
''' "[OPENSF][PLU,...]", goes as it is into Glob.codaComandi, where TimerProcessaComandi splits it.
''' </summary>
Public Class ItalDDEServer
    Inherits DdeServer

    Public Sub New(ByVal service As String)
        MyBase.New(service)
    End Sub

    Protected Overrides Function OnExecute(ByVal conversation As DdeConversation, ByVal command As String) As ExecuteResult
        Glob.codaComandi.Enqueue(command)
        Return ExecuteResult.Processed
    End Function
End Class
