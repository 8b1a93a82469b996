Imports Oracle.DataAccess.Client

''' <summary>レジマスタ（REGMF）</summary>
Public Class mclsRegmf
    Public Structure udtREGMF
        Dim mintKAISYA As Integer
        Dim mintTENPO As Integer
        Dim mintCD As Integer
        Dim mstrNM As String
    End Structure

    Public mcnnMate As OracleConnection
    Public mobjcommDB As clsCommDB.mclsCommDB
    ''' <summary>
    ''' Element 0 is the single slot used both for the lookup keys and for the name read back.
    ''' </summary>
    Public mudtREGMF(0) As udtREGMF
    Public mintKaisya As Integer

    ''' <summary>mudtREGMF(0) の KAISYA, TENPO, CD をキーにレジ名称を読む。</summary>
    Public Function fncレジ集配信_get() As Boolean
        Using cmd As New OracleCommand("SELECT NM FROM REGMF WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD", mcnnMate)
            cmd.Parameters.Add(":KAISYA", mudtREGMF(0).mintKAISYA)
            cmd.Parameters.Add(":TENPO", mudtREGMF(0).mintTENPO)
            cmd.Parameters.Add(":CD", mudtREGMF(0).mintCD)
            Dim obj As Object = cmd.ExecuteScalar()
            ' No row gives False and leaves mstrNM unchanged; a NULL name gives True with "".
            If obj Is Nothing Then Return False
            mudtREGMF(0).mstrNM = If(IsDBNull(obj), "", CStr(obj))
            Return True
        End Using
    End Function

    ''' <summary>
    ''' 範囲内のレジごとに、フラグに応じて（店舗, レジ）、（店舗, 9999）、（99999, 9999）の行を dt に加える（既にある行は加えない）。
    ''' </summary>
    Public Function FncREGMF_DataTable_Get_1(ByVal dt As DataTable, ByVal blnRegno As Boolean, ByVal blnTenpo As Boolean, ByVal blnAll As Boolean,
                                             ByVal intTenpoFrom As Integer, ByVal intTenpoTo As Integer,
                                             ByVal intRegFrom As Integer, ByVal intRegTo As Integer) As Boolean
        ' Rows are collected and the reader closed before dt is changed.
        Dim lst As New List(Of Integer())
        Using cmd As New OracleCommand("SELECT TENPO, CD FROM REGMF WHERE KAISYA = :KAISYA AND TENPO BETWEEN :TF AND :TT AND CD BETWEEN :RF AND :RT ORDER BY TENPO, CD", mcnnMate)
            cmd.Parameters.Add(":KAISYA", mintKaisya)
            cmd.Parameters.Add(":TF", intTenpoFrom)
            cmd.Parameters.Add(":TT", intTenpoTo)
            cmd.Parameters.Add(":RF", intRegFrom)
            cmd.Parameters.Add(":RT", intRegTo)
            Dim dr As OracleDataReader = cmd.ExecuteReader()
            While dr.Read()
                lst.Add(New Integer() {CInt(dr(0)), CInt(dr(1))})
            End While
            dr.Close()
        End Using
        ' For store 1 with registers 1 and 2 and all flags set, the rows become (1,1), (1,9999),
        ' (99999,9999) and (1,2); the repeats of (1,9999) and (99999,9999) are skipped.
        For Each k As Integer() In lst
            If blnRegno Then subRow_Add(dt, k(0), k(1))
            If blnTenpo Then subRow_Add(dt, k(0), 9999)
            If blnAll Then subRow_Add(dt, 99999, 9999)
        Next
        ' The result says whether any REGMF row matched, even if no flag was set and nothing was
        ' added.
        Return lst.Count > 0
    End Function

    Private Sub subRow_Add(ByVal dt As DataTable, ByVal intTenpo As Integer, ByVal intRegno As Integer)
        ' Rows.Find needs a primary key of (TENPO, REGNO) on dt, in that order, so the caller must
        ' define it before calling.
        If dt.Rows.Find(New Object() {intTenpo, intRegno}) Is Nothing Then
            Dim dr As DataRow = dt.NewRow()
            dr("TENPO") = intTenpo
            dr("REGNO") = intRegno
            dt.Rows.Add(dr)
        End If
    End Sub
End Class
