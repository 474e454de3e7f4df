Imports System.Reflection
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's own form as the program does, over a SQLite database that each test builds
''' from the shipped schema, the rows below and its own rows, with Setting.xml in the start-up folder.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected Shared ReadOnly StartupFolder As String = Application.StartupPath

    ''' <summary>Company 1 with operator 1, two makers, two suppliers, two departments and three products.</summary>
    Protected Const C_BASE As String = "
        INSERT INTO SYSTM VALUES (1, 3, 0, 0);
        INSERT INTO TANTO VALUES (1, 1, '山田 太郎');
        INSERT INTO SNAME VALUES (1, 8, 1, 'ブラック', '', 0), (1, 6, 1, 'S', '', 0), (1, 6, 2, 'M', '', 0);
        INSERT INTO MAKER VALUES (1, 101, 'サンプル衣料'), (1, 102, 'テスト靴下');
        INSERT INTO SIIRE VALUES (1, 201, '東京商事'), (1, 202, '大阪物産');
        INSERT INTO BUMON VALUES (1, 10, '紳士衣料', 1), (1, 20, '婦人衣料', 1);
        INSERT INTO SYOHN (KAISYA, CD, MAKER, BUMON, SIIRE, HINBAN, UKIN, TEIKA, COLONO, SIZENO, COLOR, SSIZE) VALUES
          (1, 11, 101, 10, 201, 'A-100', 2900, 3900, 1, 1, 'BK', 'S'), (1, 12, 101, 10, 201, 'A-100', 2900, 3900, 1, 2, 'BK', 'M'),
          (1, 21, 102, 20, 202, 'B-200', 4900, 5900, 3, 0, 'RD', ' ');
        INSERT INTO SITZM (KAISYA, TENPO, JAN, S_DATE, KUBN, MKUBN, KOSU) VALUES
          (1, 1, 11, 20261103, 1, 0, 10), (1, 1, 12, 20261103, 1, 0, 20), (1, 1, 21, 20261105, 1, 0, 8);"

    Protected frm As mFrmH8414MT
    Protected strDB As String

    ''' <summary>A new database of the schema, the base rows and strRows, and Setting.xml naming it.</summary>
    Protected Sub Prepare(strRows As String, Optional int週開始 As Integer = 1)
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "h8414mt-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strDir)
        strDB = Path.Combine(strDir, "test.db")
        Execute(File.ReadAllText(Path.Combine(StartupFolder, "schema.sql")) & C_BASE & strRows)
        Dim xml As New clsCommDB.mclsXml初期設定 With {.Xml会社 = "1", .Xml店舗 = "1", .Xml端末 = "1", .Xml担当者 = "1",
            .Xmlオラクル = strDB, .XmlLOG_PATH = strDir, .Xml週開始曜日 = CStr(int週開始)}
        Using sw As New StreamWriter(Path.Combine(StartupFolder, clsCommDB.mclsCommDB.C_設定File))
            Call New Xml.Serialization.XmlSerializer(xml.GetType()).Serialize(sw, xml)
        End Using
    End Sub

    ''' <summary>Starts the form as a new process would: the module's shared objects made anew, then Load and Shown.</summary>
    Protected Sub Start(Optional strRows As String = "", Optional int週開始 As Integer = 1)
        Prepare(strRows, int週開始)
        GetType(mFrmH8414MT).Assembly.GetType("H8414MT.ModH8414MT_Main").TypeInitializer.Invoke(Nothing, Nothing)
        frm = New mFrmH8414MT
        frm.Show()
        Pump()
    End Sub

    Protected Sub Execute(strSQL As String)
        Using cnn As New SqliteConnection("Data Source=" & strDB)
            cnn.Open()
            Using cmd As SqliteCommand = cnn.CreateCommand()
                cmd.CommandText = strSQL
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Protected Function Ctl(Of T As Control)(strName As String) As T
        Return CType(frm.Controls.Find(strName, True)(0), T)
    End Function

    ''' <summary>Calls a control's protected On... method, as the event itself would.</summary>
    Protected Shared Sub Raise(target As Object, strOn As String, e As EventArgs)
        target.GetType().GetMethod(strOn, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    Protected Sub Press(key As Keys, Optional target As Control = Nothing)
        Raise(If(target, frm), "OnKeyDown", New KeyEventArgs(key))
    End Sub

    ''' <summary>Sets the three dates and the code: purchases 2026/11/01 to 11/30, first week from 11/01.</summary>
    Protected Sub SetInputs(Optional strMaker As String = "999999")
        Ctl(Of TextBox)("txtMaker").Text = strMaker
        Ctl(Of TextBox)("txtDateS").Text = "2026/11/01"
        Ctl(Of TextBox)("txtDateE").Text = "2026/11/30"
        Ctl(Of TextBox)("txtDate").Text = "2026/11/01"
    End Sub

    Protected Function Cell(intRow As Integer, strColumn As String) As Object
        Return frm.dgvDISP.Rows(intRow).Cells(strColumn).Value
    End Function

    Protected Shared Sub Pump(Optional intMs As Integer = 300)
        WaitFor(Function() False, intMs)
    End Sub

    Protected Shared Function WaitFor(cond As Func(Of Boolean), Optional intMs As Integer = 10000) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While sw.ElapsedMilliseconds < intMs
            Application.DoEvents()
            If cond() Then Return True
            Threading.Thread.Sleep(10)
        End While
        Return False
    End Function

    ''' <summary>The text of a message box (Mono's MessageBoxForm), or Nothing for any other form.</summary>
    Friend Shared Function MessageText(dlg As Form) As String
        Dim fld As FieldInfo = dlg.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(fld Is Nothing, Nothing, CStr(fld.GetValue(dlg)))
    End Function

    ''' <summary>
    ''' Runs the action while a timer answers every dialog that opens: a message box is closed and its
    ''' text kept; another dialog goes to the handler (by default it is closed). The report's own
    ''' dialog closes itself. Returns the messages.
    ''' </summary>
    Protected Function Answering(action As Action, Optional handler As Action(Of Form) = Nothing) As List(Of String)
        Dim lstMsg As New List(Of String)
        Using tmr As New Timer With {.Interval = 50}
            AddHandler tmr.Tick,
                Sub()
                    For Each dlg As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If dlg Is frm OrElse Not dlg.Visible OrElse TypeOf dlg Is Frm集計明細.mFrm集計明細 Then Continue For
                        Dim strText As String = MessageText(dlg)
                        If strText IsNot Nothing Then lstMsg.Add(strText)
                        If strText Is Nothing AndAlso handler IsNot Nothing Then handler(dlg) Else dlg.Close()
                    Next
                End Sub
            tmr.Start()
            action()
            Pump()
        End Using
        Return lstMsg
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If frm IsNot Nothing AndAlso Not frm.IsDisposed Then
            frm.Close()
            frm.Dispose()
        End If
        If strDB IsNot Nothing Then Directory.Delete(Path.GetDirectoryName(strDB), True)
    End Sub
End Class
