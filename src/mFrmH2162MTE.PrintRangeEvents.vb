' Turns split definition records into layout data for radio-button groups and input items, handles
' events from the print range form, and exports a CSV file. Each conversion routine fills one
' element of a shared array from one string array and never reads index 0. Most event handlers are
' Select Case blocks whose branches are all empty, so they do nothing. The CSV export fills
' gobjCommDB's dialog settings, runs the save dialog, and then acts on the status it returns. If
' the status is 0, the header and then the items are written, and each later step runs only if the
' one before it returned True.
Partial Public Class mFrmH2162MTE
    Inherits System.Windows.Forms.Form
#Region " データ定義変換処理 "

    ''' <summary>
    ''' ラジオボックス定義変換処理
    ''' </summary>
    ''' <param name="strData"></param>
    ''' <param name="intI"></param>
    ''' <remarks></remarks>
    Private Sub subラジオボックス定義変換処理(strData As String(), intI As Integer)
        ' strData needs at least 31 elements (0 to 30). Each string is converted implicitly to the
        ' field's type, so text that does not fit the field's type throws at that assignment.
        With gudtラジオボックス項目Data(intI)
            .mintFlag = strData(1)              '定義（用途） 
            .mstrGbxNm = strData(2)             '印刷タイトル　Visibleのため
            .mintLocationX = strData(3)         '印刷タイトルX座標　Visibleのため
            .mintLocationY = strData(4)         '印刷タイトルY座標　Visibleのため
            .mintSizeWidth = strData(5)         '印刷タイトルWidth　Visibleのため
            .mintSizeHeight = strData(6)        '印刷タイトルHeight　Visibleのため
            .mblnchkNm1Flag = strData(7)        'チェックラジオ項目（用途）1
            .mintchkNm1_X = strData(8)          'チェックラジオX座標1
            .mintchkNm1_Y = strData(9)          'チェックラジオY座標1
            .mstrchkNm1 = strData(10)           'チェックラジオ項目名称1
            .mblnchkNm2Flag = strData(11)       'チェックラジオ項目（用途）2
            .mintchkNm2_X = strData(12)         'チェックラジオX座標2
            .mintchkNm2_Y = strData(13)         'チェックラジオY座標2
            .mstrchkNm2 = strData(14)           'チェックラジオ項目名称2
            .mblnchkNm3Flag = strData(15)       'チェックラジオ項目（用途）3
            .mintchkNm3_X = strData(16)         'チェックラジオX座標3
            .mintchkNm3_Y = strData(17)         'チェックラジオY座標3
            .mstrchkNm3 = strData(18)           'チェックラジオ項目名称3
            .mblnchkNm4Flag = strData(19)       'チェックラジオ項目（用途）4
            .mintchkNm4_X = strData(20)         'チェックラジオX座標4
            .mintchkNm4_Y = strData(21)         'チェックラジオY座標4
            .mstrchkNm4 = strData(22)           'チェックラジオ項目名称4
            .mblnchkNm5Flag = strData(23)       'チェックラジオ項目（用途）5
            .mintchkNm5_X = strData(24)         'チェックラジオX座標5
            .mintchkNm5_Y = strData(25)         'チェックラジオY座標5
            .mstrchkNm5 = strData(26)           'チェックラジオ項目名称5
            .mblnchkNm6Flag = strData(27)       'チェックラジオ項目（用途）6
            .mintchkNm6_X = strData(28)         'チェックラジオX座標6 
            .mintchkNm6_Y = strData(29)         'チェックラジオY座標6
            .mstrchkNm6 = strData(30)           'チェックラジオ項目名称6

            ' The same flag columns are read again as integers. Only the first option whose flag
            ' is 2 gets its _Chk set, checking options 1 to 6 in order. For example, with
            ' strData(11)="2" and strData(19)="2", only option 2 is marked. If no flag is 2, no
            ' _Chk field is touched, so the element keeps its earlier values.
            If CInt(strData(7)) = 2 Then
                .mblnchkNm1_Chk = True          '初期値がチェックラジオ項目１の場合
            ElseIf CInt(strData(11)) = 2 Then
                .mblnchkNm2_Chk = True          '初期値がチェックラジオ項目2の場合
            ElseIf CInt(strData(15)) = 2 Then
                .mblnchkNm3_Chk = True          '初期値がチェックラジオ項目3の場合
            ElseIf CInt(strData(19)) = 2 Then
                .mblnchkNm4_Chk = True          '初期値がチェックラジオ項目4の場合
            ElseIf CInt(strData(23)) = 2 Then
                .mblnchkNm5_Chk = True          '初期値がチェックラジオ項目5の場合
            ElseIf CInt(strData(27)) = 2 Then
                .mblnchkNm6_Chk = True          '初期値がチェックラジオ項目6の場合
            End If
        End With
    End Sub

    ''' <summary>
    ''' 各項目定義変換処理
    ''' </summary>
    ''' <param name="strData"></param>
    ''' <param name="intI"></param>
    ''' <remarks></remarks>
    Private Sub sub各項目定義変換処理(strData As String(), intI As Integer)
        ' strData needs at least 19 elements (0 to 18). Each column is converted implicitly to the
        ' type of its field.
        With gudt項目Data(intI)
            .mstrName = strData(1)              '項目名
            .mintFlag = strData(2)              '定義(名称区分)
            .mintKey = strData(3)               'キーマスタ
            .mintPosX = strData(4)              '座標Ｘ
            .mintPosY = strData(5)              '座標Ｙ
            .mintIndex = strData(6)             'タブINDEX
            .mintTabStop = strData(7)           'タブSTOP
            .mintHome = strData(8)              'バックカラー
            .mintOrder = strData(9)             '入力順
            .mintNoteFlag = strData(10)         '注釈エリアフラグ
            .mstrNoteContents = strData(11)     '注釈内容
            .mintToTxtFlag = strData(12)        'To〜エリアフラグ
            .mlngInitFrom = strData(13)         '初期値From
            .mlngInitTo = strData(14)           '初期値To
            .mintNnsMaxByte = strData(15)       'ニンベン最大バイト数
            .mintCopyFlag = strData(16)         'コピーフラグ
            .mstrMemo1 = strData(17)            '備考1
            .mstrMemo2 = strData(18)            '備考2
        End With
    End Sub

