' Stand-in for the host's reminders (TORTERIO.BLL.FMTerminLayer, TORTERIO.PM.Runtime.ClientInterface.PMClient):
' one row per program, area and item in the host table t_termine.
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL
    Public Class FMTerminLayer
        Friend Const Where As String = " where prog=@prog and area=@area and refid=@refid"

        Friend Shared Function Key(ds As TORTERIODataSource, prog As String, area As String, autoid As Integer) As System.Data.Common.DbParameter()
            Return {ds.GetNewParameter("@prog", prog), ds.GetNewParameter("@area", area), ds.GetNewParameter("@refid", autoid)}
        End Function

        ''' <summary>Creates or updates the item's reminder with the termin's text, date and owner; without a date the reminder is aborted.</summary>
        Public Shared Sub HandleTerminEvent(ds As TORTERIODataSource, termin As PM.Parameters.Termin, userId As Integer)
            If String.IsNullOrEmpty(termin.Datum) Then
                Global.TORTERIO.PM.Runtime.ClientInterface.PMClient.AbortEvent(ds, termin.Prog, termin.Area, termin.AutoID)
                Return
            End If
            Dim datum = Date.ParseExact(termin.Datum, "yyyyMMddHHmmss", CultureInfo.InvariantCulture)
            Dim p = Key(ds, termin.Prog, termin.Area, termin.AutoID).Concat({ds.GetNewParameter("@text", termin.Text), ds.GetNewParameter("@zuid", termin.ZuIdText), ds.GetNewParameter("@datum", datum), ds.GetNewParameter("@uid", userId)}).ToArray()
            If ds.ExcecuteNonQuery("update t_termine set text=@text, zuidtext=@zuid, datum=@datum, userid=@uid, status='offen', chdat=localtimestamp" & Where, p) = 0 Then
                ds.ExcecuteNonQuery("insert into t_termine (prog, area, refid, text, zuidtext, datum, userid, status, chdat) values (@prog, @area, @refid, @text, @zuid, @datum, @uid, 'offen', localtimestamp)", p)
            End If
        End Sub

        ''' <summary>Stores the date of the item's pending reminder.</summary>
        Public Shared Sub SaveDates(ds As TORTERIODataSource, prog As String, area As String, autoid As Integer, zuIdText As String, datum As Date?)
            If Not datum.HasValue Then Return
            ds.ExcecuteNonQuery("update t_termine set datum=@datum, zuidtext=@zuid, chdat=localtimestamp" & Where & " and status='offen'",
                Key(ds, prog, area, autoid).Concat({ds.GetNewParameter("@datum", datum.Value), ds.GetNewParameter("@zuid", zuIdText)}).ToArray())
        End Sub
    End Class

End Namespace

Namespace TORTERIO.PM.Runtime.ClientInterface
    Public Class PMClient
        ''' <summary>Aborts the item's pending reminder.</summary>
        Public Shared Sub AbortEvent(ds As TORTERIODataSource, prog As String, area As String, autoid As Integer)
            ds.ExcecuteNonQuery("update t_termine set status='abgebrochen', chdat=localtimestamp" & BLL.FMTerminLayer.Where & " and status='offen'", BLL.FMTerminLayer.Key(ds, prog, area, autoid))
        End Sub
    End Class
End Namespace
