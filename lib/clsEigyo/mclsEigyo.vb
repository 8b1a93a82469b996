Imports Oracle.DataAccess.Client

''' <summary>営業日マスタ（EIGYO）：会社・店舗・日付の天気</summary>
Public Class mclsEigyo
    Public mcnnMate As OracleConnection
    Public mobjcommDB As clsCommDB.mclsCommDB
    Public mintKAISYA As Integer
    Public mintTENPO As Integer
    Public mintYMD As Integer
    Public mstrTENKINM1 As String = ""

    ''' <summary>
    ''' Keys are taken from mintKAISYA, mintTENPO and mintYMD; no row gives False, while a row with
    ''' a NULL name gives True with an empty name, and in both cases the previous name is cleared
    ''' first.
    ''' </summary>
    Public Function Fnc日付_３天気名称() As Boolean
        mstrTENKINM1 = ""
        Using cmd As New OracleCommand("SELECT TENKINM1 FROM EIGYO WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND YMD = :YMD", mcnnMate)
            cmd.Parameters.Add(":KAISYA", mintKAISYA)
            cmd.Parameters.Add(":TENPO", mintTENPO)
            cmd.Parameters.Add(":YMD", mintYMD)
            Dim obj As Object = cmd.ExecuteScalar()
            If obj Is Nothing Then Return False
            mstrTENKINM1 = If(IsDBNull(obj), "", CStr(obj))
            Return True
        End Using
    End Function
End Class
