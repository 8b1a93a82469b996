' Builds the column layout of the shared aggregate table gdtbMain and folds rows from the work
' tables gdtbWorkN, gdtbWorkPH and gdtbWorkP into it. The column subs add named Decimal columns
' that default to zero, plus two String rate columns. The aggregation loops walk a work table row
' by row and locate or create a gdtbMain row keyed by TENPO and REGNO through Rows.Find. They then
' add or assign values into that row. The column subs must run before any loop that writes the
' columns they create, and gdtbMain must already carry a two-part primary key in TENPO, REGNO
' order.
Option Explicit On

Partial Public Class mFrmH2162MTE
    Inherits System.Windows.Forms.Form

    'データテーブル入金追加
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙ入金()
        '入金・1回
        gdtbMain.Columns.Add("NYK_1_KAI", GetType(System.Decimal))
        ' The sub adds eleven numbered pairs of Decimal columns, each a _KAI and a _KIN.
        ' DefaultValue is set straight after each Add, so rows created later with gdtbMain.NewRow
        ' start at 0 instead of DBNull. Columns.Add throws DuplicateNameException for an existing
        ' name, so this sub can run only once per table.
        gdtbMain.Columns("NYK_1_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("NYK_1_KIN", GetType(System.Decimal))
        gdtbMain.Columns("NYK_1_KIN").DefaultValue = 0
        '入金・2回
        gdtbMain.Columns.Add("NYK_2_KAI", GetType(System.Decimal))
        gdtbMain.Columns("NYK_2_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("NYK_2_KIN", GetType(System.Decimal))
        gdtbMain.Columns("NYK_2_KIN").DefaultValue = 0
        '入金・3回
        gdtbMain.Columns.Add("NYK_3_KAI", GetType(System.Decimal))
        gdtbMain.Columns("NYK_3_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("NYK_3_KIN", GetType(System.Decimal))
        gdtbMain.Columns("NYK_3_KIN").DefaultValue = 0
        '入金・4回
        gdtbMain.Columns.Add("NYK_4_KAI", GetType(System.Decimal))
        gdtbMain.Columns("NYK_4_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("NYK_4_KIN", GetType(System.Decimal))
        gdtbMain.Columns("NYK_4_KIN").DefaultValue = 0
        '入金・5回
        gdtbMain.Columns.Add("NYK_5_KAI", GetType(System.Decimal))
        gdtbMain.Columns("NYK_5_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("NYK_5_KIN", GetType(System.Decimal))
        gdtbMain.Columns("NYK_5_KIN").DefaultValue = 0
        '入金・6回
        gdtbMain.Columns.Add("NYK_6_KAI", GetType(System.Decimal))
        gdtbMain.Columns("NYK_6_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("NYK_6_KIN", GetType(System.Decimal))
        gdtbMain.Columns("NYK_6_KIN").DefaultValue = 0
        '入金・7回
        gdtbMain.Columns.Add("NYK_7_KAI", GetType(System.Decimal))
        gdtbMain.Columns("NYK_7_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("NYK_7_KIN", GetType(System.Decimal))
        gdtbMain.Columns("NYK_7_KIN").DefaultValue = 0
        '入金・8回
        gdtbMain.Columns.Add("NYK_8_KAI", GetType(System.Decimal))
        gdtbMain.Columns("NYK_8_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("NYK_8_KIN", GetType(System.Decimal))
        gdtbMain.Columns("NYK_8_KIN").DefaultValue = 0
        '入金・9回
        gdtbMain.Columns.Add("NYK_9_KAI", GetType(System.Decimal))
        gdtbMain.Columns("NYK_9_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("NYK_9_KIN", GetType(System.Decimal))
        gdtbMain.Columns("NYK_9_KIN").DefaultValue = 0
        '入金・10回
        gdtbMain.Columns.Add("NYK_10_KAI", GetType(System.Decimal))
        gdtbMain.Columns("NYK_10_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("NYK_10_KIN", GetType(System.Decimal))
        gdtbMain.Columns("NYK_10_KIN").DefaultValue = 0
        '入金・11回
        gdtbMain.Columns.Add("NYK_11_KAI", GetType(System.Decimal))
        gdtbMain.Columns("NYK_11_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("NYK_11_KIN", GetType(System.Decimal))
        gdtbMain.Columns("NYK_11_KIN").DefaultValue = 0
    End Sub
    'データテーブル出金追加
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙ出金()
        '出金・1回
        gdtbMain.Columns.Add("SYK_1_KAI", GetType(System.Decimal))
        ' The layout is the same as the NYK sub but uses the SYK prefix. The names never collide,
        ' so both subs can run on the same table in either order.
        gdtbMain.Columns("SYK_1_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("SYK_1_KIN", GetType(System.Decimal))
        gdtbMain.Columns("SYK_1_KIN").DefaultValue = 0
        '出金・2回
        gdtbMain.Columns.Add("SYK_2_KAI", GetType(System.Decimal))
        gdtbMain.Columns("SYK_2_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("SYK_2_KIN", GetType(System.Decimal))
        gdtbMain.Columns("SYK_2_KIN").DefaultValue = 0
        '出金・3回
        gdtbMain.Columns.Add("SYK_3_KAI", GetType(System.Decimal))
        gdtbMain.Columns("SYK_3_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("SYK_3_KIN", GetType(System.Decimal))
        gdtbMain.Columns("SYK_3_KIN").DefaultValue = 0
        '出金・4回
        gdtbMain.Columns.Add("SYK_4_KAI", GetType(System.Decimal))
        gdtbMain.Columns("SYK_4_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("SYK_4_KIN", GetType(System.Decimal))
        gdtbMain.Columns("SYK_4_KIN").DefaultValue = 0
        '出金・5回
        gdtbMain.Columns.Add("SYK_5_KAI", GetType(System.Decimal))
        gdtbMain.Columns("SYK_5_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("SYK_5_KIN", GetType(System.Decimal))
        gdtbMain.Columns("SYK_5_KIN").DefaultValue = 0
        '出金・6回
        gdtbMain.Columns.Add("SYK_6_KAI", GetType(System.Decimal))
        gdtbMain.Columns("SYK_6_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("SYK_6_KIN", GetType(System.Decimal))
        gdtbMain.Columns("SYK_6_KIN").DefaultValue = 0
        '出金・7回
        gdtbMain.Columns.Add("SYK_7_KAI", GetType(System.Decimal))
        gdtbMain.Columns("SYK_7_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("SYK_7_KIN", GetType(System.Decimal))
        gdtbMain.Columns("SYK_7_KIN").DefaultValue = 0
        '出金・8回
        gdtbMain.Columns.Add("SYK_8_KAI", GetType(System.Decimal))
        gdtbMain.Columns("SYK_8_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("SYK_8_KIN", GetType(System.Decimal))
        gdtbMain.Columns("SYK_8_KIN").DefaultValue = 0
        '出金・9回
        gdtbMain.Columns.Add("SYK_9_KAI", GetType(System.Decimal))
        gdtbMain.Columns("SYK_9_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("SYK_9_KIN", GetType(System.Decimal))
        gdtbMain.Columns("SYK_9_KIN").DefaultValue = 0
        '出金・10回
        gdtbMain.Columns.Add("SYK_10_KAI", GetType(System.Decimal))
        gdtbMain.Columns("SYK_10_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("SYK_10_KIN", GetType(System.Decimal))
        gdtbMain.Columns("SYK_10_KIN").DefaultValue = 0
        '出金・11回
        gdtbMain.Columns.Add("SYK_11_KAI", GetType(System.Decimal))
        gdtbMain.Columns("SYK_11_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("SYK_11_KIN", GetType(System.Decimal))
        gdtbMain.Columns("SYK_11_KIN").DefaultValue = 0
    End Sub
    ''' <summary>
    ''' Adds two groups of three Decimal columns, VAT_T_* and VAT_N_*, each defaulting to 0. The
    ''' split VAT_T_*_1 and _2 columns are not added here but in the point sub.
    ''' </summary>
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙ消費税計算()
        gdtbMain.Columns.Add("VAT_T_TAXABLE_URI", GetType(System.Decimal))
        gdtbMain.Columns("VAT_T_TAXABLE_URI").DefaultValue = 0
        gdtbMain.Columns.Add("VAT_T_TAXABLE_TAX", GetType(System.Decimal))
        gdtbMain.Columns("VAT_T_TAXABLE_TAX").DefaultValue = 0
        gdtbMain.Columns.Add("VAT_T_TAXABLE_URIS", GetType(System.Decimal))
        gdtbMain.Columns("VAT_T_TAXABLE_URIS").DefaultValue = 0

        gdtbMain.Columns.Add("VAT_N_TAXABLE_URI", GetType(System.Decimal))
        gdtbMain.Columns("VAT_N_TAXABLE_URI").DefaultValue = 0
        gdtbMain.Columns.Add("VAT_N_TAXABLE_TAX", GetType(System.Decimal))
        gdtbMain.Columns("VAT_N_TAXABLE_TAX").DefaultValue = 0
        gdtbMain.Columns.Add("VAT_N_TAXABLE_URIS", GetType(System.Decimal))
        gdtbMain.Columns("VAT_N_TAXABLE_URIS").DefaultValue = 0
    End Sub
    ''' <summary>
    ''' Adds fifteen Decimal columns in three sets of five (URI, KOSU, KYAKU, K_TANKA, A_TANKA): one
    ''' set unsuffixed, one with suffix 0 and one with suffix 1, all defaulting to 0.
    ''' </summary>
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙ生産性分析()
        gdtbMain.Columns.Add("PDC_URI", GetType(System.Decimal))
        gdtbMain.Columns("PDC_URI").DefaultValue = 0
        gdtbMain.Columns.Add("PDC_KOSU", GetType(System.Decimal))
        gdtbMain.Columns("PDC_KOSU").DefaultValue = 0
        gdtbMain.Columns.Add("PDC_KYAKU", GetType(System.Decimal))
        gdtbMain.Columns("PDC_KYAKU").DefaultValue = 0
        gdtbMain.Columns.Add("PDC_K_TANKA", GetType(System.Decimal))
        gdtbMain.Columns("PDC_K_TANKA").DefaultValue = 0
        gdtbMain.Columns.Add("PDC_A_TANKA", GetType(System.Decimal))
        gdtbMain.Columns("PDC_A_TANKA").DefaultValue = 0
        gdtbMain.Columns.Add("PDC_URI0", GetType(System.Decimal))
        gdtbMain.Columns("PDC_URI0").DefaultValue = 0
        gdtbMain.Columns.Add("PDC_KOSU0", GetType(System.Decimal))
        gdtbMain.Columns("PDC_KOSU0").DefaultValue = 0
        gdtbMain.Columns.Add("PDC_KYAKU0", GetType(System.Decimal))
        gdtbMain.Columns("PDC_KYAKU0").DefaultValue = 0
        gdtbMain.Columns.Add("PDC_K_TANKA0", GetType(System.Decimal))
        gdtbMain.Columns("PDC_K_TANKA0").DefaultValue = 0
        gdtbMain.Columns.Add("PDC_A_TANKA0", GetType(System.Decimal))
        gdtbMain.Columns("PDC_A_TANKA0").DefaultValue = 0
        gdtbMain.Columns.Add("PDC_URI1", GetType(System.Decimal))
        gdtbMain.Columns("PDC_URI1").DefaultValue = 0
        gdtbMain.Columns.Add("PDC_KOSU1", GetType(System.Decimal))
        gdtbMain.Columns("PDC_KOSU1").DefaultValue = 0
        gdtbMain.Columns.Add("PDC_KYAKU1", GetType(System.Decimal))
        gdtbMain.Columns("PDC_KYAKU1").DefaultValue = 0
        gdtbMain.Columns.Add("PDC_K_TANKA1", GetType(System.Decimal))
        gdtbMain.Columns("PDC_K_TANKA1").DefaultValue = 0
        gdtbMain.Columns.Add("PDC_A_TANKA1", GetType(System.Decimal))
        gdtbMain.Columns("PDC_A_TANKA1").DefaultValue = 0
    End Sub
    ''' <summary>
    ''' Adds twelve Decimal point columns, then eight tax columns split by suffix _1 and _2.
    ''' POINT_LOSE and POINT_VALID are written by subMainPH_Update. That means this sub must run
    ''' before subdtbDataPH_To_dtbMain_Syori, because writing an unknown column name through Item
    ''' throws ArgumentException.
    ''' </summary>
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙﾎﾟｲﾝﾄ分析()
        gdtbMain.Columns.Add("PNT_ISSUE", GetType(System.Decimal))          'PNT_ISSUE
        gdtbMain.Columns("PNT_ISSUE").DefaultValue = 0
        gdtbMain.Columns.Add("PNT_ADD", GetType(System.Decimal))            'PNT_ADD
        gdtbMain.Columns("PNT_ADD").DefaultValue = 0
        gdtbMain.Columns.Add("PNT_ADJUSTMENT", GetType(System.Decimal))     'PNT_ADJUSTMENT
        gdtbMain.Columns("PNT_ADJUSTMENT").DefaultValue = 0
        gdtbMain.Columns.Add("PNT_RETURN", GetType(System.Decimal))         'PNT_RETURN
        gdtbMain.Columns("PNT_RETURN").DefaultValue = 0
        gdtbMain.Columns.Add("PNT_KURI", GetType(System.Decimal))           'PNT_KURI
        gdtbMain.Columns("PNT_KURI").DefaultValue = 0
        gdtbMain.Columns.Add("PNT_ZAN", GetType(System.Decimal))            'PNT_ZAN
        gdtbMain.Columns("PNT_ZAN").DefaultValue = 0
        gdtbMain.Columns.Add("PNK_KURI", GetType(System.Decimal))           'PNK_KURI
        gdtbMain.Columns("PNK_KURI").DefaultValue = 0
        gdtbMain.Columns.Add("PNK_ADD", GetType(System.Decimal))            'PNK_ADD
        gdtbMain.Columns("PNK_ADD").DefaultValue = 0
        gdtbMain.Columns.Add("PNK_USE", GetType(System.Decimal))            'PNK_USE
        gdtbMain.Columns("PNK_USE").DefaultValue = 0
        gdtbMain.Columns.Add("PNK_ZAN", GetType(System.Decimal))            'PNK_ZAN
        gdtbMain.Columns("PNK_ZAN").DefaultValue = 0
        gdtbMain.Columns.Add("POINT_LOSE", GetType(System.Decimal))         'POINT_LOSE
        gdtbMain.Columns("POINT_LOSE").DefaultValue = 0
        gdtbMain.Columns.Add("POINT_VALID", GetType(System.Decimal))        'POINT_VALID
        gdtbMain.Columns("POINT_VALID").DefaultValue = 0

        ' The names carry a _1 or _2 suffix, so they do not clash with the unsuffixed
        ' VAT_T_TAXABLE_* columns from the VAT sub, and both subs can be called on one table.
        gdtbMain.Columns.Add("VAT_T_TAXABLE_TAX_1", GetType(System.Decimal)) 'VAT_T_TAXABLE_TAX_1
        gdtbMain.Columns("VAT_T_TAXABLE_TAX_1").DefaultValue = 0
        gdtbMain.Columns.Add("VAT_T_TAXABLE_TAX_2", GetType(System.Decimal)) 'VAT_T_TAXABLE_TAX_2
        gdtbMain.Columns("VAT_T_TAXABLE_TAX_2").DefaultValue = 0
        ' These two rate columns are String, unlike every other column this file adds.
        gdtbMain.Columns.Add("VAT_T_TAX_RATE_1", GetType(System.String)) 'VAT_T_TAX_RATE_1
        gdtbMain.Columns("VAT_T_TAX_RATE_1").DefaultValue = ""
        gdtbMain.Columns.Add("VAT_T_TAX_RATE_2", GetType(System.String)) 'VAT_T_TAX_RATE_2
        gdtbMain.Columns("VAT_T_TAX_RATE_2").DefaultValue = ""

        gdtbMain.Columns.Add("VAT_T_TAXABLE_URI_1", GetType(System.Decimal)) 'VAT_T_TAXABLE_URI_1
        gdtbMain.Columns("VAT_T_TAXABLE_URI_1").DefaultValue = 0
        gdtbMain.Columns.Add("VAT_T_TAXABLE_URI_2", GetType(System.Decimal)) 'VAT_T_TAXABLE_URI_2
        gdtbMain.Columns("VAT_T_TAXABLE_URI_2").DefaultValue = 0

        gdtbMain.Columns.Add("VAT_T_TAXABLE_URIS_1", GetType(System.Decimal)) 'VAT_T_TAXABLE_URIS_1
        gdtbMain.Columns("VAT_T_TAXABLE_URIS_1").DefaultValue = 0
        gdtbMain.Columns.Add("VAT_T_TAXABLE_URIS_2", GetType(System.Decimal)) 'VAT_T_TAXABLE_URIS_2
        gdtbMain.Columns("VAT_T_TAXABLE_URIS_2").DefaultValue = 0
    End Sub
    ''' <summary>
    ''' Feeds every gdtbWorkN row, in index order, to subRowMainN_Syori.
    ''' </summary>
    Private Sub subdtbDataN_To_dtbMain_Syori()
        Dim intnw As Integer
        Dim intns As Integer
        '■読込レコード■
        intns = gdtbWorkN.Rows.Count
        ' The row count is read once before the loop, so an empty gdtbWorkN makes no calls, and
        ' rows appended during the loop are not visited.
        For intnw = 0 To intns - 1
            '■初回読込時■
            subRowMainN_Syori(gdtbWorkN.Rows(intnw))
        Next
    End Sub
    ''' <summary>
    ''' Adds one source row into up to three gdtbMain rows, one per enabled level: register, store
    ''' (REGNO 9999) and all stores (TENPO 99999, REGNO 9999). The three flags are tested
    ''' independently, so with all of them on, one source row contributes to three totals.
    ''' </summary>
    Private Sub subRowMainN_Syori(ByVal dROW As DataRow)
        Dim dBuf(1) As Object
        '■値の取り込み【項目】
        gItemData.intTENPO = dROW.Item("GTENPO")
        gItemData.intRegno = dROW.Item("GREGNO")
        gItemData.intNkubn = dROW.Item("GNKUBN")

        If gblnItemRegno = True Then
            ' A source REGNO of 8888 is left out of the register level only. The same row still
            ' reaches the store and all-store totals below if those flags are set.
            If gItemData.intRegno <> 8888 Then
                '■キーのセット
                dBuf(0) = gItemData.intTENPO
                dBuf(1) = gItemData.intRegno
                Dim drMAIN_WK As DataRow
                '■主キーによるデータの検索
                drMAIN_WK = gdtbMain.Rows.Find(dBuf)
                If drMAIN_WK Is Nothing Then
                    '■行インスタンス生成
                    drMAIN_WK = gdtbMain.NewRow
                    '■キー設定
                    drMAIN_WK.Item("TENPO") = gItemData.intTENPO
                    drMAIN_WK.Item("REGNO") = gItemData.intRegno
                    ' The new row is filled while still detached and then added. Find has just
                    ' returned Nothing for this key, so Rows.Add cannot hit a duplicate-key
                    ' constraint here.
                    subMainN_Update(dROW, drMAIN_WK)
                    '■行データを追加
                    gdtbMain.Rows.Add(drMAIN_WK)
                Else
                    '■行データを配列にセット→項目の集計更新
                    subMainN_Update(dROW, drMAIN_WK)
                End If
            End If
        End If

        If gblnItemTenpo = True Then
            ' Overwrites the register number in gItemData. From here on, gItemData no longer holds
            ' the source register, which is why the register level has to run first.
            gItemData.intRegno = 9999
            '■キーのセット
            dBuf(0) = gItemData.intTENPO
            dBuf(1) = gItemData.intRegno
            Dim drMAIN_WK As DataRow
            '■主キーによるデータの検索
            drMAIN_WK = gdtbMain.Rows.Find(dBuf)
            If drMAIN_WK Is Nothing Then
                '■行インスタンス生成
                drMAIN_WK = gdtbMain.NewRow
                '■キー設定
                drMAIN_WK.Item("TENPO") = gItemData.intTENPO
                drMAIN_WK.Item("REGNO") = gItemData.intRegno
                subMainN_Update(dROW, drMAIN_WK)
                '■行データを追加
                gdtbMain.Rows.Add(drMAIN_WK)
            Else
                '■行データを配列にセット→項目の集計更新
                subMainN_Update(dROW, drMAIN_WK)
            End If
        End If

        If gblnAllTenpo = True Then
            ' Both key parts are forced to the grand-total key. Example: source row GTENPO=12,
            ' GREGNO=3, with every flag on, updates rows (12,3), (12,9999) and (99999,9999).
            gItemData.intTENPO = 99999
            gItemData.intRegno = 9999
            '■キーのセット
            dBuf(0) = gItemData.intTENPO
            dBuf(1) = gItemData.intRegno
            Dim drMAIN_WK As DataRow
            '■主キーによるデータの検索
            drMAIN_WK = gdtbMain.Rows.Find(dBuf)
            If drMAIN_WK Is Nothing Then
                '■行インスタンス生成
                drMAIN_WK = gdtbMain.NewRow
                '■キー設定
                drMAIN_WK.Item("TENPO") = gItemData.intTENPO
                drMAIN_WK.Item("REGNO") = gItemData.intRegno
                subMainN_Update(dROW, drMAIN_WK)
                '■行データを追加
                gdtbMain.Rows.Add(drMAIN_WK)
            Else
                '■行データを配列にセット→項目の集計更新
                subMainN_Update(dROW, drMAIN_WK)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds NEBIK into the _KIN column and KAISU into the _KAI column picked by gItemData.intNkubn.
    ''' Both values are added to the target row's current contents, so repeated source rows
    ''' accumulate.
    ''' </summary>
    Private Sub subMainN_Update(ByVal dROW As DataRow, ByRef RowM As DataRow)
        ' The implicit conversions from the row's Object values throw InvalidCastException when
        ' NEBIK or KAISU is DBNull.
        Dim decVALUE_K As Decimal = dROW.Item("NEBIK")
        Dim intVALUE_C As Integer = dROW.Item("KAISU")
        '入金回数区分ごとに処理
        Select Case gItemData.intNkubn
            Case 1 '・振込
                ' Example: intNkubn=1, NEBIK=300, KAISU=1 with the row at 1000 and 4 gives
                ' URI_NEBIK_1_KIN=1300 and URI_NEBIK_1_KAI=5. CDec on the current cell needs a
                ' numeric value there, such as a zero default.
                RowM.Item("URI_NEBIK_1_KIN") = CDec(RowM.Item("URI_NEBIK_1_KIN")) + decVALUE_K
                RowM.Item("URI_NEBIK_1_KAI") = CDec(RowM.Item("URI_NEBIK_1_KAI")) + intVALUE_C

            Case 2 '・振替
                RowM.Item("URI_NEBIK_2_KIN") = CDec(RowM.Item("URI_NEBIK_2_KIN")) + decVALUE_K
                RowM.Item("URI_NEBIK_2_KAI") = CDec(RowM.Item("URI_NEBIK_2_KAI")) + intVALUE_C

            Case 3 '・代引き
                RowM.Item("URI_NEBIK_3_KIN") = CDec(RowM.Item("URI_NEBIK_3_KIN")) + decVALUE_K
                RowM.Item("URI_NEBIK_3_KAI") = CDec(RowM.Item("URI_NEBIK_3_KAI")) + intVALUE_C

            Case 4 '・その他
                RowM.Item("URI_NEBIK_4_KIN") = CDec(RowM.Item("URI_NEBIK_4_KIN")) + decVALUE_K
                RowM.Item("URI_NEBIK_4_KAI") = CDec(RowM.Item("URI_NEBIK_4_KAI")) + intVALUE_C

            ' Category 5 maps to the S-suffixed columns instead of a number. Any category outside
            ' 1 to 5 matches no Case and leaves the row unchanged, although a new row is still
            ' added by the caller.
            Case 5 '・現金
                RowM.Item("URI_NEBIK_S_KIN") = CDec(RowM.Item("URI_NEBIK_S_KIN")) + decVALUE_K
                RowM.Item("URI_NEBIK_S_KAI") = CDec(RowM.Item("URI_NEBIK_S_KAI")) + intVALUE_C

        End Select
    End Sub
    ''' <summary>
    ''' Feeds every gdtbWorkPH row, in index order, to subRowMainPH_Syori. With no rows, nothing is
    ''' called.
    ''' </summary>
    Private Sub subdtbDataPH_To_dtbMain_Syori()
        Dim intnw As Integer
        Dim intns As Integer
        '■読込レコード■
        intns = gdtbWorkPH.Rows.Count
        ' As in the N loop, the bound is fixed before the loop starts.
        For intnw = 0 To intns - 1
            '■初回読込時■
            subRowMainPH_Syori(gdtbWorkPH.Rows(intnw))
        Next
    End Sub
    Private Sub subRowMainPH_Syori(ByVal dROW As DataRow)
        Dim dBuf(1) As Object
        '■値の取り込み【項目】
        gItemData.intTENPO = dROW.Item("GTENPO")
        gItemData.intRegno = dROW.Item("GREGNO")

        ' TYPE is stored in gItemData.intType, and subMainPH_Update chooses its column from that
        ' value.
        gItemData.intType = dROW.Item("TYPE")

        ' Only the all-stores level is built from this table; gblnItemRegno and gblnItemTenpo are
        ' not consulted. If gblnAllTenpo is off, the row has no effect.
        If gblnAllTenpo = True Then

            ' Key parts are overwritten before the lookup, so every gdtbWorkPH row lands in the
            ' single (99999, 9999) row.
            gItemData.intTENPO = 99999
            gItemData.intRegno = 9999
            '■キーのセット
            dBuf(0) = gItemData.intTENPO
            dBuf(1) = gItemData.intRegno
            Dim drMAIN_WK As DataRow
            '■主キーによるデータの検索
            drMAIN_WK = gdtbMain.Rows.Find(dBuf)
            ' When no grand-total row exists yet, a new one is created. It gets defaults in every
            ' other column and is added even if its TYPE matches neither case.
            If drMAIN_WK Is Nothing Then
                '■行インスタンス生成
                drMAIN_WK = gdtbMain.NewRow
                '■キー設定
                drMAIN_WK.Item("TENPO") = gItemData.intTENPO
                drMAIN_WK.Item("REGNO") = gItemData.intRegno
                subMainPH_Update(dROW, drMAIN_WK)
                '■行データを追加
                gdtbMain.Rows.Add(drMAIN_WK)
            Else
                '■行データを配列にセット→項目の集計更新
                subMainPH_Update(dROW, drMAIN_WK)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies one point value into the grand-total row according to gItemData.intType. Other TYPE
    ''' values write nothing.
    ''' </summary>
    Private Sub subMainPH_Update(ByVal dROW As DataRow, ByRef RowM As DataRow)
        '入金回数区分ごとに処理
        Select Case gItemData.intType
            ' This is an assignment, not a sum. Example: two type-600 rows with 40 and 55 leave
            ' POINT_LOSE at 55, the value from the later row in gdtbWorkPH order.
            Case 600 '・ポイント消失
                RowM.Item("POINT_LOSE") = CDec(dROW.Item("POINT_LOSE"))

            Case 601 '・POINT_VALID
                RowM.Item("POINT_VALID") = CDec(dROW.Item("POINT_VALID"))
        End Select
    End Sub
    ''' <summary>
    ''' Feeds every gdtbWorkP row, in index order, to subRowMainP_Syori, in the same pattern as the
    ''' other loops.
    ''' </summary>
    Private Sub subdtbDataP_To_dtbMain_Syori()
        Dim intnw As Integer
        Dim intns As Integer
        '■読込レコード■
        intns = gdtbWorkP.Rows.Count
        ' The count is read once before the loop; an empty gdtbWorkP makes no calls.
        For intnw = 0 To intns - 1
            '■初回読込時■
            subRowMainP_Syori(gdtbWorkP.Rows(intnw))
        Next
    End Sub
End Class
