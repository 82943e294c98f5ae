Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Domain

    Public Class LabPortalBLL

        ' The pending procedure requests with their patient; searchString is the caller's
        ' WHERE text, appended as given.
        Public Function LP_PendingProc(ByVal searchString As String) As DataTable
            ' searchString goes straight after the status filter, so it must start with a
            ' connective such as " and ..." for the SQL to stay valid; an empty string lists every
            ' pending request. Sorting by date, then request number, keeps the row order fixed.
            Dim sql As String = "select patprocdreqmst.prc_reqno, patprocdreqmst.prd_date, patprocdreqmst.pt_no, patient.ptc_ptname, patient.ptc_refclinicptno, patprocdreqmst.prc_procname" &
                " from patprocdreqmst join patient on patient.pt_no = patprocdreqmst.pt_no" &
                " where patprocdreqmst.prc_status = 'P' " & searchString &
                " order by patprocdreqmst.prd_date, patprocdreqmst.prc_reqno"
            Dim dt As New DataTable
            ' Fill opens the closed connection and closes it again. The Using blocks dispose the
            ' adapter and the connection even when Fill throws.
            Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("LabPortal").ConnectionString)
                Using adapter As New NpgsqlDataAdapter(sql, con)
                    adapter.Fill(dt)
                End Using
            End Using
            ' No matching rows gives an empty table, not Nothing.
            Return dt
        End Function

    End Class

End Namespace
