' Builds the column layout of the shared table gdtbMain before any rows go in: a two-column Int32
' primary key, then groups of Decimal columns added by helper methods, then the CANCEL, VOID and
' MEN columns. subMainDataTable_Set drives the whole sequence, and subﾃﾞｰﾀﾃｰﾌﾞﾙ純売上 is one of its
' steps, appending the URI_ group. Each column added in this file gets a DefaultValue of 0, so a
' newly created row already holds zeros in them instead of DBNull. Columns.Add appends, so the
' order of the calls fixes each column's ordinal position.
Option Strict Off
Option Explicit On

Partial Public Class mFrmH2162MTE
	Inherits System.Windows.Forms.Form
	
	
	
    ''' <summary>
    ''' Must run against a table that holds none of these column names yet, because Columns.Add
    ''' throws a DuplicateNameException for a name already present.
    ''' </summary>
    Private Sub subMainDataTable_Set()
        ' Clear removes rows only; existing columns and the primary key stay in place.
        Call gdtbMain.Clear()

        ' Columns.Add returns the new DataColumn, so each slot of the key array is filled in the
        ' same step that creates its column.
        Dim dcProqKey(1) As DataColumn
        dcProqKey(0) = gdtbMain.Columns.Add("TENPO", Type.GetType("System.Int32"))
        dcProqKey(1) = gdtbMain.Columns.Add("REGNO", Type.GetType("System.Int32"))
        ' With both key parts defaulting to 0, a row added without setting them gets key (0, 0),
        ' and a second such row collides with it.
        gdtbMain.Columns("TENPO").DefaultValue = 0
        gdtbMain.Columns("REGNO").DefaultValue = 0
        ' The key is the pair TENPO plus REGNO: rows (1, 5) and (1, 6) coexist, but adding another
        ' (1, 5) raises a ConstraintException, and Rows.Find can locate a row by the pair.
        gdtbMain.PrimaryKey = dcProqKey

        ' Each helper appends its own group of columns, so no name may repeat across the helpers
        ' or the columns added below.
        Call subﾃﾞｰﾀﾃｰﾌﾞﾙ純売上()
        Call subﾃﾞｰﾀﾃｰﾌﾞﾙﾃﾝﾀﾞｰ()
        Call subﾃﾞｰﾀﾃｰﾌﾞﾙ在高()
        Call subﾃﾞｰﾀﾃｰﾌﾞﾙ入金()
        Call subﾃﾞｰﾀﾃｰﾌﾞﾙ出金()
        Call subﾃﾞｰﾀﾃｰﾌﾞﾙ消費税計算()
        Call subﾃﾞｰﾀﾃｰﾌﾞﾙ生産性分析()
        Call subﾃﾞｰﾀﾃｰﾌﾞﾙﾎﾟｲﾝﾄ分析()

        '純売上の中で取る
        gdtbMain.Columns.Add("CANCEL1_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("CANCEL1_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("CANCEL1_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("CANCEL1_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("CANCEL2_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("CANCEL2_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("CANCEL2_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("CANCEL2_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("VOID1_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("VOID1_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("VOID1_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("VOID1_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("VOID2_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("VOID2_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("VOID2_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("VOID2_KIN").DefaultValue = 0

        ' The MEN group has three columns (_KAI, _TAI, _KIN) rather than a pair, and it repeats
        ' with _TEN1 and _TENX suffixes, nine columns in all.
        gdtbMain.Columns.Add("MEN_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("MEN_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("MEN_TAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("MEN_TAI").DefaultValue = 0
        gdtbMain.Columns.Add("MEN_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("MEN_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("MEN_KAI_TEN1", Type.GetType("System.Decimal"))
        gdtbMain.Columns("MEN_KAI_TEN1").DefaultValue = 0
        gdtbMain.Columns.Add("MEN_TAI_TEN1", Type.GetType("System.Decimal"))
        gdtbMain.Columns("MEN_TAI_TEN1").DefaultValue = 0
        gdtbMain.Columns.Add("MEN_KIN_TEN1", Type.GetType("System.Decimal"))
        gdtbMain.Columns("MEN_KIN_TEN1").DefaultValue = 0

        gdtbMain.Columns.Add("MEN_KAI_TENX", Type.GetType("System.Decimal"))
        gdtbMain.Columns("MEN_KAI_TENX").DefaultValue = 0
        gdtbMain.Columns.Add("MEN_TAI_TENX", Type.GetType("System.Decimal"))
        gdtbMain.Columns("MEN_TAI_TENX").DefaultValue = 0
        gdtbMain.Columns.Add("MEN_KIN_TENX", Type.GetType("System.Decimal"))
        gdtbMain.Columns("MEN_KIN_TENX").DefaultValue = 0
    End Sub

    ''' <summary>
    ''' Public, yet it adds its columns unconditionally, so it can run only once per table. It
    ''' appends 26 URI_ columns: a TOTAL_URI pair, a HENPIN pair, five NEBIK pairs, five SNEBIK
    ''' pairs and two single amount columns.
    ''' </summary>
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙ純売上()


        ' DefaultValue is given the Integer 0, which the Decimal column converts to a Decimal
        ' zero.
        gdtbMain.Columns.Add("URI_TOTAL_URI_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_TOTAL_URI_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("URI_TOTAL_URI_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_TOTAL_URI_KIN").DefaultValue = 0


        gdtbMain.Columns.Add("URI_HENPIN_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_HENPIN_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("URI_HENPIN_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_HENPIN_KIN").DefaultValue = 0

        '******************内税*****************
        gdtbMain.Columns.Add("URI_NEBIK_1_KAI", Type.GetType("System.Decimal"))
        ' The five pairs here are numbered 1 to 4 plus S, and the block below repeats the same
        ' five with SNEBIK in place of NEBIK.
        gdtbMain.Columns("URI_NEBIK_1_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("URI_NEBIK_1_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_NEBIK_1_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("URI_NEBIK_2_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_NEBIK_2_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("URI_NEBIK_2_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_NEBIK_2_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("URI_NEBIK_3_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_NEBIK_3_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("URI_NEBIK_3_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_NEBIK_3_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("URI_NEBIK_4_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_NEBIK_4_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("URI_NEBIK_4_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_NEBIK_4_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("URI_NEBIK_S_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_NEBIK_S_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("URI_NEBIK_S_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_NEBIK_S_KIN").DefaultValue = 0
        '************************************************

        '******************外税*****************
        gdtbMain.Columns.Add("URI_SNEBIK_1_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_SNEBIK_1_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("URI_SNEBIK_1_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_SNEBIK_1_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("URI_SNEBIK_2_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_SNEBIK_2_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("URI_SNEBIK_2_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_SNEBIK_2_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("URI_SNEBIK_3_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_SNEBIK_3_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("URI_SNEBIK_3_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_SNEBIK_3_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("URI_SNEBIK_4_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_SNEBIK_4_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("URI_SNEBIK_4_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_SNEBIK_4_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("URI_SNEBIK_S_KAI", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_SNEBIK_S_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("URI_SNEBIK_S_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_SNEBIK_S_KIN").DefaultValue = 0
        '************************************************

        gdtbMain.Columns.Add("URI_J_URI_KIN", Type.GetType("System.Decimal"))
        ' URI_J_URI_KIN and URI_VAT_KIN stand alone with no _KAI partner and close the group.
        gdtbMain.Columns("URI_J_URI_KIN").DefaultValue = 0
        gdtbMain.Columns.Add("URI_VAT_KIN", Type.GetType("System.Decimal"))
        gdtbMain.Columns("URI_VAT_KIN").DefaultValue = 0


    End Sub



End Class
