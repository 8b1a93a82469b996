Option Strict Off
Option Explicit On

Imports GrapeCity.ActiveReports

Partial Public Class mFrmH2162MTE
    Inherits System.Windows.Forms.Form


    '------------------------------------------------------------------------------- 
    '       データテーブルテンダー
    '------------------------------------------------------------------------------- 
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙﾃﾝﾀﾞｰ()

        '店別メインデータテーブル定義(共通）
        gdtbMain.Columns.Add("TEN_1_KAI", GetType(Decimal))
        ' Each column name must exist only once per table, because Columns.Add throws
        ' DuplicateNameException on a repeated name. Calling this sub twice on the same
        ' gdtbMain therefore fails partway through. None of the names here is reused by
        ' subﾃﾞｰﾀﾃｰﾌﾞﾙ在高, so the two subs can run in either order.
        gdtbMain.Columns("TEN_1_KAI").DefaultValue = 0
        ' Each KIN column is added right after the KAI column of the same slot, so a slot takes
        ' two adjacent ordinals. If gdtbMain held N columns before this sub runs, TEN_1_KAI lands
        ' at N and TEN_1_KIN at N+1. The TENO pair then takes N+2 and N+3.
        gdtbMain.Columns.Add("TEN_1_KIN", GetType(Decimal))
        ' The lookup repeats the literal passed to Add on the line before. If a name is edited in
        ' only one of the two lines, the lookup finds no column and returns Nothing, and setting
        ' DefaultValue on it throws NullReferenceException.
        gdtbMain.Columns("TEN_1_KIN").DefaultValue = 0
        ' The TENO prefix is added here for slot 1 only. Slots 2 to 20 get TEN and TENA pairs
        ' but no TENO pair.
        gdtbMain.Columns.Add("TENO_1_KAI", GetType(Decimal))
        gdtbMain.Columns("TENO_1_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENO_1_KIN", GetType(Decimal))
        gdtbMain.Columns("TENO_1_KIN").DefaultValue = 0

        ' Slots 1 to 20 each get a KAI column and a KIN column, both Decimal. Building a name
        ' from a slot number outside 1 to 20 gives a column that does not exist, so Columns
        ' returns Nothing.
        gdtbMain.Columns.Add("TEN_2_KAI", GetType(Decimal))
        ' Because the TENO pair sits between slot 1 and slot 2, the TEN slots are not evenly
        ' spaced from the start. From slot 2 on, TEN_k_KAI is at ordinal N+2k and TEN_k_KIN at
        ' N+2k+1, so TEN_2_KAI is at N+4 and TEN_20_KAI at N+40.
        gdtbMain.Columns("TEN_2_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_2_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_2_KIN").DefaultValue = 0

        ' A lookup by name ignores case as long as only one column matches, so
        ' Columns("ten_3_kai") still reaches this column. Code elsewhere can therefore spell these
        ' names in any case when reading them.
        gdtbMain.Columns.Add("TEN_3_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_3_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_3_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_3_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TEN_4_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_4_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_4_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_4_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TEN_5_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_5_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_5_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_5_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TEN_6_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_6_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_6_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_6_KIN").DefaultValue = 0

        ' AllowDBNull keeps its default of True. The zero default only fills fields that are never
        ' written, and code may still store DBNull here. A CDec on such a field then throws
        ' InvalidCastException, so readers that cannot rule out DBNull need to test for it first.
        gdtbMain.Columns.Add("TEN_7_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_7_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_7_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_7_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TEN_8_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_8_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_8_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_8_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TEN_9_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_9_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_9_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_9_KIN").DefaultValue = 0

        ' From slot 10 on, the slot numbers have two digits and the names are not zero-padded.
        ' Sorting the column names as text puts TEN_10_KAI before TEN_2_KAI, while the ordinals
        ' still follow numeric slot order.
        gdtbMain.Columns.Add("TEN_10_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_10_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_10_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_10_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TEN_11_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_11_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_11_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_11_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TEN_12_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_12_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_12_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_12_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TEN_13_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_13_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_13_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_13_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TEN_14_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_14_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_14_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_14_KIN").DefaultValue = 0

        ' Worked example of the spacing rule: slot 15 gives TEN_15_KAI at N+30 and TEN_15_KIN at
        ' N+31.
        gdtbMain.Columns.Add("TEN_15_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_15_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_15_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_15_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TEN_16_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_16_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_16_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_16_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TEN_17_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_17_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_17_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_17_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TEN_18_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_18_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_18_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_18_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TEN_19_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_19_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_19_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_19_KIN").DefaultValue = 0

        ' TEN_20_KIN, at ordinal N+41, is the last TEN pair. The TENA pairs start right after it.
        gdtbMain.Columns.Add("TEN_20_KAI", GetType(Decimal))
        gdtbMain.Columns("TEN_20_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TEN_20_KIN", GetType(Decimal))
        gdtbMain.Columns("TEN_20_KIN").DefaultValue = 0


        ' The TENA pairs repeat the TEN slot numbering 1 to 20 with the same Decimal types and
        ' zero defaults. Adding a slot to one set without the other leaves the two sets
        ' mismatched.
        gdtbMain.Columns.Add("TENA_1_KAI", GetType(Decimal))
        ' TENA_k_KAI is at ordinal N+40+2k and TENA_k_KIN at N+41+2k, so TENA_1_KAI is at N+42 and
        ' TENA_20_KIN at N+81. Unlike the TEN set, no extra pair breaks this spacing.
        gdtbMain.Columns("TENA_1_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_1_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_1_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_2_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_2_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_2_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_2_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_3_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_3_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_3_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_3_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_4_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_4_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_4_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_4_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_5_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_5_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_5_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_5_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_6_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_6_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_6_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_6_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_7_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_7_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_7_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_7_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_8_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_8_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_8_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_8_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_9_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_9_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_9_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_9_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_10_KAI", GetType(Decimal))
        ' The KAI and KIN columns of a slot share one number. Code that loops over slots can build
        ' both names from one counter; for example, 10 gives TENA_10_KAI and TENA_10_KIN.
        gdtbMain.Columns("TENA_10_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_10_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_10_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_11_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_11_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_11_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_11_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_12_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_12_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_12_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_12_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_13_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_13_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_13_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_13_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_14_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_14_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_14_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_14_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_15_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_15_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_15_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_15_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_16_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_16_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_16_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_16_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_17_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_17_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_17_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_17_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_18_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_18_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_18_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_18_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_19_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_19_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_19_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_19_KIN").DefaultValue = 0

        ' This last TENA pair closes the run of 40 TENA columns. Any column added between here and
        ' the flags shifts every later ordinal.
        gdtbMain.Columns.Add("TENA_20_KAI", GetType(Decimal))
        gdtbMain.Columns("TENA_20_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("TENA_20_KIN", GetType(Decimal))
        gdtbMain.Columns("TENA_20_KIN").DefaultValue = 0

        ' This is a single column for the whole row. It is not repeated for each slot number
        ' like the TENA_n_KAI and TENA_n_KIN pairs.
        gdtbMain.Columns.Add("TENA_CYOSEI_KIN", GetType(Decimal))
        ' TENA_CYOSEI_KIN sits at ordinal N+82, between the last TENA pair and the first flag
        ' column.
        gdtbMain.Columns("TENA_CYOSEI_KIN").DefaultValue = 0

        ' The flag columns are Integer while the counts and amounts are Decimal. Each boxed
        ' value is an Int32, so a DirectCast to Decimal on a flag throws InvalidCastException.
        gdtbMain.Columns.Add("TENA_CYOKA_FLG_1", GetType(Integer))
        ' Flag k lands at ordinal N+82+k, so TENA_CYOKA_FLG_1 is at N+83 and TENA_CYOKA_FLG_20 at
        ' N+102. The flag numbers run from 1 to 20, the same range as the TENA slot numbers.
        gdtbMain.Columns("TENA_CYOKA_FLG_1").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_2", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_2").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_3", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_3").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_4", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_4").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_5", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_5").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_6", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_6").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_7", GetType(Integer))
        ' The Integer literal 0 already matches the column type, so the flag defaults need no
        ' conversion, unlike the zero defaults on the Decimal columns.
        gdtbMain.Columns("TENA_CYOKA_FLG_7").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_8", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_8").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_9", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_9").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_10", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_10").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_11", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_11").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_12", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_12").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_13", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_13").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_14", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_14").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_15", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_15").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_16", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_16").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_17", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_17").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_18", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_18").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_19", GetType(Integer))
        gdtbMain.Columns("TENA_CYOKA_FLG_19").DefaultValue = 0

        gdtbMain.Columns.Add("TENA_CYOKA_FLG_20", GetType(Integer))
        ' TENA_CYOKA_FLG_20 is the last flag. A name built with a number above 20 finds no column,
        ' just as for the slot pairs.
        gdtbMain.Columns("TENA_CYOKA_FLG_20").DefaultValue = 0

        '釣銭
        gdtbMain.Columns.Add("TEN_1_TURI", GetType(Decimal)).DefaultValue = 0
        ' Add returns the column it just created, so chaining DefaultValue sets the same
        ' default as the two-line form above without a second lookup by name. Both forms leave
        ' the column identical.
        gdtbMain.Columns.Add("TEN_2_TURI", GetType(Decimal)).DefaultValue = 0
        ' TEN_k_TURI is at ordinal N+102+k, so TEN_2_TURI is at N+104. TEN_20_TURI, the last
        ' column this sub adds, is at N+122. The sub adds 123 columns in all: 40 TEN, 2 TENO, 40
        ' TENA, 1 TENA_CYOSEI_KIN, 20 flags and 20 TURI.
        gdtbMain.Columns.Add("TEN_3_TURI", GetType(Decimal)).DefaultValue = 0
        gdtbMain.Columns.Add("TEN_4_TURI", GetType(Decimal)).DefaultValue = 0
        gdtbMain.Columns.Add("TEN_5_TURI", GetType(Decimal)).DefaultValue = 0
        gdtbMain.Columns.Add("TEN_6_TURI", GetType(Decimal)).DefaultValue = 0
        gdtbMain.Columns.Add("TEN_7_TURI", GetType(Decimal)).DefaultValue = 0
        gdtbMain.Columns.Add("TEN_8_TURI", GetType(Decimal)).DefaultValue = 0
        gdtbMain.Columns.Add("TEN_9_TURI", GetType(Decimal)).DefaultValue = 0
        gdtbMain.Columns.Add("TEN_10_TURI", GetType(Decimal)).DefaultValue = 0
        gdtbMain.Columns.Add("TEN_11_TURI", GetType(Decimal)).DefaultValue = 0
        ' The TURI columns reuse the TEN prefix but come after all the TENA and flag columns.
        ' TEN_12_TURI is at N+114, far from TEN_12_KAI at N+24, so code that reads a slot by
        ' ordinal needs separate offsets for the pair and for this column.
        gdtbMain.Columns.Add("TEN_12_TURI", GetType(Decimal)).DefaultValue = 0
        gdtbMain.Columns.Add("TEN_13_TURI", GetType(Decimal)).DefaultValue = 0
        gdtbMain.Columns.Add("TEN_14_TURI", GetType(Decimal)).DefaultValue = 0
        gdtbMain.Columns.Add("TEN_15_TURI", GetType(Decimal)).DefaultValue = 0
        gdtbMain.Columns.Add("TEN_16_TURI", GetType(Decimal)).DefaultValue = 0
        gdtbMain.Columns.Add("TEN_17_TURI", GetType(Decimal)).DefaultValue = 0
        gdtbMain.Columns.Add("TEN_18_TURI", GetType(Decimal)).DefaultValue = 0
        gdtbMain.Columns.Add("TEN_19_TURI", GetType(Decimal)).DefaultValue = 0
        ' As with every column in this sub, the default is set after the column joins the table.
        ' Only rows created after this point are certain to start at zero.
        gdtbMain.Columns.Add("TEN_20_TURI", GetType(Decimal)).DefaultValue = 0

    End Sub

    '------------------------------------------------------------------------------- 
    '   データテーブル在高
    '------------------------------------------------------------------------------- 
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙ在高()

        '在高
        gdtbMain.Columns.Add("ZAI_S_KAI", GetType(Integer))
        ' ZAI_S_KAI is Integer, unlike the Decimal TEN_n_KAI counts, so its value is an Int32
        ' rather than a Decimal. The remaining ZAI_ columns and MAEUKE_KIN are Decimal.
        gdtbMain.Columns("ZAI_S_KAI").DefaultValue = 0


        ' The default of 0 is converted to Decimal when it is set. Rows created afterwards
        ' hold 0 here rather than DBNull until a value is written.
        gdtbMain.Columns.Add("ZAI_G_KIN", GetType(Decimal))
        ' If gdtbMain held M columns before this sub runs, ZAI_S_KAI lands at M and ZAI_G_KIN at
        ' M+1. The names do not clash in either order, but the ordinals do depend on it: running
        ' this sub after subﾃﾞｰﾀﾃｰﾌﾞﾙﾃﾝﾀﾞｰ shifts them by that sub's 123 columns.
        gdtbMain.Columns("ZAI_G_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("ZAI_J_KIN", GetType(Decimal))
        gdtbMain.Columns("ZAI_J_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("ZAI_K_KIN", GetType(Decimal))
        gdtbMain.Columns("ZAI_K_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("ZAI_KF_KIN", GetType(Decimal))
        gdtbMain.Columns("ZAI_KF_KIN").DefaultValue = 0

        ' ZAI_30_KIN and ZAI_291_KIN are single fixed names. They are not members of a numbered
        ' series like the TEN slots, so a loop over slot numbers never produces them.
        gdtbMain.Columns.Add("ZAI_30_KIN", GetType(Decimal))
        gdtbMain.Columns("ZAI_30_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("ZAI_291_KIN", GetType(Decimal))
        ' ZAI_291_KIN is at ordinal M+6, and the MAEUKE_KIN column that follows takes M+7. This
        ' sub adds eight columns in all: seven ZAI_ columns and MAEUKE_KIN.
        gdtbMain.Columns("ZAI_291_KIN").DefaultValue = 0

        '前受
        gdtbMain.Columns.Add("MAEUKE_KIN", GetType(Decimal))
        ' MAEUKE_KIN is added to the same gdtbMain row as the ZAI_ columns, so it shares their
        ' single-call rule and their zero default.
        gdtbMain.Columns("MAEUKE_KIN").DefaultValue = 0

    End Sub

End Class
