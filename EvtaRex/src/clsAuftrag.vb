Imports System.Data.SqlClient
''' <summary>
''' Orders (RWP, radiation work permit) of IRIS, table RadosAuftrag.
''' </summary>
Public Class clsAuftrag
    ''' <summary>
    ''' Sum of the doses of the accesses (RadosBegehungen) booked on the order: RWPAreaNr is the
    ''' order's area (RadosAuftrag.DCNr) and RWPNr its number, as on the dosimeter issued for it
    ''' (RadosDosimeter). -1 when the order has no access or the query fails.
    ''' </summary>
    Public Function GetJobDoseSum(ByVal con As SqlConnection, ByVal lAreaID As Integer, ByVal lRWPNr As Integer) As Integer
        Dim cmdQu As New SqlCommand("select sum(IsNull(Dosis, 0)) from RadosBegehungen where RWPAreaNr = @AreaID and RWPNr = @RWPNr", con)
        Try
            cmdQu.Parameters.AddWithValue("@AreaID", lAreaID)
            cmdQu.Parameters.AddWithValue("@RWPNr", lRWPNr)
            Dim oSum As Object = cmdQu.ExecuteScalar
            If IsNothing(oSum) OrElse IsDBNull(oSum) Then Return -1
            Return Convert.ToInt32(oSum)
        Catch ex As Exception
            Return -1
        Finally
            cmdQu.Dispose()
        End Try
    End Function
End Class
