' Stand-in for the host's project layers around a project's milestones, groups and assignments
' (TORTERIO.BLL.FMProjektLayer, FMProjektDigitaleBaustelle): they keep their data in the host
' tables of stubs/sql/host_projekt.sql.
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL

    Partial Public Class FMProjektLayer
        Private Const MileStoneColumns As String = "m.uid as ""UID"", m.parent_uid as ""PARENT_UID"", m.milestone as ""MILESTONE"", m.input_assistance as ""INPUT_ASSISTANCE"", m.condition as ""CONDITION"", m.min as ""MIN"", m.max as ""MAX"", m.description as ""DESCRIPTION"""

        ''' <summary>
        ''' The milestone catalogue for a project, each milestone followed by its sub-milestones:
        ''' Checked when the project has it, DUE_DATE its date there, DisplayName the milestone or
        ''' (indented) the sub-milestone. Deleted milestones appear only where the project has them.
        ''' </summary>
        Public Shared Function GetMileStonesProjektAssign(ds As TORTERIODataSource, projektId As Integer) As DataTable
            Return ds.RunQuery("select " & MileStoneColumns & ", case when m.parent_uid is null then m.milestone else '    ' || coalesce(nullif(m.input_assistance,''), m.milestone) end as ""DisplayName"", " &
                "a.due_date as ""DUE_DATE"", a.milestone_uid is not null as ""Checked"" from t_milestones m left join t_milestones p on p.uid=m.parent_uid " &
                "left join t_milestones_projekt a on a.milestone_uid=m.uid and a.projektid=@pid where (not m.deleted and not coalesce(p.deleted,false)) or a.milestone_uid is not null " &
                "order by coalesce(p.milestone, m.milestone), coalesce(p.uid, m.uid), m.parent_uid is not null, m.min, m.input_assistance", ds.GetNewParameter("@pid", projektId))
        End Function

        ''' <summary>Stores the project's milestones: the ticked ones and their sub-milestones with their due dates.</summary>
        Public Shared Sub InsertUpdateMileStoneAssign(ds As TORTERIODataSource, data As DataTable, projektId As Integer)
            Dim rows = data.Rows.Cast(Of DataRow).Where(Function(r) r.RowState <> DataRowState.Deleted).ToList()
            Dim ticked = rows.Where(Function(r) r.IsNull("PARENT_UID") AndAlso Not r.IsNull("Checked") AndAlso CBool(r("Checked"))).Select(Function(r) CType(r("UID"), Guid)).ToList()
            ds.ExcecuteNonQuery("delete from t_milestones_projekt where projektid=@pid", ds.GetNewParameter("@pid", projektId))
            For Each r In rows
                If ticked.Contains(CType(If(r.IsNull("PARENT_UID"), r("UID"), r("PARENT_UID")), Guid)) Then
                    ds.ExcecuteNonQuery("insert into t_milestones_projekt (projektid, milestone_uid, due_date) values (@pid, @uid, @due)",
                        ds.GetNewParameter("@pid", projektId), ds.GetNewParameter("@uid", r("UID")), ds.GetNewParameter("@due", r("DUE_DATE")))
                End If
            Next
            data.AcceptChanges()
        End Sub

        ''' <summary>The milestones of the catalogue (without sub-milestones); deleted ones only when asked for.</summary>
        Public Shared Function GetMileStones(ds As TORTERIODataSource, showDeleted As Boolean?) As DataTable
            Return ds.RunQuery("select " & MileStoneColumns & ", m.deleted as ""DELETED"" from t_milestones m where m.parent_uid is null and (@all or not m.deleted) order by m.milestone",
                ds.GetNewParameter("@all", showDeleted.GetValueOrDefault()))
        End Function

        Public Shared Function GetSubMileStones(ds As TORTERIODataSource, parentUid As Guid, showDeleted As Boolean?) As DataTable
            Return ds.RunQuery("select " & MileStoneColumns & ", m.deleted as ""DELETED"" from t_milestones m where m.parent_uid=@parent and (@all or not m.deleted) order by m.min, m.input_assistance",
                ds.GetNewParameter("@parent", parentUid), ds.GetNewParameter("@all", showDeleted.GetValueOrDefault()))
        End Function

        ''' <summary>Marks a milestone and its sub-milestones deleted.</summary>
        Public Shared Sub DeleteMileStone(ds As TORTERIODataSource, uid As Guid)
            ds.ExcecuteNonQuery("update t_milestones set deleted=true where uid=@uid or parent_uid=@uid", ds.GetNewParameter("@uid", uid))
        End Sub

        ''' <summary>Stores a milestone row; a new row (no UID yet) gets its UID here.</summary>
        Public Shared Sub InsertUpdateMileStone(ds As TORTERIODataSource, row As DataRow)
            If row.IsNull("UID") Then row("UID") = Guid.NewGuid()
            Dim names = {"UID", "PARENT_UID", "MILESTONE", "INPUT_ASSISTANCE", "CONDITION", "MIN", "MAX", "DESCRIPTION"}
            ds.ExcecuteNonQuery("insert into t_milestones (uid, parent_uid, milestone, input_assistance, condition, min, max, description) values (@uid, @parent_uid, @milestone, @input_assistance, @condition, @min, @max, @description) " &
                "on conflict (uid) do update set parent_uid=excluded.parent_uid, milestone=excluded.milestone, input_assistance=excluded.input_assistance, condition=excluded.condition, min=excluded.min, max=excluded.max, description=excluded.description",
                names.Select(Function(n) ds.GetNewParameter("@" & n.ToLowerInvariant(), row(n))).ToArray())
        End Sub

        ''' <summary>The groups of a project, in the order they were created.</summary>
        Public Shared Function GetAllProjectGroups(ds As TORTERIODataSource, projektId As Integer) As DataTable
            Return ds.RunQuery("select group_uid as ""GROUP_UID"", project_id as ""PROJECT_ID"", name as ""NAME"" from t_projekt_gruppen where project_id=@pid order by crdat, name", ds.GetNewParameter("@pid", projektId))
        End Function
    End Class

    Public Class FMProjektDigitaleBaustelle
        Public Enum ProjektMgmtAssignTypes
            User
            Firmen
            Ansp
            FMSProject
            Masken
        End Enum

        ''' <summary>The ids stored for a group and kind, in their order, as rows (id, n) to join.</summary>
        Private Const Ids As String = "t_projekt_zuweisungen z cross join lateral unnest(string_to_array(z.value, ';')) with ordinality v(id, n) "
        Private Const OfGroup As String = " where z.project_id=@pid and z.group_uid=@group and z.assign_type=@type order by v.n"

        Private Shared Function Query(ds As TORTERIODataSource, sql As String, projektId As Integer, group As Guid, type As ProjektMgmtAssignTypes) As DataTable
            Return ds.RunQuery(sql & OfGroup, ds.GetNewParameter("@pid", projektId), ds.GetNewParameter("@group", group), ds.GetNewParameter("@type", type.ToString()))
        End Function

        ''' <summary>The group's companies with their trade and address.</summary>
        Public Shared Function GetProjektFirmen(ds As TORTERIODataSource, projektId As Integer, group As Guid) As DataTable
            Return Query(ds, "select f.firma as ""Firma"", f.gewerk as ""Gewerk"", f.adresse as ""Adresse"", f.autoid as ""FirmenID"" from " & Ids & "join t_firmenverwaltung f on f.autoid::text=v.id", projektId, group, ProjektMgmtAssignTypes.Firmen)
        End Function

        Public Shared Function GetProjektUser(ds As TORTERIODataSource, projektId As Integer, group As Guid) As DataTable
            Return Query(ds, "select u.id as ""UserID"", u.""user"" as ""User"", u.name as ""Name"" from " & Ids & "join ixuser u on u.id::text=v.id", projektId, group, ProjektMgmtAssignTypes.User)
        End Function

        Public Shared Function GetProjektAnsprechpersonen(ds As TORTERIODataSource, projektId As Integer, group As Guid) As DataTable
            Return Query(ds, "select f.firma as ""Firma"", f.gewerk as ""Gewerk"", a.ansprechperson as ""Ansprechperson"", a.email as ""Email"", a.telefon as ""Telefon"", a.mobil as ""Mobil"", a.autoid as ""AnspID"" from " & Ids &
                "join t_firmenverwaltung_ansprechpartner a on a.autoid::text=v.id left join t_firmenverwaltung f on f.autoid=a.firmenid", projektId, group, ProjektMgmtAssignTypes.Ansp)
        End Function

        ''' <summary>The group's plans: the drawing files with their property.</summary>
        Public Shared Function GetProjektPlane(ds As TORTERIODataSource, projektId As Integer, group As Guid) As DataTable
            Return Query(ds, "select d.id as ""Id"", d.liegid as ""LIEGID"", l.wirtschaftskoerper as ""Wirtschaftskoerper"", regexp_replace(d.dwf, '^.*[\\/]', '') as ""Name"", d.dwf as ""DWF"", p.rkv_key as ""RKV_KEY"" from " & Ids &
                "join t_fms_plaene d on d.id::text=v.id left join t_liegenschaft l on l.liegid=d.liegid left join fmsproject p on p.classid=2 and p.rkv_key=d.liegid", projektId, group, ProjektMgmtAssignTypes.FMSProject)
        End Function

        Public Shared Function GetMaskControls(ds As TORTERIODataSource, projektId As Integer, group As Guid?) As String
            If Not group.HasValue Then Return ""
            Return ds.GetValue("select value from t_projekt_zuweisungen where project_id=@pid and group_uid=@group and assign_type=@type",
                ds.GetNewParameter("@pid", projektId), ds.GetNewParameter("@group", group.Value), ds.GetNewParameter("@type", ProjektMgmtAssignTypes.Masken.ToString()))
        End Function

        ''' <summary>Stores the group's value of one kind, replacing the one before.</summary>
        Public Shared Sub SetOrUpdateAssignValue(ds As TORTERIODataSource, projektId As Integer, group As Guid?, assignType As ProjektMgmtAssignTypes, value As Object)
            ds.ExcecuteNonQuery("insert into t_projekt_zuweisungen (project_id, group_uid, assign_type, value) values (@pid, @group, @type, @value) on conflict (project_id, group_uid, assign_type) do update set value=excluded.value",
                ds.GetNewParameter("@pid", projektId), ds.GetNewParameter("@group", group.Value), ds.GetNewParameter("@type", assignType.ToString()), ds.GetNewParameter("@value", Convert.ToString(value)))
        End Sub

        ''' <summary>Creates a group (Guid.Empty) or renames it.</summary>
        Public Shared Sub SetOrUpdateProjectGroup(ds As TORTERIODataSource, userId As Integer, projektId As Integer, group As Guid, name As String)
            If group = Guid.Empty Then
                ds.ExcecuteNonQuery("insert into t_projekt_gruppen (group_uid, project_id, name, crdat, chuid, chdat) values (@group, @pid, @name, localtimestamp, @uid, localtimestamp)",
                    ds.GetNewParameter("@group", Guid.NewGuid()), ds.GetNewParameter("@pid", projektId), ds.GetNewParameter("@name", name), ds.GetNewParameter("@uid", userId))
            Else
                ds.ExcecuteNonQuery("update t_projekt_gruppen set name=@name, chuid=@uid, chdat=localtimestamp where group_uid=@group and project_id=@pid",
                    ds.GetNewParameter("@group", group), ds.GetNewParameter("@pid", projektId), ds.GetNewParameter("@name", name), ds.GetNewParameter("@uid", userId))
            End If
        End Sub

        ''' <summary>The id of a drawing file below a property's plan folder (for the plan chooser).</summary>
        Friend Shared Function DrawingFileId(ds As TORTERIODataSource, liegid As String, file As String) As Integer
            Return CInt(ds.GetValue("insert into t_fms_plaene (liegid, dwf) values (@lieg, @dwf) on conflict (dwf) do update set liegid=excluded.liegid returning id",
                ds.GetNewParameter("@lieg", liegid), ds.GetNewParameter("@dwf", file)))
        End Function
    End Class

End Namespace
