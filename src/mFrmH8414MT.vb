' Builds a ten-week sales trend grid per product number, grouped optionally by colour and size,
' and lets the user open detail and price-change tools from a selected row. Load opens or adopts
' an Oracle connection and hands it, with the common DB object, to every helper object and
' sub-form; it also copies XML settings and a few company-level name-master values into globals.
' F11 runs FncDate_Get_Main, which fills gdtbSyohn (one row per product code) from SQL, adds stock
' and purchase quantities through the aggregation dialog, folds products into gdtbMain and
' gdtbDisp under a shared six-part key, and buckets sales into ten weekly columns. gdtbMain then
' feeds gdtbDisp, which is sorted, bound to the grid and coloured. The order matters: the fold
' reads SKOSU and ZKOSU, and the sales pass looks up rows the fold created.
Option Strict Off

Imports System.Text
Imports System.Text.RegularExpressions
Imports Oracle.DataAccess.Client
Imports System.Xml
Imports System.Xml.Serialization
Imports FrmMCalendar
Imports H8414MT.ModH8414MT_Main

Public Class mFrmH8414MT

    ''' <summary>
    ''' True only when Load opened the connection itself. FormClosed closes the connection only in
    ''' that case, so a connection that was already open on this form stays open for whoever opened
    ''' it.
    ''' </summary>
    Private mblnDBOpen As Boolean

    ''' <summary>
    ''' Writes the staff code, staff level and last CSV write path back into the XML settings object
    ''' before the common shutdown call, then closes an owned connection and drops the global
    ''' helpers. Format "00000" pads a code such as 42 to "00042".
    ''' </summary>
    Private Sub mFrmH8414MT_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast
        gobjCommDB.psb共通終了()
        If mblnDBOpen Then
            gobjCommDB.mcnnMate.Close()
        End If

        ' The globals are released only after the connection is closed, because gobjCommDB holds
        ' the connection being closed just above.
        gobjCommDB = Nothing
        gobjTenpo = Nothing
        gobjTanto = Nothing
        gobjSystm = Nothing
        gobjSyohn = Nothing
        gobjSyohn配列 = Nothing
        gobjSname = Nothing
        gFrmMs_Get = Nothing
        gFrm集計明細 = Nothing
        gFrmH8410MT = Nothing
        gobjMaker = Nothing

    End Sub

    ''' <summary>
    ''' Runs in a fixed order: common start, then the connection, then connection and common-object
    ''' hand-out, then the system date and settings, then name-master and system-master reads, and
    ''' last the DataTable schemas. Each later step uses objects wired up by the earlier ones.
    ''' </summary>
    Private Sub mFrmH8414MT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        gstrVER = "Ver " & ProductVersion
        '起動パスの取得 
        gstrAPL_PATH = Application.StartupPath()

        gobjCommDB.mstrPATH = gstrAPL_PATH
        ' A failed common start ends the whole process with End, so nothing below runs and
        ' FormClosed does not get a chance to clean up.
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        '接続中かチェック 
        If mcnnMate.State = ConnectionState.Closed Then
            'データベースオープン 
            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            End If
            ' The form adopts the connection the common object just opened and marks it as owned.
            ' In the Else branch the form's already-open connection is pushed into the common
            ' object instead and is not marked as owned.
            mcnnMate = gobjCommDB.mcnnMate()
            mblnDBOpen = True
        Else
            gobjCommDB.mcnnMate() = mcnnMate
            mblnDBOpen = False
        End If
        ' Every helper object and sub-form gets the same connection here, and the same common DB
        ' object in the next block. All their queries therefore share one session, and both blocks
        ' must run before gobjSname, gobjSystm or gFrm集計明細 are used below.
        gobjTenpo.mcnnMate() = gobjCommDB.mcnnMate
        gobjTanto.mcnnMate() = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate() = gobjCommDB.mcnnMate
        gobjSyohn.mcnnMate() = gobjCommDB.mcnnMate
        gobjSyohn配列.mcnnMate() = gobjCommDB.mcnnMate
        gFrmMs_Get.mcnnMate() = gobjCommDB.mcnnMate
        gobjSname.mcnnMate() = gobjCommDB.mcnnMate
        gobjMaker.mcnnMate() = gobjCommDB.mcnnMate
        gFrm集計明細.gcnnMate = gobjCommDB.mcnnMate
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate
        gFrm部門選択.mcnnMate = gobjCommDB.mcnnMate()

        gobjTenpo.mobjcommDB = gobjCommDB
        gobjTanto.mobjcommDB = gobjCommDB
        gobjSystm.mobjcommDB = gobjCommDB
        gobjSyohn.mobjcommDB = gobjCommDB
        gobjSyohn配列.mobjcommDB = gobjCommDB
        gobjSname.mobjcommDB = gobjCommDB
        gobjMaker.mobjcommDB = gobjCommDB
        gFrm集計明細.gobjCommDB = gobjCommDB
        gobjSiire.mobjcommDB = gobjCommDB
        gFrm部門選択.gobjcommDB = gobjCommDB

        ' pfcGetSysdate fills mintSYSDATE and mintSYSDATE_Time, which are read right after.
        ' gintSTART_Date later serves as the calendar's fallback date when a date box holds no
        ' valid date.
        gobjCommDB.pfcGetSysdate()
        '開始日付/時刻の取得
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time
        ' The XML settings are copied into globals once. Later code reads the globals, so changes
        ' to the settings object after this point are not seen.
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintIni複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日
        gintIniTotalPage = gobjCommDB.Xml初期設定.XmlTotalPage
        '
        gintJanHead = 0
        ' Each of the following blocks asks the name master for one company-level value by
        ' company, main 999 and a sub number, and keeps the default set just before it when the
        ' lookup fails. Only this first block clears the record array; the later blocks reuse slot
        ' 0 and overwrite its keys.
        With gobjSname
            .subその他名_Clear_All()
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 48
            If .fncその他名_get Then
                ' Convert.ToInt32 on the Decimal VALUE1 rounds half to even, so 1.0 gives 1 and
                ' 2.5 gives 2.
                gintJanHead = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
        End With
        ' gintColor_Select and gintSize_Select choose, for the grouping key and display names,
        ' between the numeric colour or size code (value 0) and the colour or size text (any other
        ' value).
        gintColor_Select = 0
        gintSize_Select = 0
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 49
            If .fncその他名_get Then
                gintColor_Select = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
        End With
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 50
            If .fncその他名_get Then
                gintSize_Select = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
        End With


        ' Prefix for product images. The selection handler appends the maker or supplier code, a
        ' backslash, the product number and ".jpg".
        gstrImageUrl = String.Empty
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 329
            If .fncその他名_get Then
                gstrImageUrl = gobjSname.mudtSNAME(0).mstrNM2.Trim
            End If
        End With

        ' A value of 1 switches the whole form to supplier mode. In that mode the SQL filters on
        ' A.SIIRE, names come from gobjSiire, the picker opens master 8 and grid cells are read
        ' from the SIIRE column. Any other value keeps maker mode.
        gintSwitchMakerSiire = 0
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 330
            If .fncその他名_get Then
                gintSwitchMakerSiire = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
        End With
        ' gstrSwitchMakerSiire is used directly as a column name in gdtbSyohn and in grid cells,
        ' so it must be exactly "MAKER" or "SIIRE".
        gstrSwitchMakerSiire = "MAKER"
        If gintSwitchMakerSiire = 1 Then
            gstrSwitchMakerSiire = "SIIRE"
            Label2.Text = "仕入先*:"
        End If

        ' With auto-generation off, the grid shows only its designer columns. The code reads cells
        ' named "HINBAN", "DATA", "消化率" and the maker or supplier column, so those columns must
        ' exist in the designer.
        dgvDISP.AutoGenerateColumns = False

        ' The control box is removed, so the F1 key, not the title bar, is the way to close the
        ' form.
        ControlBox = False
        Me.Text = " "
        Me.SizeGripStyle = Windows.Forms.SizeGripStyle.Hide
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D

        '共通パラメータ表示設定 
        mstrCommand = Microsoft.VisualBasic.Command()

        'システム情報システムCLEAR
        gobjSystm.subシステム_Clear_All()
        ' Reads the system row for the company. The period start and closing day feed the date
        ' manager in subDate_Get and FncDate_Get_Main.
        gobjSystm.mudtSYSTM(0).mintKAISYA = gintIni会社
        gobjSystm.fncシステム_get()
        gint期首 = gobjSystm.mudtSYSTM(0).mintHAJIME
        gint締日 = gobjSystm.mudtSYSTM(0).mintSIME
        gintIDDENGYO = gobjSystm.mudtSYSTM(0).mintIDDENGYO

        ' The schemas are built only once, here. Later runs clear rows only, and a second call
        ' would fail because Columns.Add throws on a name that already exists.
        subSyohnDataTable_Set()
        subMainDataTable_Set()
        subDispDataTable_Set()


    End Sub

    ''' <summary>
    ''' Shown fills the header panel and function keys, then resets the inputs. Colour and size
    ''' grouping is checked after the reset, so it is the default each time the form opens.
    ''' </summary>
    Private Sub FrmH8414MT_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        gHeaderTitle = "品番１０週売上推移表"
        'ヘッダー表示
        CntHP.mcntHP_Init()
        CntHP.mcntHP_NAME(0) = gHeaderTitle
        CntHP.mcntHP_NAME(1) = gstrPGMID 'プログラムID
        CntHP.mcntHP_NAME(2) = gstrVER 'プログラムバージョン
        CntHP.mcntHP_NAME(3) = "店舗番号:"
        ' Format "####0" drops leading zeros, so staff code 42 shows as "42" while the header is
        ' first drawn.
        CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0")
        CntHP.mcntHP_NAME(5) = "端末番号:"
        CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0")
        CntHP.mcntHP_NAME(7) = "担当者:"
        CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")
        ' The printer name is shown only when the screen definition holds a non-blank printer
        ' name.
        If Len(Trim(mXml画面定義.Xmlプリンター)) > 0 Then
            CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター
        End If
        With gobjTanto
            .mintKAISYA = gintIni会社
            .mlngCD = glngIni担当者
            ' When the staff code is not found, the name slot is blanked so no name from an
            ' earlier lookup stays on screen.
            If .fncTANTO_Check Then
                CntHP.mcntHP_NAME(9) = .mstrTANTO_Name
            Else
                CntHP.mcntHP_NAME(9) = ""
            End If
        End With
        CntHP.mcntHP_Disp()

        'Ｆキー表示
        CntFP.mcntFP_Init()
        ' At start only slot 0, F1 終了, F3 中止 and F11 抽出 are enabled. F8 売価変更 becomes enabled only
        ' after a successful fetch, and Sub初期設定 switches F8 off and F11 back on.
        CntFP.mcntFPintF_FUNC(0) = True
        CntFP.mcntFPintF_FUNC(C_F終了) = True
        CntFP.mcntFPstrL_NAME(C_F終了) = "F1"
        CntFP.mcntFPstrB_NAME(C_F終了) = "終了"
        CntFP.mcntFPcolBColor(C_F終了) = Color.LightCoral
        CntFP.mcntFPcolFColor(C_F終了) = Color.Black
        CntFP.mcntFPintF_FUNC(C_F中止) = True
        CntFP.mcntFPstrL_NAME(C_F中止) = "F3"
        CntFP.mcntFPstrB_NAME(C_F中止) = "中止"
        CntFP.mcntFPcolBColor(C_F中止) = Color.LightPink
        CntFP.mcntFPcolFColor(C_F中止) = Color.Red
        CntFP.mcntFPintF_FUNC(C_F印刷) = False
        CntFP.mcntFPstrL_NAME(C_F印刷) = "F5"
        CntFP.mcntFPstrB_NAME(C_F印刷) = "プリント"
        CntFP.mcntFPcolBColor(C_F印刷) = gcolB表示
        CntFP.mcntFPcolFColor(C_F印刷) = gcolF表示
        CntFP.mcntFPintF_FUNC(C_F即印刷) = False
        CntFP.mcntFPstrL_NAME(C_F即印刷) = "F6"
        CntFP.mcntFPstrB_NAME(C_F即印刷) = "プリント"
        CntFP.mcntFPcolBColor(C_F即印刷) = gcolB即印字
        CntFP.mcntFPcolFColor(C_F即印刷) = gcolF即印字
        ' Slots 7, 8 and 9 are addressed by literal F-key numbers, while the others use named
        ' constants. The key handler likewise matches 8 and 11 as literals.
        CntFP.mcntFPintF_FUNC(7) = False
        CntFP.mcntFPstrL_NAME(7) = "F7"
        CntFP.mcntFPstrB_NAME(7) = "全削除"
        CntFP.mcntFPcolBColor(7) = gcolBＰＤＦ
        CntFP.mcntFPcolFColor(7) = gcolFＰＤＦ
        CntFP.mcntFPintF_FUNC(8) = False
        CntFP.mcntFPstrL_NAME(8) = "F8"
        CntFP.mcntFPstrB_NAME(8) = "売価変更"
        CntFP.mcntFPcolBColor(8) = gcolBＣＳＶ
        CntFP.mcntFPcolFColor(8) = gcolFＣＳＶ
        CntFP.mcntFPintF_FUNC(9) = False
        CntFP.mcntFPstrL_NAME(9) = "F9"
        CntFP.mcntFPstrB_NAME(9) = "明細追加"
        CntFP.mcntFPcolBColor(9) = Color.LightBlue
        CntFP.mcntFPcolFColor(9) = Color.Blue

        CntFP.mcntFPintF_FUNC(11) = True
        CntFP.mcntFPstrL_NAME(11) = "F11"
        CntFP.mcntFPstrB_NAME(11) = "抽出"
        CntFP.mcntFPcolBColor(11) = Color.Black
        CntFP.mcntFPcolFColor(11) = Color.White

        CntFP.mcntFPintF_FUNC(12) = False
        CntFP.mcntFPstrL_NAME(12) = "F12"
        CntFP.mcntFPstrB_NAME(12) = "登録"
        CntFP.mcntFPcolBColor(12) = Color.White
        CntFP.mcntFPcolFColor(12) = Color.Black

        CntFP.mcntFPintF_FUNC(C_F担当) = False
        CntFP.mcntFPstrL_NAME(C_F担当) = "F1 "
        CntFP.mcntFPstrB_NAME(C_F担当) = "担当者"
        CntFP.mcntFPcolBColor(C_F担当) = Color.LightGray
        CntFP.mcntFPcolFColor(C_F担当) = Color.Black

        CntFP.mcntFPintF_FUNC(C_F設定) = False
        CntFP.mcntFPstrL_NAME(C_F設定) = "F5 "
        CntFP.mcntFPstrB_NAME(C_F設定) = "設定"
        CntFP.mcntFPcolBColor(C_F設定) = Color.LightGray
        CntFP.mcntFPcolFColor(C_F設定) = Color.Black

        ' The panel is redrawn with cntsubFP_Disp(1) after the flags are set, and again each time
        ' F8 or F11 is toggled.
        CntFP.cntsubFP_Disp(1)

        'VARに戻す
        CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
        ' After the first draw the staff code slot is set back to its zero-padded form, so 42 is
        ' stored as "00042".
        CntHP.mcntHP_Disp()

        subCommand_処理()
        ' The picture box takes the header panel's background colour, so an empty image area
        ' blends in with the header.
        PictureBox1.BackColor = CntHP.PBx1.BackColor
        Sub初期設定()
        chkColor.Checked = True

    End Sub


    Private Sub subCommand_処理()

    End Sub
    ''' <summary>
    ''' Keys.F1 is 112, so KeyCode - 111 turns F1 into 1, F12 into 12 and F24 into 24. These are the
    ''' slot numbers used when the function panel was set up.
    ''' </summary>
    Private Sub mFrmH8414MT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'ファンクションキー処理
        If e.KeyCode >= System.Windows.Forms.Keys.F1 And e.KeyCode <= System.Windows.Forms.Keys.F24 Then
            CntFP.cntFkey_Down_Chk(e.KeyCode - 111)
        End If

    End Sub


    ''' <summary>
    ''' Dispatches the panel's F-number: 1 closes, 3 resets, 8 starts the price-change program and
    ''' 11 fetches data. Other numbers do nothing here.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(e As Integer) Handles CntFP.cntFkey_Down
        Select Case e
            Case C_F終了
                Me.Close()
            Case C_F中止
                Sub初期設定()
            Case 8
                BaiinStart()
            Case 11
                ' FncDate_Get_Main also returns True when the query finds no products. In that
                ' case it shows its own message, and this abort message does not appear.
                If FncDate_Get_Main() = False Then
                    MsgBox("データー取得を中止しました。")
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Starts H8221MT.exe from the application folder for the current grid row and disables this
    ''' form until that process exits. If there is no current row or the file is missing, nothing
    ''' happens.
    ''' </summary>
    Private Sub BaiinStart()
        Dim drvSEL As DataGridViewRow = dgvDISP.CurrentRow
        If drvSEL Is Nothing Then Exit Sub

        Dim strExePath As String = Application.StartupPath & "\H8221MT.exe"

        If My.Computer.FileSystem.FileExists(strExePath) Then
            ' The value passed after -maker comes from the maker or supplier column chosen by
            ' gstrSwitchMakerSiire, so in supplier mode it is the supplier code.
            Dim intInMaker As Integer = drvSEL.Cells(gstrSwitchMakerSiire).Value
            Dim strHinban As String = drvSEL.Cells("HINBAN").Value

            Dim strPRM As String = String.Empty
            strPRM &= String.Format("-maker {0} ", intInMaker)
            ' The product number is trimmed and quoted. Maker 120 and product " AB1 " give the
            ' arguments -maker 120 -hinban "AB1".
            If Not String.IsNullOrWhiteSpace(strHinban) Then
                strPRM &= String.Format("-hinban ""{0}"" ", strHinban.Trim)
            End If

            Dim myProcess = New System.Diagnostics.Process()
            myProcess.StartInfo.FileName = strExePath
            myProcess.StartInfo.Arguments = strPRM
            ' Exited is raised only when EnableRaisingEvents is True. Without it the form would
            ' stay disabled after the child process ends.
            myProcess.EnableRaisingEvents = True

            Dim subFormEnable As Action(Of Boolean) = Sub(flg As Boolean)
                                                          Me.Enabled = flg
                                                          If flg Then Me.Activate()
                                                      End Sub
            Dim processResult As Boolean = False
            ' If Start throws, processResult stays False, so the form is never disabled and needs
            ' no re-enabling.
            Try
                processResult = myProcess.Start()
            Catch ex As Exception
                MessageBox.Show("売価変更が実行できません。実行をキャンセルします。", "確認")
            End Try

            If processResult Then
                subFormEnable(False)
                'プロセスの終了を待つ
                AddHandler myProcess.Exited,
                    Sub(senderB As Object, eB As EventArgs)
                        ' Exited arrives on a worker thread, so re-enabling and activating the
                        ' form is marshalled back to the UI thread through Invoke.
                        Me.Invoke(Sub() subFormEnable(True))
                    End Sub
            End If

        End If

    End Sub
    Private Sub txtMaker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaker.LostFocus
        ' Val turns non-numeric text into 0, which gets looked up like any other code; if no name
        ' is found, the label is blanked.
        lblMakerNM.Text = FncMakerNM_Get(Val(txtMaker.Text))

    End Sub
    ''' <summary>
    ''' Returns the "all" caption for exactly 999999, the looked-up maker or supplier name
    ''' otherwise, and an empty string when the lookup fails. The SQL filter treats any code of
    ''' 999999 or more as "all", but this caption appears only for 999999 itself.
    ''' </summary>
    Private Function FncMakerNM_Get(ByVal intMaker As Integer) As String
        FncMakerNM_Get = ""
        If intMaker = 999999 Then
            If gintSwitchMakerSiire = 1 Then
                FncMakerNM_Get = "全仕入先"
            Else
                FncMakerNM_Get = "全メーカー"
            End If
            Exit Function
        End If

        If gintSwitchMakerSiire = 1 Then
            With gobjSiire
                .mintKAISYA = gintIni会社
                .mintCD = intMaker
                If .fncSIIRE_Check Then
                    FncMakerNM_Get = .mstrSIIRE_Name
                End If
            End With
        Else
            With gobjMaker
                .mintKaisya = gintIni会社
                .mintCd = intMaker
                If .fncMaker_Check Then
                    FncMakerNM_Get = .mstrMaker_Name
                End If
            End With
        End If

    End Function

    ''' <summary>
    ''' Fills the three date boxes from the date manager, using today as both start and end. The
    ''' start and end boxes get the manager's month-range bounds, and the first-week box gets the
    ''' month start.
    ''' </summary>
    Private Sub subDate_Get()
        ' Option Strict Off lets the yyyyMMdd string convert straight into the Integer, giving an
        ' eight-digit value.
        Dim intMaxDate As Integer = Format(Now, "yyyyMMdd")

        With gobj日付管理
            .mint期首 = gint期首
            .mint締日 = gint締日
            .mint週開始 = gintIni週開始曜日
            .mintStartDate = intMaxDate
            .mintEndDate = intMaxDate
            .Fnc日付範囲取得()
            .Fnc年月範囲取得()
            ' Format "0000/00/00" puts slashes after the 4th and 6th digit of an eight-digit
            ' yyyyMMdd integer. The code reverses this by stripping the slashes before Val.
            txtDateS.Text = Format(.mintStart月日付, "0000/00/00")   'yyyy/MM/dd
            txtDateE.Text = Format(.mintEnd月日付, "0000/00/00")     'yyyy/MM/dd
            txtDate.Text = Format(.mintStart月日付, "0000/00/00")    'yyyy/MM/dd
        End With
    End Sub

    Private Sub txtMaker_DoubleClick(sender As Object, e As EventArgs) Handles txtMaker.DoubleClick
        Call SubMaker_Home_Down()

    End Sub

    Private Sub txtMaker_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMaker.KeyDown
        If e.KeyCode = Keys.Home Then
            Call SubMaker_Home_Down()
        End If
    End Sub
    ''' <summary>
    ''' Opens the shared master picker for makers (master 9) or suppliers (master 8) with both extra
    ''' conditions cleared. On OK it writes the chosen code and name and moves focus to the next
    ''' control.
    ''' </summary>
    Private Sub SubMaker_Home_Down()
        With gFrmMs_Get
            .mblnInCond1_Flag = False
            .mstrInCond1_Name = Nothing
            .mlngInCond1_From = 0
            .mlngInCond1_To = 0

            .mblnInCond2_Flag = False
            .mstrInCond2_Name = Nothing
            .mlngInCond2_From = 0
            .mlngInCond2_To = 0

            If gintSwitchMakerSiire = 1 Then
                .mintInMaster = 8
            Else
                .mintInMaster = 9
            End If
            .mintInKaisya = gintIni会社
            If .mblnInCond1_Flag = True Then
                .Height = 500
                If .mblnInCond2_Flag = True Then
                    .Height = 525
                End If
            End If
            .ShowDialog()
            If .mblnOutFlag Then
                ' Both cases do the same thing; the Select only makes sure a known master
                ' answered.
                Select Case .mintInMaster
                    Case 8
                        txtMaker.Text = Format(.mlngOutCD, "0")
                        lblMakerNM.Text = gFrmMs_Get.mstrOutNM
                        SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case 9
                        txtMaker.Text = Format(.mlngOutCD, "0")
                        lblMakerNM.Text = gFrmMs_Get.mstrOutNM
                        SelectNextControl(Me.ActiveControl, True, True, True, True)
                End Select
            End If
        End With

    End Sub


    ''' <summary>
    ''' Tags 1, 2 and 3 tell subCalender_Syori which box it serves: start date, end date and
    ''' first-week date.
    ''' </summary>
    Private Sub txtDateS_DoubleClick(sender As Object, e As EventArgs) Handles txtDateS.DoubleClick
        subCalender_Syori(1)
    End Sub

    Private Sub txtDateE_DoubleClick(sender As Object, e As EventArgs) Handles txtDateE.DoubleClick
        subCalender_Syori(2)
    End Sub

    Private Sub txtDate_DoubleClick(sender As Object, e As EventArgs) Handles txtDate.DoubleClick
        subCalender_Syori(3)
    End Sub
    ''' <summary>
    ''' Leaving the start date box copies its text into the first-week date box. To use a different
    ''' first week, edit the first-week box after the start date.
    ''' </summary>
    Private Sub txtDateS_Leave(sender As Object, e As EventArgs) Handles txtDateS.Leave
        txtDate.Text = txtDateS.Text

    End Sub
    Private Sub txtDateS_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDateS.KeyDown
        If e.KeyCode = Keys.Home Then
            subCalender_Syori(1)
        End If
    End Sub

    Private Sub txtDateE_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDateE.KeyDown
        If e.KeyCode = Keys.Home Then
            subCalender_Syori(2)
        End If
    End Sub

    Private Sub txtDate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDate.KeyDown
        If e.KeyCode = Keys.Home Then
            subCalender_Syori(3)
        End If
    End Sub

    ''' <summary>
    ''' Opens the detail form for the double-clicked row with its maker or supplier code and product
    ''' number. Double-clicks on the header row (index -1) are ignored.
    ''' </summary>
    Private Sub dgvDISP_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvDISP.CellMouseDoubleClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        Dim makerCd As Integer = dgvDISP.Rows(e.RowIndex).Cells(gstrSwitchMakerSiire).Value
        Dim hinban As String = dgvDISP.Rows(e.RowIndex).Cells("HINBAN").Value
        With gFrmH8410MT
            .mintMAKER = makerCd
            .mstrHINBAN = hinban
            .ShowDialog()
        End With
    End Sub

    Private Sub dgvDisp_SelectionChanged(sender As Object, e As EventArgs) Handles dgvDISP.SelectionChanged
        If dgvDISP.CurrentRow Is Nothing Then
            PictureBox1.Image = Nothing
        Else
            ' With prefix P, code 120 and product AB1, the path is P120\AB1.jpg. Setting
            ' ImageLocation starts the load.
            Dim strImage As String = String.Format("{0}{1}\{2}.jpg", gstrImageUrl, dgvDISP.CurrentRow.Cells(gstrSwitchMakerSiire).Value, dgvDISP.CurrentRow.Cells("HINBAN").Value)
            ' Mono's grid reports one row change twice, and its PictureBox fails a second load while one runs.
            If strImage <> PictureBox1.ImageLocation OrElse PictureBox1.Image Is Nothing Then PictureBox1.ImageLocation = strImage
        End If
    End Sub

    '-------------------------------------------------------------------------------
    '   メイン制御
    '-------------------------------------------------------------------------------
    Public Structure XmlData
        Dim Xml名称 As String
        Dim Xmlタイトル As String
        Dim Xml店舗 As String
        Dim Xml年月 As String
        Dim Xml日付 As String
        Dim Xml大分類 As String
        Dim Xml分類 As String
        Dim Xml部門 As String
        Dim Xml仕入先 As String
        Dim Xmlメーカー As String
        Dim Xml商品 As String
        Dim Xml得意先 As String
        Dim Xml担当者 As String
        Dim Xmlクラス As String
        Dim Xml委託 As String
        Dim Xmlレポート As String
        Dim Xmlレジ As String
        Dim Xmlチェック1 As String
        Dim Xmlチェック2 As String
        Dim Xmlラジオ1 As String
        Dim Xmlラジオ2 As String
        Dim Xml帳票ヘッダーA As String
        Dim Xml帳票ヘッダーB As String
        Dim Xml帳票ヘッダーC As String
        Dim Xml帳票ヘッダーD As String
        Dim Xmlプリンター As String
    End Structure 'XmlData
    ''' <summary>
    ''' Holds the screen definition read in Shown for the printer name. The serializer and Shift_JIS
    ''' encoding declared next are set up for the XmlData layout.
    ''' </summary>
    Private mstr画面定義_File As String = ""
    Private mstrXml画面定義_File As String
    Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    Public mXml画面定義 As New XmlData
    Private serializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlData))

    ''' <summary>
    ''' The form's own connection. Load checks whether it is already open to decide whether the form
    ''' owns it. The command and reader below are shared by the three SQL helpers, so only one of
    ''' them may be in use at a time.
    ''' </summary>
    Public mcnnMate As New Oracle.DataAccess.Client.OracleConnection
    Public mtrnOracle As Oracle.DataAccess.Client.OracleTransaction
    Public mcmdMate As New Oracle.DataAccess.Client.OracleCommand
    Public mdrdMate As Oracle.DataAccess.Client.OracleDataReader
    Private mdecRec_Cnt As Decimal = Nothing
    Private mdecRec_Cnt_M As Decimal = Nothing
    Private mdecRec_Cnt_T As Decimal = Nothing

    Private mTxtBox As NnsTextBox.NnsTextBox
    Private mintTag As Integer
    Private mstrCommand As String

    ''' <summary>
    ''' Runs a query and reports whether it returned any rows, leaving the open reader in mdrdMate
    ''' for the caller to read. A failure is logged with the SQL text, and the function returns
    ''' False.
    ''' </summary>
    Private Function fncSQL_Read_EXEC(strSQL As String) As Boolean
        Try
            With mcmdMate
                .CommandText = strSQL
                .Connection = mcnnMate
            End With
            mdrdMate = Me.mcmdMate.ExecuteReader()
            If mdrdMate.HasRows Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Call gobjCommDB.psbログ出力ERR(gstrPGMID, strSQL, Nothing)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Replaces the table's rows with the query result and returns False after logging when the
    ''' query fails. DataTable.Load matches result columns to table columns by name, so SQL aliases
    ''' must match the schema.
    ''' </summary>
    Private Function FncSQL_Read_Exec_Table(strSQL As String, ByRef dtbTable As DataTable) As Boolean

        FncSQL_Read_Exec_Table = True

        Try
            With mcmdMate
                .CommandText = strSQL
                .Connection = mcnnMate
            End With
            mdrdMate = Me.mcmdMate.ExecuteReader()

            ' Clearing first keeps rows from an earlier run from being merged by primary key into
            ' the new result.
            dtbTable.Clear()
            dtbTable.Load(mdrdMate, LoadOption.OverwriteChanges)
            FncSQL_Read_Exec_Table = True

        Catch ex As Exception
            Call gobjCommDB.psbログ出力ERR(gstrPGMID, strSQL, Nothing)
            FncSQL_Read_Exec_Table = False
        End Try

        ' The reader is closed on both paths whenever one was opened, so the shared command can be
        ' reused by the next call.
        If mdrdMate IsNot Nothing Then
            mdrdMate.Close()
        End If

    End Function
    ''' <summary>
    ''' Runs a non-query inside mtrnOracle. It returns the affected row count, or -1 after logging
    ''' when the statement fails.
    ''' </summary>
    Private Function FncSQL_write_Exec(strSQL As String) As Integer
        FncSQL_write_Exec = 0
        Try
            With mcmdMate
                .CommandType = CommandType.Text
                .CommandText = strSQL
                .Connection = mcnnMate
            End With

            mcmdMate.Transaction = mtrnOracle
            FncSQL_write_Exec = mcmdMate.ExecuteNonQuery()
        Catch ex As Exception
            Call gobjCommDB.psbログ出力ERR(gstrPGMID, strSQL, Nothing)
            FncSQL_write_Exec = -1
            Exit Function
        End Try

    End Function

    '-------------------------------------------------------------------------------
    'main 売上データー処理 通常(基本処理)
    '-------------------------------------------------------------------------------
    Private Sub subgdtbSyohn_To_gdtbMain(ByVal RowSyohn As DataRow)

        ' Adds one product's stock to its group row in gdtbMain, creating the row when missing.
        ' The six-part key is built the same way in subgdtbSyohn_To_gdtbDisp and
        ' subMain_Uriage_Syori; all three must stay in step, or Find will miss rows.
        Dim intMaker As Integer = RowSyohn(gstrSwitchMakerSiire)
        Dim strHinban As String = RowSyohn("HINBAN")
        Dim intColor, intSize As Integer
        intColor = RowSyohn("COLONO")
        intSize = RowSyohn("SIZENO")
        Dim strColor As String
        strColor = RowSyohn("COLOR")
        Dim strSsize, strNColor, strNsize As String
        strSsize = RowSyohn("SSIZE")
        strNColor = RowSyohn("NCOLOR")
        strNsize = RowSyohn("NSSIZE")

        Dim keys() As Object
        ReDim keys(5)
        ' With grouping off, colour and size parts are fixed to 0 and "", so all codes of one
        ' maker and product number fall into one row. With grouping on, maker 120, product AB1,
        ' colour 3 and size text M (colour select 0, size select non-zero) give the key 120, AB1,
        ' 3, "", 0, M.
        If gblnColorType = False Then
            '無視
            keys(0) = intMaker
            keys(1) = strHinban
            keys(2) = 0
            keys(3) = ""
            keys(4) = 0
            keys(5) = ""
        Else
            keys(0) = intMaker
            keys(1) = strHinban
            If gintColor_Select = 0 Then
                keys(2) = intColor
                keys(3) = ""
            Else
                keys(2) = 0
                keys(3) = strColor
            End If
            If gintSize_Select = 0 Then
                keys(4) = intSize
                keys(5) = ""
            Else
                keys(4) = 0
                keys(5) = strSsize
            End If
        End If

        Dim Rows As DataRow = gdtbMain.Rows.Find(keys)
        If Rows Is Nothing Then
            With gdtbMain
                ' A new row takes its column defaults, so ZAIKO starts at 0 before the first
                ' product's quantities are added.
                Rows = .NewRow
                Rows("KEY") = keys(0)
                Rows("HINBAN") = keys(1)
                Rows("COLONO") = keys(2)
                Rows("COLOR") = keys(3)
                Rows("SIZENO") = keys(4)
                Rows("SSIZE") = keys(5)
                ' Names are filled only when grouping by colour and size. With a non-zero select,
                ' the raw colour or size text stands in as the shown name.
                If gblnColorType Then
                    If gintColor_Select = 0 Then
                        Rows("NCOLOR") = strNColor
                    Else
                        Rows("NCOLOR") = strColor
                    End If

                    If gintSize_Select = 0 Then
                        Rows("NSSIZE") = strNsize
                    Else
                        Rows("NSSIZE") = strSsize
                    End If
                End If
                ' Stock for the group is purchases plus stock on hand, summed over every product
                ' code in the group. ZAN starts equal to it, and each sale later subtracts from
                ' it.
                Rows("ZAIKO") = CDec(Rows("ZAIKO")) + CDec(RowSyohn("SKOSU")) + CDec(RowSyohn("ZKOSU"))
                Rows("ZAN") = Rows("ZAIKO")

                .Rows.Add(Rows)
            End With
        Else
            Rows("ZAIKO") = CDec(Rows("ZAIKO")) + CDec(RowSyohn("SKOSU")) + CDec(RowSyohn("ZKOSU"))
            Rows("ZAN") = Rows("ZAIKO")
        End If

    End Sub
    ''' <summary>
    ''' Creates the gdtbDisp row for a product's group the first time the key is seen. Department,
    ''' supplier, maker, price and list price come from the first product met in gdtbSyohn order,
    ''' and later products of the same group leave them unchanged. Stock is not set here; it is
    ''' copied from gdtbMain later.
    ''' </summary>
    Private Sub subgdtbSyohn_To_gdtbDisp(ByVal RowSyohn As DataRow)
        Dim intMaker As Integer = RowSyohn(gstrSwitchMakerSiire)
        Dim intSire As Integer
        Dim intMakerCd As Integer
        Dim strHinban As String = RowSyohn("HINBAN")
        Dim intColor, intSize As Integer
        intColor = RowSyohn("COLONO")
        intSize = RowSyohn("SIZENO")
        Dim strColor As String
        strColor = RowSyohn("COLOR")
        Dim strSsize, strNColor, strNsize As String
        strSsize = RowSyohn("SSIZE")
        strNColor = RowSyohn("NCOLOR")
        strNsize = RowSyohn("NSSIZE")
        Dim intBumon As Integer
        intBumon = CInt(RowSyohn("BUMON"))
        intSire = CInt(RowSyohn("SIIRE"))
        intMakerCd = CInt(RowSyohn("MAKER"))
        Dim keys() As Object
        ReDim keys(5)
        If gblnColorType = False Then
            '無視
            keys(0) = intMaker
            keys(1) = strHinban
            keys(2) = 0
            keys(3) = ""
            keys(4) = 0
            keys(5) = ""
        Else
            keys(0) = intMaker
            keys(1) = strHinban
            If gintColor_Select = 0 Then
                keys(2) = intColor
                keys(3) = ""
            Else
                keys(2) = 0
                keys(3) = strColor
            End If
            If gintSize_Select = 0 Then
                keys(4) = intSize
                keys(5) = ""
            Else
                keys(4) = 0
                keys(5) = strSsize
            End If
        End If
        Dim Rows As DataRow = gdtbDisp.Rows.Find(keys)
        If Rows Is Nothing Then
            With gdtbDisp
                Rows = .NewRow
                Rows("KEY") = keys(0)
                Rows("HINBAN") = keys(1)
                Rows("COLONO") = keys(2)
                Rows("COLOR") = keys(3)
                Rows("SIZENO") = keys(4)
                Rows("SSIZE") = keys(5)
                If gblnColorType Then
                    If gintColor_Select = 0 Then
                        Rows("NCOLOR") = strNColor
                    Else
                        Rows("NCOLOR") = strColor
                    End If

                    If gintSize_Select = 0 Then
                        Rows("NSSIZE") = strNsize
                    Else
                        Rows("NSSIZE") = strSsize
                    End If
                End If
                Rows("BUMON") = intBumon
                Rows("SIIRE") = intSire
                Rows("MAKER") = intMakerCd
                Rows("UKIN") = RowSyohn("UKIN")
                ' CInt rounds half to even, so a list price of 1980.5 is stored as 1980 even
                ' though the column is Decimal.
                Rows("TEIKA") = CInt(RowSyohn("TEIKA"))

                .Rows.Add(Rows)
            End With
        End If

    End Sub
    ''' <summary>
    ''' Copies each gdtbMain group's stock, bar string, sell-through and remaining quantity into the
    ''' gdtbDisp row with the same key. This must run after the sales pass, because the bar string
    ''' is built from the weekly columns.
    ''' </summary>
    Private Sub subgdtbMain_To_gdtbDisp()
        Dim intNo As Integer
        Dim Keys() As Object
        ReDim Keys(5)
        For intNo = 0 To gdtbMain.Rows.Count - 1
            With gdtbMain.Rows(intNo)
                Keys(0) = .Item("KEY")
                Keys(1) = .Item("HINBAN")
                Keys(2) = .Item("COLONO")
                Keys(3) = .Item("COLOR")
                Keys(4) = .Item("SIZENO")
                Keys(5) = .Item("SSIZE")
                ' gdtbMain and gdtbDisp are keyed the same way and filled from the same gdtbSyohn
                ' rows, so every Main row should find its Disp row.
                Dim Rows As DataRow = gdtbDisp.Rows.Find(Keys)
                If Rows Is Nothing Then
                Else
                    Rows("ZAIKO") = .Item("ZAIKO")
                    ' SuBUriage_Date_Set appends to DATA, so it must run only once per row after
                    ' DATA has its empty default.
                    SuBUriage_Date_Set(gdtbMain.Rows(intNo), Rows)
                    Rows("ZAN") = .Item("ZAN")
                End If
            End With
        Next
    End Sub

    '-------------------------------------------------------------------------------
    '   売上データー収集  　/*月変更*/
    '   過去データーは削除
    '-------------------------------------------------------------------------------
    Private Sub SuBUriage_Date_Set(ByVal RowM As DataRow, ByVal RowD As DataRow)

        ' Builds a 100-character bar in which position n holds the digit of the week whose
        ' cumulative sales first reached n percent of stock (week 10 shows as 0). With stock 50
        ' and weekly sales 5, 10, then 0: week 1 reaches 10%, week 2 reaches 30%, so DATA is ten
        ' 1s, twenty 2s and seventy spaces, and SYOUKA is 30.
        Dim intI1, intI2, intSyouka As Integer
        Dim strHendou As String
        ' Index 0 is unused; positions 1 to 100 stand for 1% to 100%.
        Dim strData(100) As String
        Dim decURI As Decimal
        For intI2 = 0 To 100
            strData(intI2) = " "
        Next

        decURI = 0
        For intI1 = 1 To 10
            strHendou = "URI" & Format(intI1, "00")
            decURI = decURI + CDec(RowM(strHendou))
            ' When stock or cumulative sales are zero, nothing is drawn and SYOUKA keeps its last
            ' written value, which is the default 0 if no week ever sold.
            If decURI = 0 Or CDec(RowM("ZAIKO")) = 0 Then
                intSyouka = 0
            Else
                ' Cumulative sales 15 over stock 50 give CInt(30) = 30. A result above 100 is
                ' capped so the bar never runs past its 100 positions.
                intSyouka = CInt(decURI / CDec(RowM("ZAIKO")) * 100)
                If intSyouka > 100 Then intSyouka = 100
                RowD("SYOUKA") = intSyouka
            End If
            ' A negative percent leaves this loop empty. Only positions that are still blank are
            ' written, so each position keeps the first week that reached it.
            For intI2 = 1 To intSyouka
                If strData(intI2) = " " Then
                    strData(intI2) = Format(intI1 Mod 10, "0")
                End If
            Next intI2

        Next intI1
        For intI1 = 1 To 100
            RowD("DATA") = CStr(RowD("DATA")) & strData(intI1)
        Next intI1

    End Sub
    '-------------------------------------------------------------------------------
    'main 残数と品種数を求める
    '-------------------------------------------------------------------------------
    Private Sub subZAN_KOSU_GET()
        ' Totals the remaining quantity over all groups and counts the groups. Format "#,##0"
        ' shows 12345 as "12,345".
        Dim intI As Integer
        Dim Rows As DataRow = Nothing
        Dim decZAN As Decimal = 0

        For intI = 0 To gdtbMain.Rows.Count - 1
            Rows = gdtbMain.Rows(intI)
            decZAN = decZAN + CDec(Rows("ZAN"))
        Next
        lblZAN.Text = Format(decZAN, "#,##0")
        lblHinban.Text = Format(gdtbMain.Rows.Count, "#,##0")

    End Sub


    ''' <summary>
    ''' Runs the full fetch. The first-week box's date is turned into a week start and a 70-day
    ''' window, products are loaded, and stock, purchases and sales are gathered. The grid is then
    ''' bound and the inputs locked. The result is False when any step fails or is cancelled, and
    ''' True when it succeeds or finds no products.
    ''' </summary>
    Private Function FncDate_Get_Main() As Boolean
        FncDate_Get_Main = True

        ' "yyyy/MM/dd" text loses its slashes and Val turns the rest into an eight-digit integer.
        Dim intDate As Integer = Val(Replace(txtDate.Text, "/", ""))
        ' A first-week date that is no date stops the fetch, and the caller says so.
        If Not IsDate(Format(intDate, "0000/00/00")) Then Return False

        CntFP.mcntFPstrMsg = "データー取得中です。"
        CntFP.mcntFPintPbar(0) = 10
        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(6)
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()


        Dim i As Integer
        Dim Rows As DataRow
        '対象データー習得 /*月変更*/

        With gobj日付管理
            .mint期首 = gint期首
            .mint締日 = gint締日
            .mint週開始 = gintIni週開始曜日
            .mintStartDate = intDate
            .mintEndDate = intDate
            .Fnc日付範囲取得()
            .Fnc年月範囲取得()

            ' gintSDate is the week start that the date manager finds for the first-week date.
            gintSDate = .mintStart週日付
        End With
        ' Adding 69 days gives ten inclusive seven-day weeks, days 0 to 69 from the week start.
        ' These are the same offsets that SuBUriage_gdtbMain_Syori sorts into URI01 to URI10.
        gintEDate = CInt(Format(CDate(Format(gintSDate, "0000/00/00")).AddDays(69), "yyyyMMdd"))


        ' The grouping choice is taken once per fetch. chkColor is disabled after a successful
        ' fetch, so the key builders see one value for the whole result.
        gblnColorType = chkColor.Checked
        gdtbSyohn.Clear()
        gdtbMain.Clear()
        gdtbDisp.Clear()
        CntFP.mcntFPintPbar(1) = 1
        CntFP.cntsubFP_Disp(6)
        CntFP.Refresh()

        ' The steps are nested so that each runs only if the previous one succeeded. Every path
        ' falls through to the progress reset at the end.
        If FncTaisyou_Get_Main() Then
            If gdtbSyohn.Rows.Count > 0 Then

                '商品WORK 追加
                CntFP.mcntFPintPbar(1) = 2
                CntFP.cntsubFP_Disp(6)
                CntFP.Refresh()
                If FncTANAKAN_Sub_Set() Then

                    '残高データー習得 
                    CntFP.mcntFPintPbar(1) = 3
                    CntFP.cntsubFP_Disp(6)
                    CntFP.Refresh()

                    If FncZaiko_Data_Get_Main() Then
                        '出庫入庫データー
                        CntFP.mcntFPintPbar(1) = 4
                        CntFP.cntsubFP_Disp(6)
                        CntFP.Refresh()

                        ' Purchases must be added to gdtbSyohn before the fold below, because the
                        ' fold reads SKOSU and ZKOSU.
                        If FncSitzm_Data_Get() Then
                            CntFP.mcntFPintPbar(1) = 5
                            CntFP.cntsubFP_Disp(6)
                            CntFP.Refresh()

                            For i = 0 To gdtbSyohn.Rows.Count - 1
                                Rows = gdtbSyohn.Rows(i)
                                subgdtbSyohn_To_gdtbMain(Rows)
                                subgdtbSyohn_To_gdtbDisp(Rows)
                            Next
                            CntFP.mcntFPintPbar(1) = 6
                            CntFP.cntsubFP_Disp(6)
                            CntFP.Refresh()

                            ' Sales run after the fold because each sale is placed by looking up
                            ' the gdtbMain row the fold created.
                            If FncUriage_Data_Get_Main() Then
                                '2 売上データー
                                CntFP.mcntFPintPbar(1) = 7
                                CntFP.cntsubFP_Disp(6)
                                CntFP.Refresh()
                                ' main-> disp
                                subgdtbMain_To_gdtbDisp()

                                CntFP.mcntFPintPbar(1) = 8
                                CntFP.cntsubFP_Disp(6)
                                CntFP.Refresh()
                                '残数と品種数を求める all 
                                subZAN_KOSU_GET()

                                CntFP.mcntFPintPbar(1) = 9
                                CntFP.cntsubFP_Disp(6)
                                CntFP.Refresh()

                                ' Viewing gdtbDisp sorted by the six key columns and importing the
                                ' rows into a clone gives a table whose rows are stored in sorted
                                ' order. The clone keeps the schema, primary key and defaults, and
                                ' the global is repointed to it.
                                Dim dvwDisp As DataView = gdtbDisp.DefaultView
                                Dim dtb As DataTable = gdtbDisp.Clone

                                dvwDisp.Sort = " KEY , HINBAN , COLONO , COLOR , SIZENO , SSIZE "

                                For Each drvNo As DataRowView In dvwDisp
                                    dtb.ImportRow(drvNo.Row)
                                Next
                                gdtbDisp.Clear()
                                gdtbDisp = dtb

                                dgvDISP.Visible = False


                                lblH.Visible = True
                                lblHinban.Visible = True
                                lblZ.Visible = True
                                lblZAN.Visible = True

                                CntFP.mcntFPintPbar(1) = 10
                                CntFP.cntsubFP_Disp(6)
                                CntFP.Refresh()

                                ' The grid is bound only after the swap so that it shows the
                                ' sorted copy, not the table that was just cleared.
                                dgvDISP.DataSource = gdtbDisp


                                '背景色の設定
                                subdgvDisp_Data_BackColor()

                                dgvDISP.Visible = True

                                ' After a successful fetch F8 is enabled, F11 is disabled and
                                ' every input is locked until F3 runs Sub初期設定.
                                CntFP.mcntFPintF_FUNC(8) = True
                                CntFP.mcntFPintF_FUNC(11) = False
                                CntFP.cntsubFP_Disp(1)

                                txtMaker.Enabled = False
                                txtDateS.Enabled = False
                                txtDateE.Enabled = False
                                txtDate.Enabled = False
                                chkColor.Enabled = False
                                btn部門選択.Enabled = False
                                ' Mono leaves the focus on the control just disabled and drops the keys
                                ' typed after; .NET moves it on to the grid.
                                dgvDISP.Focus()
                            Else
                                FncDate_Get_Main = False
                            End If
                        Else
                            FncDate_Get_Main = False
                        End If
                    Else
                        FncDate_Get_Main = False
                    End If
                Else
                    FncDate_Get_Main = False
                End If

            Else
                ' Finding no products still returns True, so the caller shows no abort message;
                ' the user is sent back to the start date.
                MsgBox("データーはありませんでした。")
                txtDateS.Focus()
                txtDateS.SelectAll()
            End If
        Else
            FncDate_Get_Main = False
        End If

        ' Every path reaches this reset, including failures, so the progress bar and message never
        ' stay on screen.
        CntFP.mcntFPintPbar(0) = 0
        CntFP.cntsubFP_Disp(6)
        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()

    End Function

    '-------------------------------------------------------------------------------
    'WORK の作成
    '-------------------------------------------------------------------------------
    Private Function FncTANAKAN_Sub_Set() As Boolean
        ' Rewrites this company, store and terminal's work rows as one row per product code in
        ' gdtbSyohn, with 1 and zeros in the other fields. The aggregation dialogs that follow run
        ' with gblnTanaJanFlag set. Returns False when the delete or the array insert fails.
        Dim i As Integer

        FncTANAKAN_Sub_Set = True

        Dim intCnt As Integer = gdtbSyohn.Rows.Count
        Dim Rows As DataRow
        With gobjSyohn配列
            .gintKAISYA = gintIni会社
            .gintTENPO = gintIni店舗
            .gintTNMTNO = gintIni端末
            ' Earlier work rows for this company, store and terminal are deleted first, then one
            ' row is written per product code.
            If .FncTanakan_Delete = False Then
                FncTANAKAN_Sub_Set = False
                Exit Function
            End If
            ' The caller runs this only when gdtbSyohn has rows, so every array has at least one
            ' slot, and each array index matches a gdtbSyohn row index.
            ReDim .mintKAISYA(0 To intCnt - 1)
            ReDim .mintTENPO(0 To intCnt - 1)
            ReDim .mintTNMTNO(0 To intCnt - 1)

            ReDim .mintTTENPO(0 To intCnt - 1)
            ReDim .mintTBUMON(0 To intCnt - 1)

            ReDim .mlngTJAN(0 To intCnt - 1)
            ReDim .mintTYOU(0 To intCnt - 1)
            ReDim .mintTANA(0 To intCnt - 1)


            For i = 0 To intCnt - 1
                Rows = gdtbSyohn.Rows(i)
                .mintKAISYA(i) = gintIni会社
                .mintTENPO(i) = gintIni店舗
                .mintTNMTNO(i) = gintIni端末
                .mintTTENPO(i) = 0
                .mintTBUMON(i) = 0
                .mlngTJAN(i) = CLng(Rows("SYOHN"))
                .mintTYOU(i) = 1
                .mintTANA(i) = 0
            Next
            .gintMax = intCnt
            If .FncTanakan_Insert配列 Then
            Else
                FncTANAKAN_Sub_Set = False
                Exit Function
            End If
        End With
    End Function

    ''' <summary>
    ''' Colours each row's bar cell by its whole-percent sell-through: below 20 white, 20–39 light
    ''' green, 40–59 lemon chiffon, 60–79 light blue, 80 and above pink. A row at 30 turns light
    ''' green.
    ''' </summary>
    Private Sub subdgvDisp_Data_BackColor()
        Dim intSyouka As Integer
        Dim intI As Integer

        For intI = 0 To gdtbDisp.Rows.Count - 1
            intSyouka = dgvDISP.Rows(intI).Cells("消化率").Value
            Select Case intSyouka
                Case Is < 20
                    dgvDISP.Rows(intI).Cells("DATA").Style.BackColor = Color.White
                Case 20 To 39
                    dgvDISP.Rows(intI).Cells("DATA").Style.BackColor = Color.LightGreen
                Case 40 To 59
                    dgvDISP.Rows(intI).Cells("DATA").Style.BackColor = Color.LemonChiffon
                Case 60 To 79
                    dgvDISP.Rows(intI).Cells("DATA").Style.BackColor = Color.LightBlue
                Case Is >= 80
                    dgvDISP.Rows(intI).Cells("DATA").Style.BackColor = Color.LightPink
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Runs the aggregation dialog over the 70-day window with fetch item 53 and detail 1. Each
    ''' output row's SIRALL_KOSU is added to its product's SKOSU. Returns False only when the user
    ''' cancels.
    ''' </summary>
    Private Function FncSitzm_Data_Get() As Boolean
        FncSitzm_Data_Get = True

        Dim i As Integer
        With gFrm集計明細
            .subPara_new()
            .gintDataTableNo = 1
            .gintBaraType = C_バラ
            .gblnFrmDisp = True
            .gblnTanaJanFlag = True

            ' The fetch and detail item numbers are passed to the aggregation form as they stand.
            ' Its output rows must carry the GSYOHN and SIRALL_KOSU columns read below.
            .gblnAllTenpoOnly = True

            '基本
            .gPara基本(1).lngFrom = gintSDate
            .gPara基本(1).lngTo = gintEDate
            .gPara基本(1).blnWhereFlag = True
            .gPara基本(10).intGroup = 0
            '取得   
            .gPara取得(53).blnGetFlag = True
            '明細
            .gPara明細(1).blnGetFlag = True

            .ShowDialog()

            If .gblnCancel = False Then

                For i = 0 To .gudtOutTable_1.Rows.Count - 1
                    SubSyohn_Siire_Syori(.gudtOutTable_1.Rows(i))

                Next
            Else
                Return False
            End If
        End With

    End Function

    '-------------------------------------------------------------------------------
    'main 仕入データー set
    '-------------------------------------------------------------------------------
    Private Sub SubSyohn_Siire_Syori(ByVal Row As DataRow)

        ' Adds one output row's quantity to the matching product in gdtbSyohn, found by its SYOHN
        ' primary key. Codes that are not in gdtbSyohn are ignored, and repeated rows for one code
        ' add up.
        Dim lngSyohn As Long
        Dim decSKOSU As Decimal
        With Row
            '商品コード
            lngSyohn = CLng(.Item("GSYOHN"))
            '仕入数
            decSKOSU = CDec(.Item("SIRALL_KOSU"))

            Dim Keys(0) As Object
            Dim Rows As DataRow
            Keys(0) = lngSyohn
            Rows = gdtbSyohn.Rows.Find(Keys)
            If Rows Is Nothing Then
            Else
                Rows("SKOSU") = CDec(Rows("SKOSU")) + decSKOSU
            End If
        End With
    End Sub
    '-------------------------------------------------------------------------------
    'main 売上データー処理
    '-------------------------------------------------------------------------------
    Private Function FncUriage_Data_Get_Main() As Boolean
        ' Wraps the sales fetch so that it has the same True/False shape as the other steps.
        FncUriage_Data_Get_Main = True

        If FncUriage_Get_Go() Then
        Else
            Return False
        End If

    End Function

    '-------------------------------------------------------------------------------
    'main 売上データーget
    '-------------------------------------------------------------------------------
    Private Function FncUriage_Get_Go() As Boolean
        ' Uses the same 70-day window as the purchase fetch and also sets intGroup 1 on the first
        ' basic parameter. Each output row is read for GSYOHN, GDATE and URIALL_KOSU. Returns
        ' False on cancel.
        FncUriage_Get_Go = True

        Dim i As Integer

        With gFrm集計明細
            .subPara_new()
            .gintDataTableNo = 1
            .gintBaraType = C_バラ
            .gblnFrmDisp = True
            .gblnTanaJanFlag = True

            .gblnAllTenpoOnly = True

            '基本
            .gPara基本(1).lngFrom = gintSDate
            .gPara基本(1).lngTo = gintEDate
            .gPara基本(1).blnWhereFlag = True
            .gPara基本(10).intGroup = 0
            .gPara基本(1).intGroup = 1
            '取得   
            .gPara取得(51).blnGetFlag = True
            '明細
            .gPara明細(1).blnGetFlag = True

            .ShowDialog()

            If .gblnCancel = False Then

                For i = 0 To .gudtOutTable_1.Rows.Count - 1
                    subMain_Uriage_Syori(.gudtOutTable_1.Rows(i))
                Next
            Else
                Return False
            End If
        End With

    End Function

    '-------------------------------------------------------------------------------
    'main 売上データー set
    '-------------------------------------------------------------------------------
    Private Sub subMain_Uriage_Syori(ByVal Row As DataRow)

        ' Places one sales row into its gdtbMain group. The product's attributes in gdtbSyohn give
        ' the six-part key, rebuilt as in the fold, and the sale date's day offset from the week
        ' start gives the week. Codes missing from gdtbSyohn are skipped.
        Dim lngSyohn As Long
        Dim decKOSU As Decimal
        Dim dtmSDate, dtmEDate As Date
        Dim intUDate As Integer
        Dim intDateSA As Integer
        Dim intMaker As Integer

        Dim intKey_Color, intKey_size As Integer
        Dim strKey_Color, strKey_size As String
        Dim strKey_HINBAN As String
        With Row
            '商品コード
            lngSyohn = CLng(.Item("GSYOHN"))
            '売上日付
            intUDate = CInt(.Item("GDATE"))
            '売上数
            decKOSU = CDec(.Item("URIALL_KOSU"))

            Dim Keys(0) As Object
            Dim Keys_M(5) As Object
            Dim Rows As DataRow
            Dim Rows_M As DataRow
            Keys(0) = lngSyohn
            Rows = gdtbSyohn.Rows.Find(Keys)
            If Rows Is Nothing Then
            Else


                '日付差 main 2 disp
                dtmSDate = CDate(Format(gintSDate, "0000/00/00"))
                dtmEDate = CDate(Format(intUDate, "0000/00/00"))
                ' A sale nine days after the week start gives offset 9, which
                ' SuBUriage_gdtbMain_Syori adds to URI02.
                intDateSA = dtmEDate.Subtract(dtmSDate).Days
                intMaker = CInt(Rows(gstrSwitchMakerSiire))
                strKey_HINBAN = CStr(Rows("HINBAN"))
                intKey_Color = CInt(Rows("COLONO"))
                intKey_size = CInt(Rows("SIZENO"))

                strKey_Color = CStr(Rows("COLOR"))
                strKey_size = CStr(Rows("SSIZE"))

                If gblnColorType = False Then
                    '無視
                    Keys_M(0) = intMaker
                    Keys_M(1) = strKey_HINBAN
                    Keys_M(2) = 0
                    Keys_M(3) = ""
                    Keys_M(4) = 0
                    Keys_M(5) = ""
                Else
                    Keys_M(0) = intMaker
                    Keys_M(1) = strKey_HINBAN
                    If gintColor_Select = 0 Then
                        Keys_M(2) = intKey_Color
                        Keys_M(3) = ""
                    Else
                        Keys_M(2) = 0
                        Keys_M(3) = strKey_Color
                    End If
                    If gintSize_Select = 0 Then
                        Keys_M(4) = intKey_size
                        Keys_M(5) = ""
                    Else
                        Keys_M(4) = 0
                        Keys_M(5) = strKey_size
                    End If
                End If
                Rows_M = gdtbMain.Rows.Find(Keys_M)
                ' The fold creates a gdtbMain row for every gdtbSyohn product, so this exit covers
                ' only a key that no longer matches.
                If Rows_M Is Nothing Then Exit Sub
                SuBUriage_gdtbMain_Syori(Rows_M, intDateSA, decKOSU)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Subtracts the sale from the remaining quantity and adds it to week offset\7+1. An offset
    ''' outside 0–69 still lowers ZAN but adds to no week, so it does not show in the bar.
    ''' </summary>
    Private Sub SuBUriage_gdtbMain_Syori(ByVal RowM As DataRow, ByVal intDateSA As Integer, ByVal decKOSU As Decimal)

        RowM("ZAN") = CDec(RowM("ZAN")) - decKOSU

        Select Case intDateSA
            Case 0 To 6
                RowM("URI01") = CDec(RowM("URI01")) + decKOSU
            Case 7 To 13
                RowM("URI02") = CDec(RowM("URI02")) + decKOSU
            Case 14 To 20
                RowM("URI03") = CDec(RowM("URI03")) + decKOSU
            Case 21 To 27
                RowM("URI04") = CDec(RowM("URI04")) + decKOSU
            Case 28 To 34
                RowM("URI05") = CDec(RowM("URI05")) + decKOSU
            Case 35 To 41
                RowM("URI06") = CDec(RowM("URI06")) + decKOSU
            Case 42 To 48
                RowM("URI07") = CDec(RowM("URI07")) + decKOSU
            Case 49 To 55
                RowM("URI08") = CDec(RowM("URI08")) + decKOSU
            Case 56 To 62
                RowM("URI09") = CDec(RowM("URI09")) + decKOSU
            Case 63 To 69
                RowM("URI10") = CDec(RowM("URI10")) + decKOSU

        End Select

    End Sub
    '-------------------------------------------------------------------------------
    'main 在庫データー処理
    '-------------------------------------------------------------------------------
    Private Function FncZaiko_Data_Get_Main() As Boolean
        ' Wraps the stock fetch so that it has the same True/False shape as the other steps.
        FncZaiko_Data_Get_Main = True
        If FncZaiko_Get_Go() Then
        Else
            Return False
        End If


    End Function
    '-------------------------------------------------------------------------------
    'main 在庫データー
    '-------------------------------------------------------------------------------
    Private Function FncZaiko_Get_Go() As Boolean
        ' Runs the aggregation dialog for the single day at the week start, with fetch item 41 and
        ' items 1, 8, 10 and 11 switched on. Items 1, 8 and 10 have intTotal41 set to 1 and item
        ' 11 has it set to -1. Each output row's TOT1_KOSU is added to ZKOSU. Returns False on
        ' cancel.
        FncZaiko_Get_Go = True

        Dim intI As Integer
        With gFrm集計明細
            .subPara_new()
            .gintDataTableNo = 1
            .gintBaraType = C_バラ
            .gblnFrmDisp = True
            .gblnTanaJanFlag = True

            .gblnAllTenpoOnly = True

            .gPara基本(1).lngFrom = gintSDate
            .gPara基本(1).lngTo = gintSDate

            .gPara基本(1).blnWhereFlag = True
            .gPara基本(10).intGroup = 0
            '取得  
            '在庫
            .gPara取得(41).blnGetFlag = True
            '売上
            .gPara取得(1).blnGetFlag = True
            .gPara取得(1).intTotal41 = 1
            '仕入
            .gPara取得(8).blnGetFlag = True
            .gPara取得(8).intTotal41 = 1
            '得意先戻り
            .gPara取得(10).blnGetFlag = True
            .gPara取得(10).intTotal41 = 1

            '移動入荷 
            .gPara取得(11).blnGetFlag = True
            .gPara取得(11).intTotal41 = -1

            '明細
            .gPara明細(1).blnGetFlag = True

            .ShowDialog()

            If .gblnCancel = False Then
                For intI = 0 To .gudtOutTable_1.Rows.Count - 1
                    SubSyohn_Zaiko_Syori(.gudtOutTable_1.Rows(intI))

                Next
            Else
                Return False
            End If
        End With

    End Function

    '-------------------------------------------------------------------------------
    'main 在庫データー set
    '-------------------------------------------------------------------------------
    Private Sub SubSyohn_Zaiko_Syori(ByVal Row As DataRow)

        ' Adds one output row's TOT1_KOSU to its product's ZKOSU, found by primary key. Codes
        ' missing from gdtbSyohn are ignored, and repeated rows add up.
        Dim lngSyohn As Long
        Dim decZKOSU As Decimal
        With Row
            '商品コード
            lngSyohn = CLng(.Item("GSYOHN"))
            '自在庫
            decZKOSU = CDec(.Item("TOT1_KOSU"))
            Dim Keys(0) As Object
            Dim Rows As DataRow
            Keys(0) = lngSyohn
            Rows = gdtbSyohn.Rows.Find(Keys)
            If Rows Is Nothing Then
            Else
                Rows("ZKOSU") = CDec(Rows("ZKOSU")) + decZKOSU
            End If
        End With
    End Sub


    'メイン
    '-------------------------------------------------------------------------------
    'main 在庫データー対象データー習得
    '-------------------------------------------------------------------------------
    Private Function FncTaisyou_Get_Main() As Boolean

        ' Loads one row per live product code of the company that has a SITZM row between the
        ' start and end date boxes with JAN above 0, KUBN 1 or 2 and MKUBN 0 or 1. An optional
        ' maker or supplier filter and department filter apply. The weekly window comes from the
        ' first-week box instead, so the two ranges are set independently.
        FncTaisyou_Get_Main = True

        Dim strSQL As String


        Dim intSDate As Integer = Val(Replace(txtDateS.Text, "/", ""))
        Dim intEDate As Integer = Val(Replace(txtDateE.Text, "/", ""))
        ' Val gives 0 for non-numeric text, which passes the filter test below and so adds a
        ' filter on code 0.
        Dim intMaker As Integer = Val(txtMaker.Text)

        strSQL = ""

        strSQL = strSQL + " SELECT "
        strSQL = strSQL + "   NVL(A.CD       ,0  ) AS SYOHN "
        strSQL = strSQL + "  ,MAX(NVL(A.MAKER    ,0  )) AS MAKER "
        strSQL = strSQL + "  ,MAX(NVL(A.BUMON    ,0  )) AS BUMON "
        strSQL = strSQL + "  ,MAX(NVL(A.SIIRE    ,0  )) AS SIIRE "
        strSQL = strSQL + "  ,MAX(NVL(A.HINBAN   ,' ')) AS HINBAN "
        strSQL = strSQL + "  ,MAX(NVL(A.UKIN     ,0  )) AS UKIN "
        strSQL = strSQL + "  ,MAX(NVL(A.TEIKA    ,0  )) AS TEIKA "
        strSQL = strSQL + "  ,MAX(NVL(A.COLONO   ,0  )) AS COLONO "
        strSQL = strSQL + "  ,MAX(NVL(A.SIZENO   ,0  )) AS SIZENO "
        strSQL = strSQL + "  ,MAX(NVL(A.COLOR    ,' ')) AS COLOR "
        strSQL = strSQL + "  ,MAX(NVL(A.SSIZE    ,' ')) AS SSIZE "
        strSQL = strSQL + "  ,MAX(NVL(B.NM       ,' ')) AS NCOLOR "
        strSQL = strSQL + "  ,MAX(NVL(C.NM       ,' ')) AS NSSIZE "
        strSQL = strSQL + " FROM  SYOHN A , SNAME B , SNAME C , "
        strSQL = strSQL + " ( SELECT "
        strSQL = strSQL + "       NVL(V.JAN , 0 ) AS JAN "
        strSQL = strSQL + "   FROM SITZM V "
        strSQL = strSQL + "   WHERE V.KAISYA  = " & gintIni会社
        strSQL = strSQL + "   　AND V.DELDATE = 0 "
        strSQL = strSQL + "     AND V.JAN > 0 "

        strSQL = strSQL + "   　AND V.KUBN  IN ( 1,2 )"
        strSQL = strSQL + "   　AND V.MKUBN IN ( 0,1 )"
        strSQL = strSQL + "   　AND V.S_DATE BETWEEN " & intSDate & " and " & intEDate
        strSQL = strSQL + "   GROUP BY V.JAN ) W "
        strSQL = strSQL + " WHERE A.KAISYA   = " & gintIni会社
        strSQL = strSQL + "   AND A.DELDATE  = 0"
        ' Codes of 999999 or more add no maker or supplier filter.
        If intMaker < 999999 Then

            If gintSwitchMakerSiire = 1 Then
                strSQL = strSQL + "   AND A.SIIRE = " & intMaker
            Else
                strSQL = strSQL + "   AND A.MAKER = " & intMaker
            End If

        End If

        '部門条件を作成
        strSQL = strSQL + FncBUMON_Where_Set()

        ' The (+) outer joins keep products that have no colour name (main 8) or size name (main
        ' 6) in SNAME. The 0 < SUB conditions stop codes of 0 or below from matching any name, and
        ' NVL then gives a single space.
        strSQL = strSQL + " AND A.KAISYA  = B.KAISYA(+) "
        strSQL = strSQL + " AND 8         = B.MAIN(+) "
        strSQL = strSQL + " AND A.COLONO  = B.SUB(+) "
        strSQL = strSQL + " AND 0         < B.SUB(+) "
        strSQL = strSQL + " AND A.KAISYA  = C.KAISYA(+) "
        strSQL = strSQL + " AND 6         = C.MAIN(+) "
        strSQL = strSQL + " AND A.SIZENO  = C.SUB(+) "
        strSQL = strSQL + " AND 0         < C.SUB(+) "

        ' The inner join to W keeps only codes with SITZM activity in the date range. GROUP BY
        ' with MAX gives exactly one row per product code, which the SYOHN primary key of
        ' gdtbSyohn requires.
        strSQL = strSQL + " AND A.CD = W.JAN "

        strSQL = strSQL + " GROUP BY A.CD "


        If FncSQL_Read_Exec_Table(strSQL, gdtbSyohn) Then
        Else
            Return False
        End If

    End Function

    '-------------------------------------------------------------------------------
    'main 部門条件を作成
    '-------------------------------------------------------------------------------
    Private Function FncBUMON_Where_Set() As String
        ' Returns an empty string when no department is selected. Otherwise it returns an IN list
        ' seeded with 99999, so each selected code can be prefixed with a comma: departments 3 and
        ' 12 give " AND A.BUMON IN( 99999 ,3,12)".
        Dim intI As Integer
        FncBUMON_Where_Set = ""
        If gblnBumonWhere = False Then Exit Function
        FncBUMON_Where_Set = " AND A.BUMON IN( 99999 "
        With gFrm部門選択
            For intI = 0 To .mintBumon_Max - 1
                If .mudtBUMON_SET(intI).blnBSEL = True Then
                    FncBUMON_Where_Set = FncBUMON_Where_Set & "," & Format(.mudtBUMON_SET(intI).intCd, "####0")
                End If
            Next
        End With
        FncBUMON_Where_Set = FncBUMON_Where_Set & ")"

    End Function

    'メイン
    '-------------------------------------------------------------------------------
    'main 初期化
    '-------------------------------------------------------------------------------
    Private Sub Sub初期設定()

        ' Clears all three tables and the grid, restores the default maker and dates, hides the
        ' totals and unlocks the inputs. It recomputes the department filter from gFrm部門選択's
        ' current selection, which survives resets. F8 is switched off, F11 on, and focus returns
        ' to the maker box.
        gdtbSyohn.Clear()
        gdtbMain.Clear()
        gdtbDisp.Clear()
        dgvDISP.Visible = False

        txtMaker.Text = "999999"
        lblMakerNM.Text = FncMakerNM_Get(999999)
        subDate_Get()

        lblH.Visible = False
        lblHinban.Visible = False
        lblZ.Visible = False
        lblZAN.Visible = False
        txtMaker.Enabled = True
        txtDateS.Enabled = True
        txtDateE.Enabled = True
        txtDate.Enabled = True
        chkColor.Enabled = True
        btn部門選択.Enabled = True

        gblnBumonWhere = False
        Dim i As Integer
        Dim strName As String
        With gFrm部門選択
            strName = ""
            For i = 0 To .mintBumon_Max - 1
                If .mudtBUMON_SET(i).blnBSEL = True Then
                    strName = strName & .mudtBUMON_SET(i).strBNM.Trim & ","
                    gblnBumonWhere = True
                End If
            Next
        End With
        ' Names are joined with a trailing comma, such as "A,B,". With nothing selected the label
        ' shows 全選択 and no department condition is added to the SQL.
        lblBumonNM.Text = strName
        If gblnBumonWhere = False Then
            lblBumonNM.Text = "全選択"
        End If

        CntFP.mcntFPintF_FUNC(8) = False
        CntFP.mcntFPintF_FUNC(11) = True
        CntFP.cntsubFP_Disp(1)

        txtMaker.Focus()
        txtMaker.SelectAll()

    End Sub


    ''' <summary>
    ''' Opens the department picker for groups and departments 0 to 99999. On OK it recounts the
    ''' selection and updates both the filter flag and the label. On cancel the previous filter
    ''' stays.
    ''' </summary>
    Private Sub btn部門選択_Click(sender As Object, e As EventArgs) Handles btn部門選択.Click
        Dim i, intBum As Integer
        Dim strNo, strName As String
        With gFrm部門選択
            .gobjcommDB = gobjCommDB
            .mintGroup_S = 0
            .mintGroup_E = 99999
            .mintBumon_S = 0
            .mintBumon_E = 99999

            .mint部門選択 = 10

            .mstr名称 = "部門"
            .ShowDialog()
            If .mblnOutFlag Then
                strNo = ""
                strName = ""
                intBum = 0
                For i = 0 To .mintBumon_Max - 1
                    If .mudtBUMON_SET(i).blnBSEL = True Then
                        intBum = intBum + 1
                        strNo = strNo & Format(.mudtBUMON_SET(i).intCd, "####0") & ","
                        strName = strName & .mudtBUMON_SET(i).strBNM.Trim & ","
                    End If
                Next
                gblnBumonWhere = intBum > 0
                lblBumonNM.Text = strName
                If gblnBumonWhere = False Then
                    lblBumonNM.Text = "全選択"
                End If
            End If
        End With

    End Sub

    Private Sub subCalender_Syori(ByVal intTAG As Integer)
        Dim frmMCal As New FrmMCalendar.mFrmMCalendar
        Dim txtBox As TextBox

        '年月日指定
        'クリックしたテキストボックスの左やや下に表示します。

        With frmMCal
            ' Setting 1 to 7 maps Sunday to Saturday onto the calendar's first weekday. Any other
            ' value leaves the calendar's own default.
            Select Case gintIni週開始曜日
                Case 1
                    .mclMCalender1.FirstDayOfWeek = System.Windows.Forms.Day.Sunday
                Case 2
                    .mclMCalender1.FirstDayOfWeek = System.Windows.Forms.Day.Monday
                Case 3
                    .mclMCalender1.FirstDayOfWeek = System.Windows.Forms.Day.Tuesday
                Case 4
                    .mclMCalender1.FirstDayOfWeek = System.Windows.Forms.Day.Wednesday
                Case 5
                    .mclMCalender1.FirstDayOfWeek = System.Windows.Forms.Day.Thursday
                Case 6
                    .mclMCalender1.FirstDayOfWeek = System.Windows.Forms.Day.Friday
                Case 7
                    .mclMCalender1.FirstDayOfWeek = System.Windows.Forms.Day.Saturday
            End Select
            txtBox = Nothing
            Select Case intTAG
                Case 1
                    txtBox = txtDateS
                    ' The calendar opens on the box's date when it forms a valid date, and on the
                    ' program start date otherwise.
                    If IsDate(Format(Val(Replace(txtDateS.Text, "/", "")), "0000/00/00")) Then
                        .mclMCalender1.SelectionEnd = CDate(Format(Val(Replace(txtDateS.Text, "/", "")), "0000/00/00"))
                    Else
                        .mclMCalender1.SelectionEnd = CDate(Format(gintSTART_Date, "0000/00/00"))
                    End If
                    .Text = "年月日選択"
                Case 2
                    txtBox = txtDateE
                    If IsDate(Format(Val(Replace(txtDateE.Text, "/", "")), "0000/00/00")) Then
                        .mclMCalender1.SelectionEnd = CDate(Format(Val(Replace(txtDateE.Text, "/", "")), "0000/00/00"))
                    Else
                        .mclMCalender1.SelectionEnd = CDate(Format(gintSTART_Date, "0000/00/00"))
                    End If

                    .Text = "年月日選択"
                Case 3
                    txtBox = txtDate
                    If IsDate(Format(Val(Replace(txtDate.Text, "/", "")), "0000/00/00")) Then
                        .mclMCalender1.SelectionEnd = CDate(Format(Val(Replace(txtDate.Text, "/", "")), "0000/00/00"))
                    Else
                        .mclMCalender1.SelectionEnd = CDate(Format(gintSTART_Date, "0000/00/00"))
                    End If

                    .Text = "年月日選択"
            End Select

            If Not txtBox Is Nothing Then
                ' The calendar opens just below the left edge of the box it serves.
                .Location = txtBox.PointToScreen(New Point(0, txtBox.Height))
            End If

            .ShowDialog()

            If frmMCal.mblnOutFlag Then
                mclMCalender_Get(frmMCal.mdtmOutDate, intTAG)
            Else
                ' On cancel, focus moves forward and then back, which normally returns it to the
                ' same box. The round trip fires Leave, so cancelling on the start date still
                ' copies it into the first-week box.
                Select Case intTAG
                    Case 1
                        SelectNextControl(txtDateS, True, True, True, True)
                        SelectNextControl(Me.ActiveControl, False, True, True, True)
                    Case 2
                        SelectNextControl(txtDateE, True, True, True, True)
                        SelectNextControl(Me.ActiveControl, False, True, True, True)
                    Case 3
                        SelectNextControl(txtDate, True, True, True, True)
                        SelectNextControl(Me.ActiveControl, False, True, True, True)
                End Select


            End If
        End With
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Writes the chosen date as yyyy/MM/dd and moves focus on. For the start date box, leaving it
    ''' also copies the date into the first-week box.
    ''' </summary>
    Private Sub mclMCalender_Get(ByVal dtmOutdate As Date, ByVal intTAG As Integer)
        Select Case intTAG
            Case 1
                txtDateS.Text = Format(dtmOutdate, "yyyy/MM/dd")
                SelectNextControl(txtDateS, True, True, True, True)

            Case 2
                txtDateE.Text = Format(dtmOutdate, "yyyy/MM/dd")
                SelectNextControl(txtDateE, True, True, True, True)

            Case 3
                txtDate.Text = Format(dtmOutdate, "yyyy/MM/dd")
                SelectNextControl(txtDate, True, True, True, True)
        End Select

    End Sub


    '-------------------------------------------------------------------------------
    '   GridSyohn 日付
    '-------------------------------------------------------------------------------
    Private Sub subSyohnDataTable_Set()
        ' The SYOHN primary key lets the stock, purchase and sales handlers Find a product by
        ' code. Column names match the SQL aliases so that Load fills them by name. SKOSU and
        ' ZKOSU are not in the query; they start at 0 and are filled by the aggregation passes.
        gdtbSyohn.Clear()
        '項目は必要なほど増やしてください。  -----------------------------------
        'プライマリーキー
        Dim aryKeys(0) As DataColumn
        aryKeys(0) = gdtbSyohn.Columns.Add("SYOHN", GetType(Long))
        gdtbSyohn.Columns("SYOHN").DefaultValue = 0
        gdtbSyohn.PrimaryKey = aryKeys

        gdtbSyohn.Columns.Add("MAKER", GetType(Integer))
        gdtbSyohn.Columns("MAKER").DefaultValue = 0
        gdtbSyohn.Columns.Add("BUMON", GetType(Integer))
        gdtbSyohn.Columns("BUMON").DefaultValue = 0
        gdtbSyohn.Columns.Add("SIIRE", GetType(Integer))
        gdtbSyohn.Columns("SIIRE").DefaultValue = 0
        gdtbSyohn.Columns.Add("HINBAN", GetType(String))
        gdtbSyohn.Columns("HINBAN").DefaultValue = ""
        gdtbSyohn.Columns.Add("UKIN", GetType(Decimal))
        gdtbSyohn.Columns("UKIN").DefaultValue = 0
        gdtbSyohn.Columns.Add("TEIKA", GetType(Decimal))
        gdtbSyohn.Columns("TEIKA").DefaultValue = 0

        gdtbSyohn.Columns.Add("COLONO", GetType(Integer))
        gdtbSyohn.Columns("COLONO").DefaultValue = 0
        gdtbSyohn.Columns.Add("SIZENO", GetType(Integer))
        gdtbSyohn.Columns("SIZENO").DefaultValue = 0
        gdtbSyohn.Columns.Add("COLOR", GetType(String))
        gdtbSyohn.Columns("COLOR").DefaultValue = ""
        gdtbSyohn.Columns.Add("SSIZE", GetType(String))
        gdtbSyohn.Columns("SSIZE").DefaultValue = 0
        gdtbSyohn.Columns.Add("NCOLOR", GetType(String))
        gdtbSyohn.Columns("NCOLOR").DefaultValue = ""
        gdtbSyohn.Columns.Add("NSSIZE", GetType(String))
        gdtbSyohn.Columns("NSSIZE").DefaultValue = 0
        gdtbSyohn.Columns.Add("SKOSU", GetType(Decimal))
        gdtbSyohn.Columns("SKOSU").DefaultValue = 0
        gdtbSyohn.Columns.Add("ZKOSU", GetType(Decimal))
        gdtbSyohn.Columns("ZKOSU").DefaultValue = 0

    End Sub

    '-------------------------------------------------------------------------------
    '   gridMain 年月日
    '-------------------------------------------------------------------------------
    Private Sub subMainDataTable_Set()
        gdtbMain.Clear()
        '項目は必要なほど増やしてください。  -----------------------------------
        'プライマリーキー
        Dim intNo As Integer
        Dim aryKeys(5) As DataColumn
        ' The six key columns, in this order, must match the key arrays built in the fold and in
        ' the sales pass.
        aryKeys(0) = gdtbMain.Columns.Add("KEY", GetType(Integer))
        gdtbMain.Columns("KEY").DefaultValue = 0
        aryKeys(1) = gdtbMain.Columns.Add("HINBAN", GetType(String))
        gdtbMain.Columns("HINBAN").DefaultValue = ""

        aryKeys(2) = gdtbMain.Columns.Add("COLONO", GetType(Integer))
        gdtbMain.Columns("COLONO").DefaultValue = 0
        aryKeys(3) = gdtbMain.Columns.Add("COLOR", GetType(String))
        gdtbMain.Columns("COLOR").DefaultValue = ""

        aryKeys(4) = gdtbMain.Columns.Add("SIZENO", GetType(Integer))
        gdtbMain.Columns("SIZENO").DefaultValue = 0
        aryKeys(5) = gdtbMain.Columns.Add("SSIZE", GetType(String))
        gdtbMain.Columns("SSIZE").DefaultValue = ""

        gdtbMain.PrimaryKey = aryKeys


        gdtbMain.PrimaryKey = aryKeys
        gdtbMain.Columns.Add("NCOLOR", GetType(String))
        gdtbMain.Columns("NCOLOR").DefaultValue = ""
        gdtbMain.Columns.Add("NSSIZE", GetType(String))
        gdtbMain.Columns("NSSIZE").DefaultValue = 0
        gdtbMain.Columns.Add("ZAIKO", GetType(Decimal))
        gdtbMain.Columns("ZAIKO").DefaultValue = 0
        ' Format "00" names the weekly columns URI01 to URI10, the names that SuBUriage_Date_Set
        ' and SuBUriage_gdtbMain_Syori build.
        For intNo = 1 To 10
            Dim strYobi As String = "URI" & Format(intNo, "00")
            gdtbMain.Columns.Add(strYobi, GetType(Decimal))
            gdtbMain.Columns(strYobi).DefaultValue = 0
        Next
        gdtbMain.Columns.Add("ZAN", GetType(Decimal))
        gdtbMain.Columns("ZAN").DefaultValue = 0


    End Sub
    '-------------------------------------------------------------------------------
    '   gridDisp
    '-------------------------------------------------------------------------------
    Private Sub subDispDataTable_Set()
        '項目は必要なほど増やしてください。  -----------------------------------
        'プライマリーキー
        gdtbDisp.Clear()
        ' Uses the same six-column key as gdtbMain, so a key array read from a gdtbMain row finds
        ' its gdtbDisp row.
        Dim aryKeys(5) As DataColumn
        aryKeys(0) = gdtbDisp.Columns.Add("KEY", GetType(Integer))
        gdtbDisp.Columns("KEY").DefaultValue = 0
        aryKeys(1) = gdtbDisp.Columns.Add("HINBAN", GetType(String))
        gdtbDisp.Columns("HINBAN").DefaultValue = ""
        aryKeys(2) = gdtbDisp.Columns.Add("COLONO", GetType(Integer))
        gdtbDisp.Columns("COLONO").DefaultValue = 0
        aryKeys(3) = gdtbDisp.Columns.Add("COLOR", GetType(String))
        gdtbDisp.Columns("COLOR").DefaultValue = ""
        aryKeys(4) = gdtbDisp.Columns.Add("SIZENO", GetType(Integer))
        gdtbDisp.Columns("SIZENO").DefaultValue = 0
        aryKeys(5) = gdtbDisp.Columns.Add("SSIZE", GetType(String))
        gdtbDisp.Columns("SSIZE").DefaultValue = ""
        gdtbDisp.PrimaryKey = aryKeys


        gdtbDisp.Columns.Add("NCOLOR", GetType(String))
        gdtbDisp.Columns("NCOLOR").DefaultValue = ""
        gdtbDisp.Columns.Add("NSSIZE", GetType(String))
        gdtbDisp.Columns("NSSIZE").DefaultValue = ""
        gdtbDisp.Columns.Add("ZAIKO", GetType(Decimal))
        gdtbDisp.Columns("ZAIKO").DefaultValue = 0
        ' DATA must default to an empty string, because SuBUriage_Date_Set builds it by appending
        ' 100 characters.
        gdtbDisp.Columns.Add("DATA", GetType(String))
        gdtbDisp.Columns("DATA").DefaultValue = ""
        gdtbDisp.Columns.Add("SYOUKA", GetType(Decimal))
        gdtbDisp.Columns("SYOUKA").DefaultValue = 0

        gdtbDisp.Columns.Add("ZAN", GetType(Decimal))
        gdtbDisp.Columns("ZAN").DefaultValue = 0

        gdtbDisp.Columns.Add("TEIKA", GetType(Decimal))
        gdtbDisp.Columns("TEIKA").DefaultValue = 0

        gdtbDisp.Columns.Add("UKIN", GetType(Decimal))
        gdtbDisp.Columns("UKIN").DefaultValue = 0

        gdtbDisp.Columns.Add("MAKER", GetType(Integer))
        gdtbDisp.Columns("MAKER").DefaultValue = 0

        gdtbDisp.Columns.Add("BUMON", GetType(Integer))
        gdtbDisp.Columns("BUMON").DefaultValue = 0

        gdtbDisp.Columns.Add("SIIRE", GetType(Integer))
        gdtbDisp.Columns("SIIRE").DefaultValue = 0
    End Sub

End Class