#End Region
#Region "プリント範囲設定時イベント"

    ''' <summary>
    ''' こんだての初期値設定処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub gFrmプリント範囲_TxtIn(e As Integer)
        ' Cases 1, 2 and Else are all empty, so this call has no effect for any value of e.
        Select Case e
            Case 1

            Case 2

            Case Else

        End Select
    End Sub

    Private Sub gFrmプリント範囲_ShownGo()

        ' This runs for any store setting other than 99999. It clears item 1's To-area flag and
        ' selects all of the From year-month text, so that typing replaces the whole value. It
        ' works through the gFrmプリント範囲 instance, not Me.
        If gintIni処理店舗 <> 99999 Then
            gFrmプリント範囲.gudt項目Data(1).mintToTxtFlag = 0
            gFrmプリント範囲.txt年月From.SelectAll()
        End If


    End Sub


    Public Sub gFrmプリント範囲_Disp_New_Go()

    End Sub

    ''' <summary>
    ''' ここの項目が変わったら処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub gFrmプリント範囲_TxtChg(e As Integer)

        With gFrmプリント範囲
            Select Case e
                Case 1

                Case 2

                Case Else

            End Select
        End With
    End Sub

    Public Sub gFrmプリント範囲_Lost(e As Integer)

        ' Returns at once when the print range form instance does not exist, so the With block
        ' below never uses Nothing.
        If gFrmプリント範囲 Is Nothing Then Exit Sub


        With gFrmプリント範囲

            ' When cancel is flagged, the per-item checks are skipped.
            If .mblnChk_Cancel = True Then
                '取消ボタン押下処理
            Else
                Select Case e
                    Case 1

                    Case 2

                    Case Else

                End Select
            End If
            ' The cancel flag is cleared after every lost-focus call. A single cancel press
            ' therefore suppresses only one round of checks.
            .mblnChk_Cancel = False

        End With

    End Sub

    ''' <summary>
    ''' Every case from 1 to 5 is empty, as in the other Rbn and Chk change handlers below, so these
    ''' calls do nothing.
    ''' </summary>
    Public Sub gFrmプリント範囲_Rbn1Chg(e As Integer)
        Select Case e
            Case 1

            Case 2

            Case 3

            Case 4

            Case 5

        End Select
    End Sub

    Public Sub gFrmプリント範囲_Rbn2Chg(e As Integer)
        Select Case e
            Case 1

            Case 2

            Case 3

            Case 4

            Case 5

        End Select
    End Sub

    Public Sub gFrmプリント範囲_Rbn3Chg(e As Integer)
        Select Case e
            Case 1

            Case 2

            Case 3

            Case 4

            Case 5

        End Select
    End Sub

    Public Sub gFrmプリント範囲_Chk1Chg(e As Integer)
        Select Case e
            Case 1

            Case 2

            Case 3

            Case 4

            Case 5

        End Select
    End Sub

    Public Sub gFrmプリント範囲_Chk2Chg(e As Integer)
        Select Case e
            Case 1

            Case 2

            Case 3

            Case 4

            Case 5

        End Select
    End Sub


    Public Sub gFrmプリント範囲_Got(e As Integer)

    End Sub

