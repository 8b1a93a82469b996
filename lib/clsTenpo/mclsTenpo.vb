Imports Oracle.DataAccess.Client

''' <summary>店舗マスタ（TENPO）の接続を受け持つ。店舗名は印刷範囲画面の fncTenpo_Nm_Get で読む。</summary>
Public Class mclsTenpo
    ''' <summary>
    ''' Fields only; nothing in this class opens or uses the connection.
    ''' </summary>
    Public mcnnMate As OracleConnection
    Public mobjcommDB As clsCommDB.mclsCommDB
End Class
