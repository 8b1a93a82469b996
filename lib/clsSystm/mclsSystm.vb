Imports Oracle.DataAccess.Client

''' <summary>システムマスタ（SYSTM）：mudtSYSTM(0).mintKAISYA をキーに読む。</summary>
Public Class mclsSystm
    Public Structure udtSYSTM
        Dim mintKAISYA As Integer
        Dim mintMULTI_TAX As Integer
        Dim mintHAJIME As Integer
        Dim mintSIME As Integer
    End Structure

    Public mcnnMate As OracleConnection
    Public mobjcommDB As clsCommDB.mclsCommDB
    ''' <summary>
    ''' Element 0 holds the company key and receives the three values.
    ''' </summary>
    Public mudtSYSTM(0) As udtSYSTM

    Public Sub subシステム_Clear_All()
        ' Resets to a single element, so the company key must be set again before fncシステム_get.
        ReDim mudtSYSTM(0)
    End Sub

    Public Function fncシステム_get() As Boolean
        Using cmd As New OracleCommand("SELECT MULTI_TAX, HAJIME, SIME FROM SYSTM WHERE KAISYA = :KAISYA", mcnnMate)
            cmd.Parameters.Add(":KAISYA", mudtSYSTM(0).mintKAISYA)
            Dim dr As OracleDataReader = cmd.ExecuteReader()
            Try
                ' No row gives False and leaves the earlier values unchanged.
                If Not dr.Read() Then Return False
                ' Each column is converted with CInt, so a NULL value raises an exception here
                ' instead of giving 0.
                mudtSYSTM(0).mintMULTI_TAX = CInt(dr(0))
                mudtSYSTM(0).mintHAJIME = CInt(dr(1))
                mudtSYSTM(0).mintSIME = CInt(dr(2))
                Return True
            Finally
                dr.Close()
            End Try
        End Using
    End Function
End Class
