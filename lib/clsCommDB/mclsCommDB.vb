Imports Oracle.DataAccess.Client

''' <summary>
''' 共通処理：初期設定ファイル、ＤＢ接続、ＤＢ時刻、メッセージ、ＣＳＶ／ＰＤＦファイル選択と書込み、エラーログ
''' </summary>
Public Class mclsCommDB

    ''' <summary>初期設定ファイル（アプリケーションパスからの相対）</summary>
    Public Const INI_FILE As String = "\INI\初期設定.xml"

    ''' <summary>
    ''' Public fields are the XML elements; a field missing from the file keeps the default shown
    ''' here after deserialization.
    ''' </summary>
    Public Class Xml初期設定Data
        Public Xml会社 As String = "1"
        Public Xml店舗 As String = "0"
        Public Xml名称 As String = ""
        Public Xml端末 As String = "0"
        Public Xml端末名称 As String = ""
        Public Xml担当者 As String = "00000"
        Public Xml複数起動 As String = "0"
        Public Xmlオラクル As String = ""
        Public XmlCSV_READ_PATH As String = ""
        Public XmlCSV_READ_PATHLast As String = ""
        Public XmlCSV_READ_Last As String = "0"
        Public XmlCSV_WRITE_PATH As String = ""
        Public XmlCSV_WRITE_PATHLast As String = ""
        Public XmlCSV_WRITE_Last As String = "0"
        Public XmlEXCEL_PATH As String = ""
        Public XmlPDF_PATH As String = ""
        Public XmlLOG_PATH As String = ""
        Public XmlLOG As String = "1"
        Public Xml端末Level As String = "0"
        Public Xml担当Level As String = "0"
        Public XmlメンテMode As String = "0"
        Public Xml実行チェック As String = "0"
        Public XmlSuperPassWord As String = "0"
        Public XmlPrintNo As String = "0"
        Public Xml検索 As String = "0"
        Public Xml処理店舗 As String = "99999"
        Public Xmlプリンター As String = ""
        Public Xml週開始曜日 As String = "1"
        Public XmlTotalPage As String = "0"
    End Class

    ''' <summary>
    ''' Folder that INI_FILE and the default LOG folder are appended to; it must be set before
    ''' pfc共通開始.
    ''' </summary>
    Public mstrPATH As String = ""
    Public Xml初期設定 As New Xml初期設定Data
    ''' <summary>
    ''' Replaced by a new connection each time pfcDBOpen runs.
    ''' </summary>
    Public mcnnMate As New OracleConnection

    Public gintSYS_TYPE As Integer = 0
    Public mstrSYSTEM_DIR As String = ""

    ''' <summary>
    ''' Set only by pfcGetSysdate; until then it is 0, which the print range form treats as "use
    ''' today's date".
    ''' </summary>
    Public mintSYSDATE As Integer
    Public mintSYSDATE_Time As Integer

    Public mstrMsg_1 As String = ""

    Public mintPrintSEQ_999 As Integer = 0

    ''' <summary>
    ''' Set by the caller before pfcCSV_Write_Main: dialog title, starting folder, default name,
    ''' filter and the extension to enforce; the chosen name and status come back in the last two
    ''' fields.
    ''' </summary>
    Public mstrCSV_Write_Title As String = ""
    Public mstrCSV_Write_Path As String = ""
    Public mstrCSV_Write_Name As String = ""
    Public mstrCSV_Write_Filter As String = ""
    Public mstrCSV_Write_Filter_Chk As String = ""
    Public mstrCSV_Write_File_Name As String = ""
    Public mintCSV_Write_Status As Integer

    ''' <summary>
    ''' One serializer serves both reading and writing the settings file.
    ''' </summary>
    Private ReadOnly mSerializer As New System.Xml.Serialization.XmlSerializer(GetType(Xml初期設定Data))
    Private ReadOnly mShift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    ''' <summary>共通開始処理：初期設定ファイルを Xml初期設定 に読み込む。読めなければ False。</summary>
    Public Function pfc共通開始(ByVal objForm As Object) As Boolean
        Try
            ' Any failure, such as a missing file or invalid XML, returns False and leaves Xml初期設定
            ' as it was.
            Using sr As New System.IO.StreamReader(mstrPATH & INI_FILE, System.Text.Encoding.UTF8)
                Xml初期設定 = CType(mSerializer.Deserialize(sr), Xml初期設定Data)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>共通終了処理：Xml初期設定 を初期設定ファイルへ書き戻す。</summary>
    Public Sub psb共通終了()
        ' Overwrites the whole file in UTF-8 without a byte order mark.
        Using sw As New System.IO.StreamWriter(mstrPATH & INI_FILE, False, New System.Text.UTF8Encoding(False))
            mSerializer.Serialize(sw, Xml初期設定)
        End Using
    End Sub

    ''' <summary>Xmlオラクル の接続文字列で mcnnMate を開く。</summary>
    Public Function pfcDBOpen() As Boolean
        Try
            mcnnMate = New OracleConnection(Xml初期設定.Xmlオラクル)
            mcnnMate.Open()
            Return True
        Catch ex As Exception
            ' The leading comma keeps the log line format "time,id,text".
            psbログ出力ERR(",DBOpen", ex.Message, ex)
            Return False
        End Try
    End Function

    ''' <summary>ＤＢの時計から mintSYSDATE (yyyymmdd) と mintSYSDATE_Time (hhmmss) を得る。</summary>
    Public Sub pfcGetSysdate()
        Using cmd As New OracleCommand("SELECT TO_CHAR(LOCALTIMESTAMP, 'YYYYMMDD'), TO_CHAR(LOCALTIMESTAMP, 'HH24MISS')", mcnnMate)
            Dim dr As OracleDataReader = cmd.ExecuteReader()
            If dr.Read() Then
                ' Digits become integers, so a time of 09:30:05 is stored as 93005 because the
                ' leading zero is lost; if no row is read, both fields keep their old values.
                mintSYSDATE = CInt(dr.GetString(0))
                mintSYSDATE_Time = CInt(dr.GetString(1))
            End If
            dr.Close()
        End Using
    End Sub

    ''' <summary>メッセージマスタから mstrMsg_1 を得る。無ければ False。</summary>
    Public Function FncGET_MSG(ByVal intKbn As Integer, ByVal intNo As Integer) As Boolean
        ' Cleared first so that every False result leaves an empty message.
        mstrMsg_1 = ""
        Try
            Using cmd As New OracleCommand("SELECT MSG1 FROM MSGMF WHERE MSGKBN = :KBN AND MSGNO = :NO", mcnnMate)
                cmd.Parameters.Add(":KBN", intKbn)
                cmd.Parameters.Add(":NO", intNo)
                Dim obj As Object = cmd.ExecuteScalar()
                If obj Is Nothing OrElse IsDBNull(obj) Then Return False
                mstrMsg_1 = CStr(obj)
                Return True
            End Using
        Catch ex As Exception
            ' Database errors also give False here and are not logged.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 保存ダイアログでファイルを選ばせる。mintCSV_Write_Status 0:選択 1:取消 2:書込み不可 9:その他の異常
    ''' </summary>
    Public Sub pfcCSV_Write_Main()
        Try
            Using dlg As New SaveFileDialog()
                dlg.Title = mstrCSV_Write_Title
                dlg.Filter = mstrCSV_Write_Filter
                dlg.FileName = mstrCSV_Write_Name
                ' The remembered folder is offered only if it still exists.
                If mstrCSV_Write_Path <> "" AndAlso System.IO.Directory.Exists(mstrCSV_Write_Path) Then
                    dlg.InitialDirectory = mstrCSV_Write_Path
                End If
                ' No overwrite prompt here; psbCSV_Write_Select decides whether the file can be
                ' written.
                dlg.OverwritePrompt = False
                If dlg.ShowDialog() <> DialogResult.OK Then
                    mintCSV_Write_Status = 1
                    Return
                End If
                psbCSV_Write_Select(dlg.FileName)
            End Using
        Catch ex As Exception
            mintCSV_Write_Status = 9
        End Try
    End Sub

    ''' <summary>選ばれたファイル名を拡張子付きで受け取り、書き込めるかを確かめる。</summary>
    Public Sub psbCSV_Write_Select(ByVal strFile As String)
        ' The extension is compared case-insensitively and added if missing: "data" with ".csv"
        ' becomes "data.csv", while "DATA.CSV" is left as is.
        If mstrCSV_Write_Filter_Chk <> "" AndAlso Not strFile.ToUpper().EndsWith(mstrCSV_Write_Filter_Chk.ToUpper()) Then
            strFile &= mstrCSV_Write_Filter_Chk
        End If
        mstrCSV_Write_File_Name = strFile
        ' Remembered so the next dialog opens in the same folder.
        mstrCSV_Write_Path = System.IO.Path.GetDirectoryName(strFile)
        Try
            Dim blnNew As Boolean = Not System.IO.File.Exists(strFile)
            ' Opening for Append creates a missing file and proves write access without changing
            ' an existing file's contents; a file created only for this test is deleted again.
            Using fs As New System.IO.FileStream(strFile, System.IO.FileMode.Append, System.IO.FileAccess.Write)
            End Using
            If blnNew Then System.IO.File.Delete(strFile)
            mintCSV_Write_Status = 0
        Catch ex As Exception
            mintCSV_Write_Status = 2
        End Try
    End Sub

    ''' <summary>mstrCSV_Write_File_Name へ１行書き込む（Shift_JIS）。blnAppend が False なら新しいファイルにする。</summary>
    Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strData As String) As Boolean
        Try
            ' With blnAppend False the file is replaced, so the first line of an export is written
            ' with False and the rest with True.
            Using sw As New System.IO.StreamWriter(mstrCSV_Write_File_Name, blnAppend, mShift_JIS)
                sw.WriteLine(strData)
            End Using
            Return True
        Catch ex As Exception
            psbログ出力ERR("," & strPGMID, ex.Message, ex)
            Return False
        End Try
    End Function

    ''' <summary>失敗したＳＱＬなどをログフォルダの ERR_yyyyMMdd.log に書く。</summary>
    Public Sub psbログ出力ERR(ByVal strPGMID As String, ByVal strText As String, ByVal ex As Exception)
        Try
            Dim strDir As String = Xml初期設定.XmlLOG_PATH
            ' Without a configured log folder, LOG under mstrPATH is created and used.
            If strDir = "" Then strDir = mstrPATH & "\LOG"
            System.IO.Directory.CreateDirectory(strDir)
            ' One file per day; strPGMID is written straight after the time, so callers pass it
            ' with a leading comma.
            Using sw As New System.IO.StreamWriter(strDir & "\ERR_" & Format(Now, "yyyyMMdd") & ".log", True, System.Text.Encoding.UTF8)
                sw.WriteLine(Format(Now, "yyyy/MM/dd HH:mm:ss") & strPGMID & "," & strText)
            End Using
        Catch
        End Try
    End Sub

End Class
