' Stand-in for the host's reminders (TORTERIO.BLL.FMTerminLayer, TORTERIO.PM.Runtime.ClientInterface.PMClient).
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL
    Public Class FMTerminLayer
        Public Shared Sub HandleTerminEvent(ds As TORTERIODataSource, termin As PM.Parameters.Termin, userId As Integer)
            Throw New NotImplementedException()
        End Sub

        Public Shared Sub SaveDates(ds As TORTERIODataSource, prog As String, area As String, autoid As Integer, zuIdText As String, datum As Date?)
            Throw New NotImplementedException()
        End Sub
    End Class

End Namespace

Namespace TORTERIO.PM.Runtime.ClientInterface
    Public Class PMClient
        Public Shared Sub AbortEvent(ds As TORTERIODataSource, prog As String, area As String, autoid As Integer)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
