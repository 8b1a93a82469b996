Imports Oracle.DataAccess.Client

''' <summary>税マスタ（TAXMF）：mudtTAXMF(0) の mintKAISYA と mintCD をキーに読む。</summary>
Public Class mclsTax
    Public Structure udtTAXMF
        Dim mintKAISYA As Integer
        Dim mintCD As Integer
        Dim mdecRITU2 As Decimal
    End Structure

    Public mcnnMate As OracleConnection
    ''' <summary>
    ''' Only element 0 is used. Callers put mintKAISYA and mintCD there before calling fnc税_get, and
    ''' the rate is written back into the same element.
    ''' </summary>
    Public mudtTAXMF(0) As udtTAXMF

    Public Sub sub税_Clear_All()
        ' ReDim without Preserve replaces the array with a single default element, so both keys
        ' and the rate go back to zero.
        ReDim mudtTAXMF(0)
    End Sub

    Public Function fnc税_get() As Boolean
        Using cmd As New OracleCommand("SELECT RITU2 FROM TAXMF WHERE KAISYA = :KAISYA AND CD = :CD", mcnnMate)
            cmd.Parameters.Add(":KAISYA", mudtTAXMF(0).mintKAISYA)
            cmd.Parameters.Add(":CD", mudtTAXMF(0).mintCD)
            Dim obj As Object = cmd.ExecuteScalar()
            ' No matching row and a NULL RITU2 both return False and leave mdecRITU2 as it was.
            If obj Is Nothing OrElse IsDBNull(obj) Then Return False
            mudtTAXMF(0).mdecRITU2 = CDec(obj)
            Return True
        End Using
    End Function
End Class
