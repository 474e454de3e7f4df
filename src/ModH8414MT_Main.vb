' Holds the process-wide state of the H8414MT program: shared helper objects and forms, one Oracle
' connection, the DataTables for master and result rows, the settings kept in the gstrIni/gintIni
' fields, and the numeric codes for function keys, search panels, options and report headers.
' Every member is Public in a Module, so all forms and classes share one copy of each.
' FncSNAME_NM_GET is the only routine. It reads gintIni会社, so that value must be loaded before it
' is called.
Imports Oracle.DataAccess.Client

Module ModH8414MT_Main
    ''' <summary>
    ''' gstrName and gstrPGMID are fixed here, while gstrVER starts empty and stays so until other
    ''' code assigns it.
    ''' </summary>
    Public gstrName As String = "WELVOLOR_MATE"
    Public gstrVER As String = ""
    Public gstrPGMID As String = "H8414MT"

    '共通関数系
    Public gobjCommDB As New clsCommDB.mclsCommDB
    '共有クラス
    Public gobjTenpo As New clsTENPO.mclsTENPO
    ''' <summary>
    ''' Each New initializer runs once, when the module is first touched, so these objects and the
    ''' forms below exist before any caller uses them and live for the whole process.
    ''' </summary>
    Public gobjSystm As New clsSYSTM.mclsSYSTM
    Public gobjTanto As New clsTANTO.mclsTANTO
    Public gobjSyohn As New clsSYOHN.mclsSYOHN
    Public gobjSyohn配列 As New clsSYOHN配列.mclsSYOHN配列
    Public gobjSname As New clsSNAME.mclsSNAME
    Public gobjMaker As New clsMAKER.mclsMAKER
    Public gobjSiire As New clsSIIRE.mclsSIIRE
    Public gFrmMs_Get As New frmMASTER_GET.mfrmMASTER_GET
    Public gobj画面 As New cls画面.mcls画面
    Public gobjＪＡＮ As New cls共通.mClsＪＡＮ管理
    Public gobj日付管理 As New cls共通.mCls日付管理
    Public gFrm集計明細 As New Frm集計明細.mFrm集計明細
    Public gFrm部門選択 As New Frm部門選択.mFrm部門選択
    Public gFrmH8410MT As New H8410MT.frmH8410MT
    ''' <summary>
    ''' Paired with the background colors below. Each background keeps its foreground's 255 channels
    ''' and lifts the lower ones toward white, e.g. display 40,255,40 becomes 190,255,190.
    ''' </summary>
    Public gcolF表示 As Color = Color.FromArgb(40, 255, 40)        '表示
    Public gcolF即印字 As Color = Color.FromArgb(255, 130, 0)      '即印刷
    Public gcolFＰＤＦ As Color = Color.FromArgb(255, 0, 130)       'PDF
    Public gcolFＣＳＶ As Color = Color.FromArgb(0, 130, 255)              'CSV
    '↓背景色
    Public gcolB表示 As Color = Color.FromArgb(190, 255, 190)      '表示()
    Public gcolB即印字 As Color = Color.FromArgb(255, 255, 190)    '即印刷
    Public gcolBＰＤＦ As Color = Color.FromArgb(255, 190, 255)     'PDF
    Public gcolBＣＳＶ As Color = Color.FromArgb(190, 255, 255)           'CSV


    ''' <summary>
    ''' Created without a connection string, so ConnectionString must be set before Open. Every
    ''' caller works on this same connection object.
    ''' </summary>
    Public mcnnMate As New Oracle.DataAccess.Client.OracleConnection '(Oracle専用接続)

    '**********************************************************
    ' 宣言：フォーム生成(cntFkeyPanel)
    '**********************************************************
    Public gcntFP As New cntFkeyPanel.cntFkeyPanel                  ' Fキーパネル

    '**********************************************************
    ' 宣言：親画面呼び出し判断(添字のFormに戻す為)
    '**********************************************************
    Public gintH8414MTFlag As Integer = 0

    '**********************************************************
    ' 宣言：取得データ一覧(MDI)
    '**********************************************************
    Public gdtbSyohn As New DataTable              '商品マスター
    ''' <summary>
    ''' These tables start empty with no columns; columns appear only when code fills them. Because
    ''' they are shared, refilling one changes what every form sees.
    ''' </summary>
    Public gdtbMain As New DataTable              '条件別明細データ
    Public gdtbDisp As New DataTable              '表示用
    Public gdtbTenpo As New DataTable              '店舗マスター(店舗マスター用)
    Public gdtbTenpoS As New DataTable              '店舗マスター(店舗選択用)
    Public gdtbDbnri As New DataTable              '分類マスター
    Public gdtbBunri As New DataTable              '分類マスター
    Public gdtbBumon As New DataTable              '部門マスター
    Public gdtbSiire As New DataTable              '仕入先マスター
    Public gdtbMaker As New DataTable              'メーカーマスター
    Public gdtbTanto As New DataTable              '担当者マスター
    Public gdtbKmf As New DataTable              '季節マスター
    Public gdtbClass As New DataTable              'クラスマスター


    ''' <summary>
    ''' Upper bound 4 gives five elements, indexes 0 to 4, enough for C_ヘッダー1 to C_ヘッダー4 as direct
    ''' indexes. Each element's strings start as Nothing.
    ''' </summary>
    Public gudt帳票ヘッダー項目Data(4) As 帳票ヘッダー項目
    ''' <summary>
    ''' Upper bound 75 gives 76 slots, all Nothing until TextBox references are stored.
    ''' </summary>
    Public gtxtKOSU(75) As TextBox
    Public Structure 帳票ヘッダー項目
        Public mstrHeaderNm1 As String
        Public mstrHeaderNm2 As String
        Public mstrHeaderNm3 As String
        Public mstrHeaderNm4 As String
        Public mstrHeaderNm5 As String
        Public mstrHeaderNm6 As String
        Public mstrHeaderNm7 As String
        Public mstrHeaderNm8 As String
        Public mstrHeaderNm9 As String
        Public mstrHeaderNm10 As String
        Public mstrHeaderNm11 As String
        Public mstrHeaderNm12 As String
        Public mstrHeaderNm13 As String
        Public mstrHeaderNm14 As String
        Public mstrHeaderNm15 As String
        Public mstrHeaderNm16 As String
        Public mstrHeaderNm17 As String
        Public mstrHeaderNm18 As String
        Public mstrHeaderNm19 As String
        Public mstrHeaderNm20 As String
        Public mstrHeaderNm21 As String
        Public mstrHeaderNm22 As String
        Public mstrHeaderNm23 As String
        Public mstrHeaderNm24 As String
        Public mstrHeaderNm25 As String
        Public mstrHeaderNm26 As String
        Public mstrHeaderNm27 As String
        Public mstrHeaderNm28 As String
        Public mstrHeaderNm29 As String
        Public mstrHeaderNm30 As String
    End Structure
    '**********************************************************
    ' 宣言：
    '**********************************************************
    Public gintIni会社 As Integer
    ''' <summary>
    ''' No initializers, so numbers start at 0, strings at Nothing and gblnIni実行chk at False until
    ''' the settings are loaded.
    ''' </summary>
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintIni複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日 As Integer
    Public gintIniTotalPage As Integer
    Public gstrAPL_PATH As String
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    Public gint期首 As Integer
    Public gint締日 As Integer
    Public gintIDDENGYO As Integer

    Public gintPrintType As Integer
    Public gHeaderTitle As String
    Public gintRbnFlag As Integer
    Public gstrPrinterNm As String
    Public gHandle As IntPtr
    Public gintRbn1_Type As Integer
    Public gintRbn2_Type As Integer
    Public gintRbn3_Type As Integer


    '得意先コード(請求書出力判定用)
    Public Structure Data
        Public decUri As Decimal
        Public decUriT As Decimal
    End Structure

    ''' <summary>
    ''' SyohnD is a single shared value-type instance. Reading it into a local makes a copy, so
    ''' changes to the copy do not reach SyohnD.
    ''' </summary>
    Public SyohnD As SyohnData
    Public Structure SyohnData
        Public intSirTax As Integer
        Public StrHinban As String
        Public intColoNo As Integer
        Public intKisetu As Integer
        Public strCOLOR As String
        Public intColor_N As Integer
    End Structure

    '**********************************************************
    ' 宣言：
    '**********************************************************
    Public gintItemRow As Integer                                   '伝票明細最大行数(4000件は最大のデータ数)
    Public gintMaxRow As Integer
    Public gintReadMaxRow As Integer
    Public gintMode As Integer
    Public gintJanHead As Integer
    Public gintSDate As Integer
    Public gintEDate As Integer

    ''' <summary>
    ''' Function key codes are not contiguous and overlap the search panel codes below, e.g. 13 is
    ''' both C_F担当 and C_委託. Compare a value only against its own group.
    ''' </summary>
    Public Const C_F終了 As Integer = 1
    Public Const C_F中止 As Integer = 3
    Public Const C_F印刷 As Integer = 5
    Public Const C_F即印刷 As Integer = 6
    Public Const C_FＰＤＦ As Integer = 7
    Public Const C_FＣＳＶ As Integer = 8
    Public Const C_F実行 As Integer = 12
    Public Const C_F担当 As Integer = 13
    Public Const C_F設定 As Integer = 17

    '検索パネルタイプ
    Public Const C_店舗 As Integer = 1
    Public Const C_年月 As Integer = 2
    Public Const C_日付 As Integer = 3
    Public Const C_大分 As Integer = 4
    Public Const C_分類 As Integer = 5
    Public Const C_部門 As Integer = 6
    Public Const C_仕入先 As Integer = 7
    Public Const C_メーカー As Integer = 8
    Public Const C_商品 As Integer = 9
    Public Const C_得意先 As Integer = 10
    Public Const C_担当者 As Integer = 11
    ''' <summary>
    ''' C_担当者変更 lies outside the 1 to 23 run of panel codes, so a range check over 1 to 23 would
    ''' miss it.
    ''' </summary>
    Public Const C_担当者変更 As Integer = 91
    Public Const C_クラス As Integer = 12
    Public Const C_委託 As Integer = 13
    Public Const C_レポート As Integer = 14
    Public Const C_レジ As Integer = 15
    Public Const C_品番 As Integer = 16
    Public Const C_カラー As Integer = 17
    Public Const C_サイズ As Integer = 18
    Public Const C_季節 As Integer = 19
    Public Const C_年月日 As Integer = 20
    Public Const C_年月日２ As Integer = 21
    Public Const C_年月日３ As Integer = 22
    Public Const C_年月日４ As Integer = 23

    '検索パネルチェックタイプ
    Public Const C_チェック1 As Integer = 1
    Public Const C_チェック2 As Integer = 2

    '検索パネルラジオタイプ
    Public Const C_ラジオ1 As Integer = 1
    Public Const C_ラジオ2 As Integer = 2

    '帳票ヘッダーフラグ用定数
    Public Const C_ヘッダー1 As Integer = 1
    Public Const C_ヘッダー2 As Integer = 2
    Public Const C_ヘッダー3 As Integer = 3
    Public Const C_ヘッダー4 As Integer = 4

    '表示用ラジオ
    Public Const C_基本 As Integer = 0
    ''' <summary>
    ''' C_基本 is 0, the default of an unset Integer, so gintRbnFlag and the gintRbn types read as
    ''' C_基本 until assigned.
    ''' </summary>
    Public Const C_バラ As Integer = 1

    Public mblnFromTo As Boolean                       '範囲指定(F2)
    Public gblnColorType As Boolean                           'カラータイプフラグ(TRUE=>旧/FALSE=>新)
    Public gstrBUMON As String
    Public gintColor_Select As Integer
    Public gintSize_Select As Integer
    Public gblnBumonWhere As Boolean = False                      '部門棚に商品がある場合TRUE
    Public gstrImageUrl As String
    '上代を取得するための、マスター切り分け
    Public gintSwitchMakerSiire As Integer
    Public gstrSwitchMakerSiire As String

    ''' <summary>
    ''' Looks up one name through the shared gobjSname. It clears the buffer, puts the company from
    ''' gintIni会社 and the given main and sub keys into slot 0 of mudtSNAME, and calls fncその他名_get.
    ''' On True it returns slot 0's name; otherwise it returns an empty string, so a miss looks the
    ''' same as a stored blank name. Each call overwrites slot 0 of the shared object, so calls must
    ''' not overlap across threads.
    ''' </summary>
    Public Function FncSNAME_NM_GET(intMain As Integer, intSub As Integer) As String
        Dim strSNAME_NM As String = ""
        With gobjSname
            Call .subその他名_Clear_All()                                  '名称編集変数初期化
            .mudtSNAME(0).mintKAISYA = gintIni会社              '会社(入力項目)
            .mudtSNAME(0).mintMAIN = intMain           '名称MAIN(入力項目) 
            .mudtSNAME(0).mlngSUB = intSub               '名称SUB(入力項目) 
            If .fncその他名_get = True Then                              '条件と一致    "00"は全部の抽出をしておくこと
                strSNAME_NM = .mudtSNAME(0).mstrNM
            End If
        End With
        ' Returning the local copy keeps the result intact when the next call overwrites slot 0.
        Return strSNAME_NM
    End Function
End Module
