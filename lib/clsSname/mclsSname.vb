Imports Oracle.DataAccess.Client

''' <summary>その他名称マスタ（SNAME）</summary>
Public Class mclsSname
    Public Structure udtSNAME
        Dim mintKAISYA As Integer
        Dim mintMAIN As Integer
        Dim mlngSUB As Long
        Dim mstrNM As String
        Dim mdecVALUE1 As Decimal
        Dim mdecVALUE2 As Decimal
    End Structure

    Public mcnnMate As OracleConnection
    Public mobjcommDB As clsCommDB.mclsCommDB
    ''' <summary>
    ''' Element 0 holds the lookup keys and receives the values read.
    ''' </summary>
    Public mudtSNAME(0) As udtSNAME
    Public mintKaisya As Integer

    Public Sub subその他名_Clear_All()
        ' Resets to a single element with every field at its default.
        ReDim mudtSNAME(0)
    End Sub

    ''' <summary>mudtSNAME(0) の KAISYA, MAIN, SUB をキーに NM, VALUE1, VALUE2 を読む。</summary>
    Public Function fncその他名_get() As Boolean
        Using cmd As New OracleCommand("SELECT NM, VALUE1, VALUE2 FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN AND SUB = :SUB", mcnnMate)
            cmd.Parameters.Add(":KAISYA", mudtSNAME(0).mintKAISYA)
            cmd.Parameters.Add(":MAIN", mudtSNAME(0).mintMAIN)
            cmd.Parameters.Add(":SUB", mudtSNAME(0).mlngSUB)
            Dim dr As OracleDataReader = cmd.ExecuteReader()
            Try
                ' No row gives False and leaves the earlier NM and VALUE fields unchanged.
                If Not dr.Read() Then Return False
                ' NULL columns become "" or 0 instead of raising an exception.
                mudtSNAME(0).mstrNM = If(dr.IsDBNull(0), "", dr.GetString(0))
                mudtSNAME(0).mdecVALUE1 = If(dr.IsDBNull(1), 0D, dr.GetDecimal(1))
                mudtSNAME(0).mdecVALUE2 = If(dr.IsDBNull(2), 0D, dr.GetDecimal(2))
                Return True
            Finally
                dr.Close()
            End Try
        End Using
    End Function

    ''' <summary>mintKaisya の全行の MAIN, SUB, NM を dt に加える。</summary>
    Public Function fncSQL_DataTable_Index_Get(ByVal dt As DataTable) As Boolean
        Using cmd As New OracleCommand("SELECT MAIN, SUB, NM FROM SNAME WHERE KAISYA = :KAISYA", mcnnMate)
            cmd.Parameters.Add(":KAISYA", mintKaisya)
            Dim dr As OracleDataReader = cmd.ExecuteReader()
            Try
                While dr.Read()
                    ' dt must have three columns, in this order, that accept the MAIN, SUB and NM
                    ' values; a NULL name is added as "".
                    dt.Rows.Add(CInt(dr(0)), CLng(dr(1)), If(dr.IsDBNull(2), "", dr.GetString(2)))
                End While
            Finally
                dr.Close()
            End Try
        End Using
        ' True even when no row matched; database errors are not caught here.
        Return True
    End Function
End Class
