' Stand-in for the host's project layers around a project's milestones, groups and assignments
' (TORTERIO.BLL.FMProjektLayer, FMProjektDigitaleBaustelle): they keep their data in host tables.
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL

    Partial Public Class FMProjektLayer
        Public Shared Function GetMileStonesProjektAssign(ds As TORTERIODataSource, projektId As Integer) As DataTable
            Throw New NotImplementedException()
        End Function

        Public Shared Sub InsertUpdateMileStoneAssign(ds As TORTERIODataSource, data As DataTable, projektId As Integer)
            Throw New NotImplementedException()
        End Sub

        Public Shared Function GetMileStones(ds As TORTERIODataSource, showDeleted As Boolean?) As DataTable
            Throw New NotImplementedException()
        End Function

        Public Shared Function GetSubMileStones(ds As TORTERIODataSource, parentUid As Guid, showDeleted As Boolean?) As DataTable
            Throw New NotImplementedException()
        End Function

        Public Shared Sub DeleteMileStone(ds As TORTERIODataSource, uid As Guid)
            Throw New NotImplementedException()
        End Sub

        Public Shared Sub InsertUpdateMileStone(ds As TORTERIODataSource, row As DataRow)
            Throw New NotImplementedException()
        End Sub

        Public Shared Function GetAllProjectGroups(ds As TORTERIODataSource, projektId As Integer) As DataTable
            Throw New NotImplementedException()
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

        Public Shared Function GetProjektFirmen(ds As TORTERIODataSource, projektId As Integer, group As Guid) As DataTable
            Throw New NotImplementedException()
        End Function

        Public Shared Function GetProjektUser(ds As TORTERIODataSource, projektId As Integer, group As Guid) As DataTable
            Throw New NotImplementedException()
        End Function

        Public Shared Function GetProjektAnsprechpersonen(ds As TORTERIODataSource, projektId As Integer, group As Guid) As DataTable
            Throw New NotImplementedException()
        End Function

        Public Shared Function GetProjektPlane(ds As TORTERIODataSource, projektId As Integer, group As Guid) As DataTable
            Throw New NotImplementedException()
        End Function

        Public Shared Function GetMaskControls(ds As TORTERIODataSource, projektId As Integer, group As Guid?) As String
            Throw New NotImplementedException()
        End Function

        Public Shared Sub SetOrUpdateAssignValue(ds As TORTERIODataSource, projektId As Integer, group As Guid?, assignType As ProjektMgmtAssignTypes, value As Object)
            Throw New NotImplementedException()
        End Sub

        Public Shared Sub SetOrUpdateProjectGroup(ds As TORTERIODataSource, userId As Integer, projektId As Integer, group As Guid, name As String)
            Throw New NotImplementedException()
        End Sub
    End Class

End Namespace
