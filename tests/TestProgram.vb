Imports System.Reflection
Imports Oracle.DataAccess.Client
Imports H2162MTE

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program from its own Main (the runner sits in this folder, so Application.StartupPath and
''' the INI folder are here) and runs a test action on the print-range screen once it is shown and idle.
''' </summary>
Friend Module TestProgram
    Friend ReadOnly Dir As String = AppDomain.CurrentDomain.BaseDirectory
    Friend ReadOnly DefFile As String = IO.Path.Combine(Dir, "INI", "H2162MTE_会計売上詳細表.xml")
    Friend ReadOnly IniFile As String = IO.Path.Combine(Dir, "INI", "初期設定.xml")
    Private ReadOnly mIniText As String = IO.File.ReadAllText(IniFile)

    ''' <summary>The company's journal for 2026/12/15 (and one older sale): two stores, registers 1-1, 1-2, 2-1, 2-3.</summary>
    Friend Sub SeedData()
        Sql("DELETE FROM URTZT", "DELETE FROM URTZM", "DELETE FROM KMF_POINT_HIST", "DELETE FROM TENPO", "DELETE FROM REGMF",
            "DELETE FROM EIGYO", "DELETE FROM SNAME",
            "INSERT INTO TENPO VALUES (1,1,'本店'),(1,2,'駅前店')",
            "INSERT INTO REGMF VALUES (1,1,1,'本店レジ1'),(1,1,2,'本店レジ2'),(1,2,1,'駅前レジ1')",
            "INSERT INTO EIGYO VALUES (1,1,20261215,'晴れ')",
            "INSERT INTO SNAME (KAISYA,MAIN,SUB,NM) VALUES (1,7,1,'現金'),(1,25,1,'値引A')",
            "INSERT INTO URTZT (KAISYA,S_DATE,TENPO,REGNO,DENP,KUBN,DKUBN,DATA1,DATA2,DATA3,DATA11) VALUES " &
            "(1,20261215,1,1,1,1,0,1,3,1100,100),(1,20261215,1,1,2,1,0,1,2,2200,200),(1,20261215,1,2,3,1,0,1,1,550,50)," &
            "(1,20261215,2,1,4,1,0,1,4,3300,300),(1,20261215,2,3,5,1,0,1,1,1000,0),(1,20261214,1,1,6,1,0,1,1,9999,0)," &
            "(1,20261215,1,1,1,1,1,1100,0,0,0),(1,20261215,2,1,4,1,1,3300,0,0,0)")
    End Sub

    Friend Sub Sql(ByVal ParamArray strSql As String())
        Using cnn As New OracleConnection("Host=127.0.0.1;Port=5432;Username=postgres;Database=h2162mte")
            cnn.Open()
            For Each s As String In strSql
                Using cmd As New OracleCommand(s, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>Puts the module back as a fresh process has it, and the settings file as shipped (with another company when given).</summary>
    Friend Sub Reset(Optional ByVal intKaisya As Integer = 1)
        IO.File.WriteAllText(IniFile, mIniText.Replace("<Xml会社>1</Xml会社>", "<Xml会社>" & intKaisya & "</Xml会社>"))
        mcnnMate = New OracleConnection
        gobjCommDB = New clsCommDB.mclsCommDB
        gobjTenpo = New clsTenpo.mclsTenpo
        gobjRegmf = New clsRegmf.mclsRegmf
        gobjSystm = New clsSystm.mclsSystm
        gobjSname = New clsSname.mclsSname
        gobjEigyo = New clsEigyo.mclsEigyo
        gobjTax = New clsTax.mclsTax
        gFrmプリント範囲 = New Frmプリント範囲.mFrmプリント範囲
        gdtbMain = New DataTable
        gdtbSname = New DataTable
        ReDim gudt項目Data(15), gudtチェックボックス項目Data(2), gudtラジオボックス項目Data(2), gudtCommandData(5), gudt帳票ヘッダー項目Data(4)
    End Sub

    ''' <summary>Starts the program through mFrmH2162MTE.Main and runs the action on the shown print-range screen, as its loop waits for keys.</summary>
    Friend Sub Run(ByVal action As Action(Of Frmプリント範囲.mFrmプリント範囲), Optional ByVal intKaisya As Integer = 1)
        Reset(intKaisya)
        Dim frm As Frmプリント範囲.mFrmプリント範囲 = gFrmプリント範囲
        Dim failure As Exception = Nothing
        AddHandler frm.Shown, Sub() frm.BeginInvoke(Sub()
                                                        Try
                                                            action(frm)
                                                        Catch ex As Exception
                                                            failure = ex
                                                        End Try
                                                        frm.Close()
                                                    End Sub)
        mFrmH2162MTE.Main()
        IO.File.WriteAllText(IniFile, mIniText)
        If failure IsNot Nothing Then Throw New Exception("in the running program: " & failure.ToString(), failure)
    End Sub

    ''' <summary>The screen's inputs for 2026/12/15, daily, all stores and registers, all three check boxes.</summary>
    Friend Sub SetDaily(ByVal frm As Frmプリント範囲.mFrmプリント範囲)
        frm.txt日付From.Text = "2026/12/15"
        frm.rbn2_1.Checked = True
        gintRbnFlag2 = 1
        frm.chk1_1.Checked = True
        frm.chk1_2.Checked = True
        frm.chk1_3.Checked = True
    End Sub

    ''' <summary>Presses a key on the screen, as RunReport runs an action.</summary>
    Friend Function PressKey(ByVal frm As Frmプリント範囲.mFrmプリント範囲, ByVal intKey As Integer, Optional ByVal intWait As Integer = 0) As Integer
        Return RunReport(Sub() frm.subFkey_Press(intKey), intWait)
    End Function

    ''' <summary>
    ''' Runs the action; a report form still open intWait ms after it is shown is closed, as a user closes the
    ''' preview, and its page count returned (-1 when no form had to be closed).
    ''' </summary>
    Friend Function RunReport(ByVal action As Action, ByVal intWait As Integer) As Integer
        Dim intPages As Integer = -1
        Dim intOpen As Integer = 0
        Dim tmr As New Timer With {.Interval = 200}
        AddHandler tmr.Tick, Sub()
                                 If Application.OpenForms.OfType(Of mFrmRptPrint)().Any() Then intOpen += tmr.Interval
                                 If intOpen < intWait Then Return
                                 For Each f As Form In Application.OpenForms.OfType(Of mFrmRptPrint)().ToList()
                                     Dim rpt As RptH2162MTE_Out = CType(GetType(mFrmRptPrint).GetField("mRpt", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), RptH2162MTE_Out)
                                     If rpt IsNot Nothing Then intPages = rpt.Document.Pages.Count
                                     f.Close()
                                 Next
                             End Sub
        tmr.Start()
        action()
        tmr.Stop()
        Return intPages
    End Function

    Friend Function MainForm() As mFrmH2162MTE
        Return Application.OpenForms.OfType(Of mFrmH2162MTE)().First()
    End Function

    Friend Function Invoke(ByVal obj As Object, ByVal strName As String, ByVal ParamArray args As Object()) As Object
        Return obj.GetType().GetMethod(strName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(obj, args)
    End Function

    ''' <summary>The summary row (store, register) of gdtbMain.</summary>
    Friend Function Row(ByVal intTenpo As Integer, ByVal intRegno As Integer) As DataRow
        Return gdtbMain.Select("TENPO = " & intTenpo & " AND REGNO = " & intRegno).Single()
    End Function
End Module