#End Region

#Region " ＣＳＶ処理 "

    ''' <summary>
    ''' ＣＳＶ書出処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subＣＳＶ書出処理()
        Dim strＣＳＶ書出ファイル As String
        Dim intＣＳＶ書出状態 As Integer

        '処理開始メッセージを表示する
        With gobjCommDB
            ' The start message text is stored only when FncGET_MSG returns True. The display call
            ' after it runs in every case, so when the lookup fails, whatever text CntFP already
            ' held is shown.
            If .FncGET_MSG(MsgKbn.Msg26, MsgKbn.Msg26) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
            End If
        End With
        gFrmプリント範囲.CntFP.cntsubFP_Disp(CntFP.enmcntMsg.Normal2)

        'タイトル設定
        gobjCommDB.mstrCSV_Write_Title = _
                    Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＣＳＶ書出し"

        'デフォルトパス設定
        If gintIniCSV_WRITE_Last = 1 Then
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If

        'ファイル名設定
        gobjCommDB.mstrCSV_Write_Name = _
                    Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".csv"

        'ファイルフィルター設定
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        ' This value is set next to the filter, in the same form as the filter's extension.
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"

        'ファイル保存ダイアログの表示
        gobjCommDB.pfcCSV_Write_Main()

        ' pfcCSV_Write_Main leaves the file name and status it produced in these gobjCommDB
        ' fields.
        strＣＳＶ書出ファイル = gobjCommDB.mstrCSV_Write_File_Name
        intＣＳＶ書出状態 = gobjCommDB.mintCSV_Write_Status

        ' Status 0 writes the file, 1 shows Msg21, 2 shows Msg22, and any other value shows Msg20.
        Select Case intＣＳＶ書出状態
            Case 0
                If fncCSV_Write_Head() = True Then
                    ' If the item write returns False, no completion message is shown and the last
                    ' path is not updated.
                    If fncCSV_Write_Item() Then
                        '処理終了メッセージを表示する
                        With gobjCommDB
                            If .FncGET_MSG(MsgKbn.Msg27, MsgKbn.Msg27) = True Then
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                            End If
                        End With
                        gFrmプリント範囲.CntFP.cntsubFP_Disp(CntFP.enmcntMsg.Normal2)
                        ' The path is saved only after the header and items are written, so the
                        ' next export with the last-path flag starts here.
                        gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path
                    End If
                End If
            Case 1
                With gobjCommDB
                    If .FncGET_MSG(MsgKbn.Msg21, MsgKbn.Msg21) = True Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(CntFP.enmcntMsg.Normal2)
            Case 2
                '異常終了メッセージを表示する
                With gobjCommDB
                    If .FncGET_MSG(MsgKbn.Msg22, MsgKbn.Msg22) = True Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(CntFP.enmcntMsg.Normal2)
            Case Else
                '異常終了メッセージを表示する
                With gobjCommDB
                    If .FncGET_MSG(MsgKbn.Msg20, MsgKbn.Msg20) = True Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(CntFP.enmcntMsg.Normal2)
        End Select
    End Sub

    '''<summary>
    '''ＣＳＶファイルヘッダー制御
    '''</summary>
    '''<remarks></remarks>
    Private Function fncCSV_Write_Head() As Boolean

        Dim strName As String = ""                    'タイトル１

        ' Values 1 to 6 each add a period label to the spaceless title, followed by the program ID
        ' in parentheses and a CRLF. For example, value 3 gives "ABCD(月次)(P)" plus CRLF. Any other
        ' value leaves strName empty, and the empty string is still passed on.
        Select Case gintRbnFlag2                      'チェックボックス(日次,週,月)ラジオボタンチェックフラグ
            Case 1
                strName = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(日次)(" & gstrPGMID & ")" & vbCrLf
            Case 2
                strName = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(週)(" & gstrPGMID & ")" & vbCrLf
            Case 3
                strName = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(月次)(" & gstrPGMID & ")" & vbCrLf
            Case 4
                strName = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(4半期)(" & gstrPGMID & ")" & vbCrLf
            Case 5
                strName = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(年次)(" & gstrPGMID & ")" & vbCrLf
            Case 6
                strName = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(期間)(" & gstrPGMID & ")" & vbCrLf
        End Select

        ' The title step runs only after this call succeeds, and its result becomes the return
        ' value.
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, strName) = True Then
            If fncCSV_Write_Title() = True Then
                Return True
            Else
                Return False
            End If

        Else
            ' On failure, Msg20 is shown in a message box instead of the status area. Returning
            ' False makes subＣＳＶ書出処理 skip the item write.
            With gobjCommDB
                If .FncGET_MSG(MsgKbn.Msg20, MsgKbn.Msg20) = True Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            Return False
        End If

    End Function
#End Region

End Class
