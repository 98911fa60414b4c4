' Shared constants for the whole program, kept in one Friend module: buffer lengths for the
' send/receive header and data part, message-box style values, result and node-class enumerations,
' mode and log flags, and the Japanese texts shown to the user. Each user message appears twice: a
' MSG_ string holds the text and a CODE_ integer identifies it, paired by the same suffix, so
' adding a message means adding both. The CMD_S and CMD_R strings are request and response command
' codes, and the CMD_NAME strings are their display names, again paired by suffix. Every member is
' a compile-time constant or enum value, so the module holds no state and runs no code.
Option Strict On
Option Explicit On

''' <summary>
''' Friend limits these constants to this assembly, and because this is a Module, callers can write
''' a name such as GC_DATA_LEN without qualifying it with mdlConst.
''' </summary>
Friend Module mdlConst

#Region "共有定数宣言"
    'モジュール名
    Private Const cModuleName As String = "mdlConst"

    'バッファ長
    Public Const GC_HEADER_LEN As Integer = 64          '送受信ﾍｯﾀﾞ長
    ''' <summary>
    ''' A buffer holding one header and one data part of maximum length needs 64 + 1024 = 1088
    ''' bytes; the 1 to 1024 size range stated in MSG_E6103 equals this data length, and MSG_E6104's
    ''' 512 is half of it.
    ''' </summary>
    Public Const GC_DATA_LEN As Integer = 1024          '送受信ﾃﾞｰﾀ部長

    'MsgBoxアイコン定数
    Public Const BID_INFOMATION As Integer = &H40         '　情報ｱｲｺﾝ
    ''' <summary>
    ''' These are the MsgBoxStyle numbers stored as Integer, so under Option Strict a caller passing
    ''' one to MsgBox needs an explicit conversion to MsgBoxStyle.
    ''' </summary>
    Public Const BID_EXCLAMATION As Integer = &H30         '　!マークアイコン　
    Public Const BID_CRITICAL As Integer = &H10         'x印アイコン 
    ''' <summary>
    ''' &amp;H114 is &amp;H10 (critical icon) plus &amp;H4 (YesNo) plus &amp;H100 (DefaultButton2),
    ''' so the box shows Yes and No with No preselected; &amp;H124 below is the same button setup
    ''' with &amp;H20, the question icon, in place of &amp;H10.
    ''' </summary>
    Public Const BID_CRITICAL_YESNO As Integer = &H114        'x印アイコン 
    Public Const BID_QUESTION_YESNO As Integer = &H124        '？印アイコン 

    ''' <summary>
    ''' Result kinds run 1 to 4, with the timeout kind set apart at 999, so zero is not a member; a
    ''' variable of this type left at its default value 0 matches none of the named kinds.
    ''' </summary>
    Public Enum E_FLN_SETUP
        SYSTEM_ERROR = 1            'システムエラー
        PARAM_ERROR = 2             'パラメータエラー
        SEND_ERROR = 3
        RECV_ERROR = 4
        TIMEOUT_ERROR = 999

    End Enum

    ''' <summary>
    ''' Node class codes 3 to 7; the GC_NCNAME03 to GC_NCNAME07 texts further down carry the same
    ''' numbers as suffixes, and GC_NCNAME_OTHER is the text for a code outside this set.
    ''' </summary>
    Public Enum E_NODE_CLASSCD
        CLASS_03 = 3
        CLASS_04 = 4
        CLASS_05 = 5
        CLASS_06 = 6
        CLASS_07 = 7
    End Enum


    'ソケット区分
    Public Const GC_UDP_CODE As Integer = 0
    ''' <summary>
    ''' Socket kinds are plain integers rather than an enum, so any Integer can be stored where one
    ''' is expected; only 0 and 1 have a name.
    ''' </summary>
    Public Const GC_TCP_CODE As Integer = 1
    'ログ名
    Public Const GC_LOGNAME As String = "SysLog"
    ''' <summary>
    ''' Log entry kinds for the log named by GC_LOGNAME: operation is 1, error is 2 and information
    ''' is 3, and 0 has no name.
    ''' </summary>
    Public Const GC_KBN_OPE As Integer = 1
    Public Const GC_KBN_ERR As Integer = 2
    Public Const GC_KBN_INFO As Integer = 3

    'リストボックス用メッセージ
    Public Const GC_LB_SEARCHSTATE As String = "※※※　ノード検索中　※※※"
    ''' <summary>
    ''' This label ends in a full-width colon, so a value appended directly after it reads as the
    ''' progress figure.
    ''' </summary>
    Public Const GC_LB_SHINCHOKU As String = "進捗："

    'InputBoxファイル読込み成否区分
    Public Const GC_INPUT_0 As Integer = 0
    Public Const GC_INPUT_1 As Integer = 1

    '共通領域１
    Public Const GC_MEMFILED_1 As Integer = 1
    '共通領域２   
    Public Const GC_MEMFILED_2 As Integer = 2

    'ノードチェックリストボックス用メッセージ
    Public Const GC_LB_NODECHECK_MNU As String = "※※※　現在手動測定中　※※※"
    ''' <summary>
    ''' One banner per measurement mode, paired by the MNU and AUTO suffixes with
    ''' GC_MD_NODECHECK_MNU and GC_MD_NODECHECK_AUTO below.
    ''' </summary>
    Public Const GC_LB_NODECHECK_AUTO As String = "※※※　現在自動測定中　※※※"
    Public Const GC_LB_CSDATE As String = "測定開始日時　："
    Public Const GC_LB_NOWCHECKCOUNT As String = "現在の測定回数："
    ''' <summary>
    ''' All three captions put the access key on S with (&amp;S), so whichever caption a button
    ''' currently shows, Alt+S reaches it; the ampersand itself is not drawn on the button.
    ''' </summary>
    Public Const GC_BTN_CHECKSTART As String = "測定開始(&S)"
    Public Const GC_BTN_CHECKSTOP As String = "測定中止(&S)"
    Public Const GC_BTN_CHECKEND As String = "測定終了(&S)"

    '測定モード区分
    Public Const GC_MD_NODECHECK_MNU As Integer = 0
    ''' <summary>
    ''' Manual mode is 0 and automatic mode is 1. MSG_E3001 asks for a cycle and a count only for
    ''' automatic measurement, and MSG_E3101 and MSG_E3102 bound them to 1 to 999 and 1 to 100.
    ''' </summary>
    Public Const GC_MD_NODECHECK_AUTO As Integer = 1

    'アドレスチェックモード区分
    Public Const GC_MD_ADCHK_OUT As Integer = 0     'アドレスチェックしない
    Public Const GC_MD_ADCHK_IN As Integer = 1     'アドレスチェックする

    'バージョン情報メッセージ
    Public Const GC_VERSION_COPYRIGHT As String = "本ソフトウェアは、競輪の補助金を受けて製作しました。"

    'ソートのために使用
    Public Const GC_CD_NOFILE As Integer = 998

    'ノードタイプ名
    Public Const GC_NCNAME03 As String = "ｺﾝﾄﾛｰﾗ+任意ﾏｽﾀ"
    ''' <summary>
    ''' Matched to E_NODE_CLASSCD by the two-digit suffix, so class code 5 takes GC_NCNAME05.
    ''' </summary>
    Public Const GC_NCNAME04 As String = "任意ﾏｽﾀ"
    Public Const GC_NCNAME05 As String = "固定ﾏｽﾀ"
    Public Const GC_NCNAME06 As String = "任意ｽﾚｰﾌﾞ"
    Public Const GC_NCNAME07 As String = "固定ｽﾚｰﾌﾞ"
    Public Const GC_NCNAME_OTHER As String = "その他"

    '共有サーバーの応答結果
    Public Const GC_RECH_OK As Integer = &H0
    ''' <summary>
    ''' Results are written in hex: &amp;H0 is the OK value, and &amp;HB, &amp;HC, &amp;HD and
    ''' &amp;H13, that is 11, 12, 13 and 19, are the failure values named NG, NG2, NG3 and NG9.
    ''' </summary>
    Public Const GC_RECH_NG As Integer = &HB
    Public Const GC_RECH_NG2 As Integer = &HC
    Public Const GC_RECH_NG3 As Integer = &HD
    Public Const GC_RECH_NG9 As Integer = &H13

#End Region

#Region "メッセージ"
    ''' <summary>
    ''' Prefix labels that end in No., so a number written directly after either one reads as the
    ''' slave or node identifier.
    ''' </summary>
    Public Const MSG_SLAVENO As String = "ｽﾚｰﾌﾞNo."
    Public Const MSG_NODENO As String = "ﾉｰﾄﾞNo."


    ''' <summary>
    ''' The first digit of each suffix groups the messages by screen, following the grouping given
    ''' in the CODE_ region: 1 node search, 2 IO allocation, 3 measurement settings, 4 result
    ''' display, 5 configuration, 6 general command exchange, and 9 for command send/receive and the
    ''' exit question.
    ''' </summary>
    Public Const MSG_N1001 As String = "ﾉｰﾄﾞのﾘｾｯﾄを実行しました。しばらく待った後、検索してください。"

    Public Const MSG_N2001 As String = "IO割付が成功しました。"
    Public Const MSG_N2002 As String = "IO割付を中止しました。"
    Public Const MSG_N3001 As String = "測定を開始しました。任意時間経過後、測定終了ﾎﾞﾀﾝを押してください。"
    Public Const MSG_N3002 As String = "測定を中止しました。"
    Public Const MSG_N3003 As String = "測定を終了しました。"
    Public Const MSG_N5001 As String = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定が成功しました。"
    Public Const MSG_N6001 As String = "ｺﾏﾝﾄﾞ送受信が終了しました。受信ﾃﾞｰﾀを確認してください。"

    Public Const MSG_N9001 As String = "終了してよろしいですか？"

    Public Const MSG_E0001 As String = "続行不能な異常が発生した為、処理を中止しました。"
    ''' <summary>
    ''' The text begins with the particle は and has no subject, so it needs a process name in front,
    ''' as the placeholder in the comment on CODE_E0002 shows.
    ''' </summary>
    Public Const MSG_E0002 As String = "はｺﾏﾝﾄﾞ未実装の為、処理を中止しました。"

    Public Const MSG_E1001 As String = "検索ﾈｯﾄﾜｰｸに値を入力してください。"
    Public Const MSG_E1002 As String = "対象のﾉｰﾄﾞのﾁｪｯｸをしてください。"
    Public Const MSG_E1003 As String = "対象のﾉｰﾄﾞは1つにしてください。"
    Public Const MSG_E1004 As String = "ﾉｰﾄﾞが見つかりませんでした。"
    ''' <summary>
    ''' The text ends with a label and colon, so text placed after it reads as the previously
    ''' selected node; MSG_E1005_2 opens with vbNewLine, so appended after that node it puts the
    ''' yes/no question on its own line.
    ''' </summary>
    Public Const MSG_E1005 As String = "手動測定中ですが、前回と同じﾉｰﾄﾞが選択されていません。" & vbNewLine _
                                       & "前回選択ﾉｰﾄﾞ:"
    Public Const MSG_E1005_2 As String = vbNewLine & "前回と同じﾉｰﾄﾞを選択しますか？"
    Public Const MSG_E1006 As String = "手動測定ﾓｰﾄﾞを強制解除してよろしいですか？" & vbNewLine & "※ 各ﾉｰﾄﾞに終了通知は送られません。"
    Public Const MSG_E1007 As String = "ﾉｰﾄﾞﾘｽﾄにない為、前回と同じﾉｰﾄﾞが選択できません。" & vbNewLine _
                                        & "手動測定ﾓｰﾄﾞを強制解除してよろしいですか？" & vbNewLine & "※ 各ﾉｰﾄﾞに終了通知は送られません。"
    Public Const MSG_E1008 As String = "応答ﾀｲﾑｱｳﾄに値を入力してください。"
    Public Const MSG_E1009 As String = "IO割付設定画面、ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定画面、汎用ｺﾏﾝﾄﾞ送受信画面、ｺﾓﾝﾒﾓﾘ割付状況画面" & vbNewLine _
                                       & "の表示中は検索できません。再検索する場合、各画面を終了してください。"
    Public Const MSG_E1011 As String = "ﾉｰﾄﾞ検索は既に実行中です。"
    ''' <summary>
    ''' The five search network fields have different lower bounds: fields 1, 4 and 5 accept 1 to
    ''' 254 while fields 2 and 3 accept 0 to 254; no field accepts 255.
    ''' </summary>
    Public Const MSG_E1101 As String = "検索ﾈｯﾄﾜｰｸの1番目の項目が範囲外の値です。" & vbNewLine _
                                       & "1～254の範囲で入力してください。"
    Public Const MSG_E1102 As String = "検索ﾈｯﾄﾜｰｸの2番目の項目が範囲外の値です。" & vbNewLine _
                                       & "0～254の範囲で入力してください。"
    Public Const MSG_E1103 As String = "検索ﾈｯﾄﾜｰｸの3番目の項目が範囲外の値です。" & vbNewLine _
                                       & "0～254の範囲で入力してください。"
    Public Const MSG_E1104 As String = "検索ﾈｯﾄﾜｰｸの4番目の項目が範囲外の値です。" & vbNewLine _
                                       & "1～254の範囲で入力してください。"
    Public Const MSG_E1105 As String = "検索ﾈｯﾄﾜｰｸの5番目の項目が範囲外の値です。" & vbNewLine _
                                       & "1～254の範囲で入力してください。"
    ''' <summary>
    ''' The timeout range is 100 to 30000, and the text gives no unit.
    ''' </summary>
    Public Const MSG_E1106 As String = "応答ﾀｲﾑｱｳﾄが範囲外の値です。" & vbNewLine _
                                       & "100～30000の範囲で入力してください。"


    ''' <summary>
    ''' The 2xxx texts that begin with の or は have no subject; each is completed by putting the node
    ''' name in front, as the {ﾉｰﾄﾞ名) placeholders in the CODE_E2xxx comments show, so a node name
    ''' followed by MSG_E2001 asks for that node's IO input address.
    ''' </summary>
    Public Const MSG_E2001 As String = "のIO入力ｱﾄﾞﾚｽに値を入力してください。"
    Public Const MSG_E2002 As String = "対象のｽﾚｰﾌﾞをﾁｪｯｸしてください。"
    Public Const MSG_E2003 As String = "対象のｽﾚｰﾌﾞは1つにしてください。"
    Public Const MSG_E2004 As String = "ﾏｽﾀ情報のﾉｰﾄﾞと同じﾉｰﾄﾞは指定できません。"
    Public Const MSG_E2005 As String = "既に登録されているﾉｰﾄﾞは指定できません。"
    Public Const MSG_E2006 As String = "のIO入力ｻｲｽﾞに値を入力してください。"
    Public Const MSG_E2007 As String = "の入力ｽﾃｰﾀｽｱﾄﾞﾚｽに値を入力してください。"
    Public Const MSG_E2008 As String = "のIO出力ｱﾄﾞﾚｽに値を入力してください。"
    Public Const MSG_E2009 As String = "のIO出力ｻｲｽﾞに値を入力してください。"
    Public Const MSG_E2010 As String = "の出力ｽﾃｰﾀｽｱﾄﾞﾚｽに値を入力してください。"
    Public Const MSG_E2011 As String = "のIO入力ｱﾄﾞﾚｽ(IO入力ｻｲｽﾞ)、入力ｽﾃｰﾀｽｱﾄﾞﾚｽが重複しています。"
    Public Const MSG_E2012 As String = "のIO出力ｱﾄﾞﾚｽ(IO出力ｻｲｽﾞ)、出力ｽﾃｰﾀｽｱﾄﾞﾚｽが重複しています。"
    Public Const MSG_E2013 As String = "のIO出力ｱﾄﾞﾚｽ(IO出力ｻｲｽﾞ)はﾏｽﾀのｺﾓﾝｱﾄﾞﾚｽ内にしてください。"
    ''' <summary>
    ''' Per these texts, status areas are checked as fixed 32-byte blocks, while IO areas use the
    ''' size the user entered.
    ''' </summary>
    Public Const MSG_E2014 As String = "の出力ｽﾃｰﾀｽｱﾄﾞﾚｽ(32byte)はﾏｽﾀのｺﾓﾝｱﾄﾞﾚｽ内にしてください。"
    Public Const MSG_E2015 As String = "のIO入力ｱﾄﾞﾚｽ(IO入力ｻｲｽﾞ)は自ｽﾚｰﾌﾞのｺﾓﾝｱﾄﾞﾚｽ内にしてください。"
    Public Const MSG_E2016 As String = "の入力ｽﾃｰﾀｽｱﾄﾞﾚｽ(32byte)は自ｽﾚｰﾌﾞのｺﾓﾝｱﾄﾞﾚｽ内にしてください。"
    Public Const MSG_E2017 As String = "ｽﾚｰﾌﾞﾉｰﾄﾞ間でIO出力ｱﾄﾞﾚｽ(IO出力ｻｲｽﾞ)、出力ｽﾃｰﾀｽｱﾄﾞﾚｽ(32byte)が重複しています。"
    Public Const MSG_E2018 As String = "はｺﾓﾝｱﾄﾞﾚｽが不明な為、ｱﾄﾞﾚｽのﾁｪｯｸができません。" & vbNewLine _
                                       & "続行してよろしいですか？"
    Public Const MSG_E2019 As String = "は現在認識されていないﾉｰﾄﾞNo.です。" & vbNewLine _
                                       & "続行してよろしいですか？"
    Public Const MSG_E2020 As String = "のIO入力ｱﾄﾞﾚｽの領域指定に値を入力してください。"
    Public Const MSG_E2021 As String = "の入力ｽﾃｰﾀｽｱﾄﾞﾚｽの領域指定に値を入力してください。"
    Public Const MSG_E2022 As String = "のIO出力ｱﾄﾞﾚｽの領域指定に値を入力してください。"
    Public Const MSG_E2023 As String = "の出力ｽﾃｰﾀｽｱﾄﾞﾚｽの領域指定に値を入力してください。"
    ''' <summary>
    ''' Area 1 allows addresses hex 0 to 1FF and sizes 0 to 512, area 2 hex 0 to 1FFF and sizes 0 to
    ''' 8192. Each largest size equals the number of addresses in its area, since &amp;H1FF + 1 =
    ''' 512 and &amp;H1FFF + 1 = 8192, so an area starting at address 0 may span the whole range.
    ''' </summary>
    Public Const MSG_E2101 As String = "IO入力ｱﾄﾞﾚｽが範囲外の値です。" & vbNewLine _
                                       & "領域指定が1の場合、16進値0～1FF、" & vbNewLine _
                                       & "領域指定が2の場合、16進値0～1FFFの範囲で入力してください。"
    ''' <summary>
    ''' Area designation 1 means common memory 1 and 2 means common memory 2, the same numbers as
    ''' GC_MEMFILED_1 and GC_MEMFILED_2; the text treats any other value as out of range.
    ''' </summary>
    Public Const MSG_E2102 As String = "IO入力ｱﾄﾞﾚｽの領域指定が範囲外の値です。" & vbNewLine _
                                       & "ｺﾓﾝﾒﾓﾘ1を使用する場合、1、ｺﾓﾝﾒﾓﾘ2を使用する場合、2を入力してください。"
    Public Const MSG_E2103 As String = "IO入力ｻｲｽﾞが範囲外の値です。" & vbNewLine _
                                       & "領域指定が1の場合、0～512、" & vbNewLine _
                                       & "領域指定が2の場合、0～8192の範囲で入力してください。"
    Public Const MSG_E2104 As String = "IO出力ｱﾄﾞﾚｽが範囲外の値です。" & vbNewLine _
                                       & "領域指定が1の場合、16進値0～1FF、" & vbNewLine _
                                       & "領域指定が2の場合、16進値0～1FFFの範囲で入力してください。"
    Public Const MSG_E2105 As String = "IO出力ｱﾄﾞﾚｽの領域指定が範囲外の値です。" & vbNewLine _
                                       & "ｺﾓﾝﾒﾓﾘ1を使用する場合、1、ｺﾓﾝﾒﾓﾘ2を使用する場合、2を入力してください。"
    Public Const MSG_E2106 As String = "IO出力ｻｲｽﾞが範囲外の値です。" & vbNewLine _
                                       & "領域指定が1の場合、0～512、" & vbNewLine _
                                       & "領域指定が2の場合、0～8192の範囲で入力してください。"
    Public Const MSG_E2107 As String = "入力ｽﾃｰﾀｽｱﾄﾞﾚｽが範囲外の値です。" & vbNewLine _
                                       & "領域指定が1の場合、16進値0～1FF、" & vbNewLine _
                                       & "領域指定が2の場合、16進値0～1FFFの範囲で入力してください。"
    Public Const MSG_E2108 As String = "入力ｽﾃｰﾀｽｱﾄﾞﾚｽの領域指定が範囲外の値です。" & vbNewLine _
                                       & "ｺﾓﾝﾒﾓﾘ1を使用する場合、1、ｺﾓﾝﾒﾓﾘ2を使用する場合、2を入力してください。"
    Public Const MSG_E2109 As String = "出力ｽﾃｰﾀｽｱﾄﾞﾚｽが範囲外の値です。" & vbNewLine _
                                       & "領域指定が1の場合、16進値0～1FF、" & vbNewLine _
                                       & "領域指定が2の場合、16進値0～1FFFの範囲で入力してください。"
    Public Const MSG_E2110 As String = "出力ｽﾃｰﾀｽｱﾄﾞﾚｽの領域指定が範囲外の値です。" & vbNewLine _
                                       & "ｺﾓﾝﾒﾓﾘ1を使用する場合、1、ｺﾓﾝﾒﾓﾘ2を使用する場合、2を入力してください。"


    Public Const MSG_E3001 As String = "自動測定を行う場合は、測定ｻｲｸﾙ、測定回数に値を入力してください。"
    Public Const MSG_E3002 As String = "測定する項目をﾁｪｯｸしてください。"
    Public Const MSG_E3101 As String = "測定ｻｲｸﾙが範囲外の値です。" & vbNewLine _
                                       & "1～999の範囲で入力してください。"
    Public Const MSG_E3102 As String = "測定回数が範囲外の値です。" & vbNewLine _
                                       & "1～100の範囲で入力してください。"
    Public Const MSG_E3201 As String = "は測定中に異常が発生した為、測定を完了できませんでした。"


    Public Const MSG_E4001 As String = "測定結果を消去します。よろしいですか？"

    Public Const MSG_E5001 As String = "ﾉｰﾄﾞ名に値を入力してください。"
    Public Const MSG_E5002 As String = "設定する項目をﾁｪｯｸして下さい。"
    Public Const MSG_E5003 As String = "ｺﾓﾝ1ｱﾄﾞﾚｽに値を入力してください。"
    Public Const MSG_E5004 As String = "ｺﾓﾝ1ｻｲｽﾞに値を入力してください。"
    Public Const MSG_E5005 As String = "ｺﾓﾝ2ｱﾄﾞﾚｽに値を入力してください。"
    Public Const MSG_E5006 As String = "ｺﾓﾝ2ｻｲｽﾞに値を入力してください。"
    Public Const MSG_E5007 As String = "ﾄｰｸﾝ監視時間に値を入力してください。"
    Public Const MSG_E5008 As String = "最小許容ﾌﾚｰﾑ間隔に値を入力してください。"
    Public Const MSG_E5009 As String = "ｺﾓﾝ1ｱﾄﾞﾚｽ(ｻｲｽﾞ)、ｺﾓﾝ2ｱﾄﾞﾚｽ(ｻｲｽﾞ)の領域が重複しています。"
    Public Const MSG_E5010 As String = "ｽﾚｰﾌﾞのIO出力ｱﾄﾞﾚｽ(IO出力ｻｲｽﾞ)、出力ｽﾃｰﾀｽｱﾄﾞﾚｽ(32byte)がｺﾓﾝｱﾄﾞﾚｽ外になります。" & vbNewLine _
                                       & "続行してよろしいですか？"
    Public Const MSG_E5011 As String = "ｺﾓﾝ1ｱﾄﾞﾚｽ(ｻｲｽﾞ)、ｺﾓﾝ2ｱﾄﾞﾚｽ(ｻｲｽﾞ)が他のﾉｰﾄﾞと重複しています。" & vbNewLine _
                                       & "続行してよろしいですか？"
    Public Const MSG_E5101 As String = "ﾉｰﾄﾞ名が範囲外の値です。" & vbNewLine _
                                       & "半角(英字、数字、カナ)で入力してください。"
    ''' <summary>
    ''' The configuration limits repeat the IO area limits: common 1 address hex 0 to 1FF with size
    ''' 0 to 512, and common 2 address hex 0 to 1FFF with size 0 to 8192.
    ''' </summary>
    Public Const MSG_E5102 As String = "ｺﾓﾝ1ｱﾄﾞﾚｽが範囲外の値です。" & vbNewLine _
                                       & "16進値0～1FFの範囲で入力してください。"
    Public Const MSG_E5103 As String = "ｺﾓﾝ1ｻｲｽﾞが範囲外の値です。" & vbNewLine _
                                       & "0～512の範囲で入力してください。"
    Public Const MSG_E5104 As String = "ｺﾓﾝ2ｱﾄﾞﾚｽが範囲外の値です。" & vbNewLine _
                                       & "16進値0～1FFFの範囲で入力してください。"
    Public Const MSG_E5105 As String = "ｺﾓﾝ2ｻｲｽﾞが範囲外の値です。" & vbNewLine _
                                       & "0～8192の範囲で入力してください。"
    ''' <summary>
    ''' Token watch time allows 1 to 255, the nonzero values of a single byte, and the minimum frame
    ''' interval allows 0 to 50.
    ''' </summary>
    Public Const MSG_E5106 As String = "ﾄｰｸﾝ監視時間が範囲外の値です。" & vbNewLine _
                                       & "1～255の範囲で入力してください。"
    Public Const MSG_E5107 As String = "最小許容ﾌﾚｰﾑ間隔が範囲外の値です。" & vbNewLine _
                                       & "0～50の範囲で入力してください。"

    ''' <summary>
    ''' Only hex digits, half-width spaces and line breaks are allowed, so send data such as 01 A2
    ''' FF can be typed as spaced hex pairs across several lines.
    ''' </summary>
    Public Const MSG_E6101 As String = "送信ﾃﾞｰﾀが範囲外の値です。" & vbNewLine _
                                       & "16進値0～F、半角ｽﾍﾟｰｽ、改行の範囲で入力してください。"
    ''' <summary>
    ''' &amp;HFFFFFFFF is 4294967295, above Integer.MaxValue, so an address at the top of this range
    ''' fits in UInteger or Long but not in Integer.
    ''' </summary>
    Public Const MSG_E6102 As String = "仮想ﾒﾓﾘ空間のｱﾄﾞﾚｽが範囲外の値です。16進値0 ～ FFFFFFFF の範囲で入力してください。"
    Public Const MSG_E6103 As String = "仮想ﾒﾓﾘ空間のｻｲｽﾞが範囲外の値です。1 ～ 1024 の範囲で入力してください。"
    Public Const MSG_E6104 As String = "仮想ﾒﾓﾘ空間のｻｲｽﾞが範囲外の値です。1 ～ 512 の範囲で入力してください。"

    Public Const MSG_E9001 As String = "No.に値を入力してください。"
    Public Const MSG_E9002 As String = "入力したNo.は現在認識されていないﾉｰﾄﾞNo.です。" & vbNewLine _
                                       & "続行してよろしいですか？"

    ''' <summary>
    ''' Node numbers run from 1 to 254, the same span as the first search network field in
    ''' MSG_E1101.
    ''' </summary>
    Public Const MSG_E9101 As String = "No.が範囲外の値です。" & vbNewLine _
                                       & "1～254の範囲で入力してください。"
#End Region

#Region "メッセージコード"
    'N : INFOMATION（お知らせ表示）
    Public Const CODE_N1001 As Integer = 1001        'ﾉｰﾄﾞのﾘｾｯﾄを実行しました。しばらく待った後、検索してください。
    ''' <summary>
    ''' Information codes are the plain four-digit number from the matching MSG_N name, so
    ''' CODE_N2001 is 2001 and identifies MSG_N2001.
    ''' </summary>
    Public Const CODE_N2001 As Integer = 2001       'IO割付が成功しました。	
    Public Const CODE_N2002 As Integer = 2002       'IO割付を中止しました。	
    Public Const CODE_N3001 As Integer = 3001       '測定を開始しました。任意時間後測定終了ﾎﾞﾀﾝを押してください。	
    Public Const CODE_N3002 As Integer = 3002       '測定を中止しました。	
    Public Const CODE_N5001 As Integer = 5001       'ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定が成功しました。	
    Public Const CODE_N6001 As Integer = 6001       'ｺﾏﾝﾄﾞ送受信が終了しました。受信ﾃﾞｰﾀを確認してください。
    'Q : QUESTION（確認メッセージ表示）
    Public Const CODE_N9001 As Integer = 9001        '終了してよろしいですか？

    'E : ERROR（エラーメッセージ表示）
    '0xxx バッチ全体適用
    Public Const CODE_E0001 As Integer = 10001       '続行不能な異常が発生した為、処理を中止しました。	
    ''' <summary>
    ''' Error codes add 10000 to the number in their name, so CODE_E1001 is 11001 and CODE_E0001 is
    ''' 10001; every error code is therefore 10001 or above and cannot coincide with an information
    ''' code, which run from 1001 to 9001.
    ''' </summary>
    Public Const CODE_E0002 As Integer = 10002       '｛処理名）はｺﾏﾝﾄﾞ未実装の為、処理を中止しました。	
    Public Const CODE_E0003 As Integer = 10002       '{処理名)はｺﾏﾝﾄﾞ未実装の為、処理を中止しました。	
    '1xxx	ノード検索画面（フォームID：frmNodeSearch）	
    Public Const CODE_E1001 As Integer = 11001    '検索ﾈｯﾄﾜｰｸに値を入力してください。	
    Public Const CODE_E1002 As Integer = 11002    '対象のﾉｰﾄﾞのﾁｪｯｸをしてください。	
    Public Const CODE_E1003 As Integer = 11003   '対象のﾉｰﾄﾞは1つにしてください。	
    Public Const CODE_E1004 As Integer = 11004   'ﾉｰﾄﾞが見つかりませんでした。	
    Public Const CODE_E1005 As Integer = 11005   '手動測定中ですが、前回と同じﾉｰﾄﾞが選択されていません。[前回選択したノード]
    Public Const CODE_E1006 As Integer = 11006   '手動測定ﾓｰﾄﾞを強制解除してよろしいですか？※各ノードから終了通知は送られません。
    Public Const CODE_E1007 As Integer = 11007   'ﾉｰﾄﾞﾘｽﾄにない為、前回と同じﾉｰﾄﾞが選択できません。手動測定ﾓｰﾄﾞを強制解除してよろしいですか？※各ノードから終了通知は送られません。
    Public Const CODE_E1008 As Integer = 11008   '応答ﾀｲﾑｱｳﾄに値を入力してください。
    Public Const CODE_E1009 As Integer = 11009   'IO割付設定画面、ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定画面、汎用ｺﾏﾝﾄﾞ送受信画面、ｺﾓﾝﾒﾓﾘ割付状況画面の表示中は検索できません。再検索する場合、各画面を終了してください。
    Public Const CODE_E1011 As Integer = 11011   'ノード検索は既に実行中です。

    '11xx	検索ネットワークに対する入力チェック	
    Public Const CODE_E1101 As Integer = 11101   '	検索ネットワーク項目1個目に数字以外の値が入力されました。
    ''' <summary>
    ''' Field-range codes 11101 to 11105 follow the order of the five search network fields, and
    ''' 11106 is for the response timeout, matching MSG_E1101 to MSG_E1106.
    ''' </summary>
    Public Const CODE_E1102 As Integer = 11102   '	検索ネットワーク項目2個目に数字以外の値が入力されました。
    Public Const CODE_E1103 As Integer = 11103   '	検索ネットワーク項目3個目に数字以外の値が入力されました。
    Public Const CODE_E1104 As Integer = 11104   '	検索ネットワーク項目4個目に数字以外の値が入力されました。
    Public Const CODE_E1105 As Integer = 11105   '	検索ネットワーク項目5個目に数字以外の値が入力されました。
    Public Const CODE_E1106 As Integer = 11106   '応答ﾀｲﾑｱｳﾄに数字以外の値が入力されました。

    '2xxxIO割付設定画面（フォームID：frmNodeIORead）	
    Public Const CODE_E2001 As Integer = 12001 '{ﾉｰﾄﾞ名)のIO入力ｱﾄﾞﾚｽに値を入力してください。	
    Public Const CODE_E2002 As Integer = 12002   '対象のｽﾚｰﾌﾞをﾁｪｯｸしてください。	
    Public Const CODE_E2003 As Integer = 12003   '対象のｽﾚｰﾌﾞは1つにしてください。	
    Public Const CODE_E2004 As Integer = 12004   'ﾏｽﾀ情報のﾉｰﾄﾞと同じﾉｰﾄﾞは指定できません。	
    Public Const CODE_E2005 As Integer = 12005   '既に登録されているﾉｰﾄﾞは指定できません。	
    Public Const CODE_E2006 As Integer = 12006   'ﾉｰﾄﾞ名)のIO入力ｻｲｽﾞに値を入力してください。	
    Public Const CODE_E2007 As Integer = 12007   '	ﾉｰﾄﾞ名)の入力ｽﾃｰﾀｽｱﾄﾞﾚｽに値を入力してください。	
    Public Const CODE_E2008 As Integer = 12008   'ﾉｰﾄﾞ名)のIO出力ｱﾄﾞﾚｽに値を入力してください。	
    Public Const CODE_E2009 As Integer = 12009   'ﾉｰﾄﾞ名)のIO出力ｻｲｽﾞに値を入力してください。	
    Public Const CODE_E2010 As Integer = 12010   '	ﾉｰﾄﾞ名)の出力ｽﾃｰﾀｽｱﾄﾞﾚｽに値を入力してください。	
    Public Const CODE_E2011 As Integer = 12011   'ﾉｰﾄﾞ名)のIO入力ｱﾄﾞﾚｽ(IO入力ｻｲｽﾞ)、	入力ｽﾃｰﾀｽｱﾄﾞﾚｽが重複しています。
    Public Const CODE_E2012 As Integer = 12012   'ﾉｰﾄﾞ名)のIO出力ｱﾄﾞﾚｽ(IO出力ｻｲｽﾞ)、出力ｽﾃｰﾀｽｱﾄﾞﾚｽが重複しています。
    Public Const CODE_E2013 As Integer = 12013   '{ﾉｰﾄﾞ名)のIO出力ｱﾄﾞﾚｽ(IO出力ｻｲｽﾞ)はﾏｽﾀのｺﾓﾝｱﾄﾞﾚｽ内にしてください。	
    Public Const CODE_E2014 As Integer = 12014   '{ﾉｰﾄﾞ名)の出力ｽﾃｰﾀｽｱﾄﾞﾚｽ(32byte)はﾏｽﾀのｺﾓﾝｱﾄﾞﾚｽ内にしてください。	
    Public Const CODE_E2015 As Integer = 12015   '{ﾉｰﾄﾞ名)のIO入力ｱﾄﾞﾚｽ(IO入力ｻｲｽﾞ)は自ｽﾚｰﾌﾞのｺﾓﾝｱﾄﾞﾚｽ内にしてください。	
    Public Const CODE_E2016 As Integer = 12016   '{ﾉｰﾄﾞ名)の入力ｽﾃｰﾀｽｱﾄﾞﾚｽ(32byte)は自ｽﾚｰﾌﾞのｺﾓﾝｱﾄﾞﾚｽ内にしてください。	
    Public Const CODE_E2017 As Integer = 12017   'ｽﾚｰﾌﾞﾉｰﾄﾞ間でIO出力ｱﾄﾞﾚｽ(IO出力ｻｲｽﾞ)、出力ｽﾃｰﾀｽｱﾄﾞﾚｽ(32byte)が重複しています。
    ''' <summary>
    ''' CODE_E2018 and CODE_E2019, like CODE_E5010, CODE_E5011 and CODE_E9002, pair with texts that
    ''' end by asking whether to continue, so they call for a yes/no answer rather than only
    ''' reporting an error.
    ''' </summary>
    Public Const CODE_E2018 As Integer = 12018   '{ﾉｰﾄﾞ名)はｺﾓﾝｱﾄﾞﾚｽが不明な為、ｱﾄﾞﾚｽのﾁｪｯｸができません。続行してよろしいですか？	
    Public Const CODE_E2019 As Integer = 12019   '{ﾉｰﾄﾞNo.)は現在認識されていないﾉｰﾄﾞNo.です。続行してよろしいですか？	
    Public Const CODE_E2020 As Integer = 12020   '{ﾉｰﾄﾞ名)のIO入力ｱﾄﾞﾚｽの領域指定に値を入力してください。	
    Public Const CODE_E2021 As Integer = 12021   'ﾉｰﾄﾞ名)の入力ｽﾃｰﾀｽｱﾄﾞﾚｽの領域指定に値を入力してください。	
    Public Const CODE_E2022 As Integer = 12022   'ﾉｰﾄﾞ名)のIO出力ｱﾄﾞﾚｽの領域指定に値を入力してください。	
    Public Const CODE_E2023 As Integer = 12023   '{ﾉｰﾄﾞ名)の出力ｽﾃｰﾀｽｱﾄﾞﾚｽの領域指定に値を入力してください。	

    '21xx	IO割付エリア	
    Public Const CODE_E2101 As Integer = 12101   'IO入力ｱﾄﾞﾚｽが範囲外の値です。	
    ''' <summary>
    ''' The 21xx codes follow address, area, size for IO input and then for IO output, then address
    ''' and area for input status and then for output status, the same order as MSG_E2101 to
    ''' MSG_E2110.
    ''' </summary>
    Public Const CODE_E2102 As Integer = 12102   '	IO入力領域に数字以外の値が入力されました。	
    Public Const CODE_E2103 As Integer = 12103   'IO入力ｻｲｽﾞが範囲外の値です。	
    Public Const CODE_E2104 As Integer = 12104   '	IO出力ｱﾄﾞﾚｽが範囲外の値です。	
    Public Const CODE_E2105 As Integer = 12105   '	IO出力領域に数字以外の値が入力されました。	
    Public Const CODE_E2106 As Integer = 12106   'IO出力ｻｲｽﾞが範囲外の値です。	
    Public Const CODE_E2107 As Integer = 12107   'ステータス入力アドレスが範囲外の値です。	
    Public Const CODE_E2108 As Integer = 12108   'ステータス入力領域に数字以外の値が入力されました。	
    Public Const CODE_E2109 As Integer = 12109   'ステータス出力アドレスが範囲外の値です。	
    Public Const CODE_E2110 As Integer = 12110   'ステータス出力領域に数字以外の値が入力されました。	
    '3xxx	測定設定画面（フォームID：frmNodeCheck）	
    Public Const CODE_E3001 As Integer = 13001   '自動測定を行う場合は、測定ｻｲｸﾙ、測定回数に値を入力してください。	
    Public Const CODE_E3002 As Integer = 13002   '測定する項目をﾁｪｯｸしてください。	
    '31xx	自動測定設定	
    Public Const CODE_E3101 As Integer = 13101   '測定ｻｲｸﾙが範囲外の値です。	
    Public Const CODE_E3102 As Integer = 13102   '{測定回数（回)が範囲外の値です。	
    '4xxx	測定結果表示画面（フォームID：frmNodeCheckComp）	
    Public Const CODE_E4001 As Integer = 14001   '測定結果を消去します。よろしいですか？　	
    '5xxx	コンフィギュレーション設定画面（フォームID：frmNodeConfig）	
    Public Const CODE_E5001 As Integer = 15001   'ノード名に値を入力してください。
    Public Const CODE_E5002 As Integer = 15002   '設定する項目をチェックしてください。
    Public Const CODE_E5003 As Integer = 15003   'コモン1アドレスに値を入力してください。
    Public Const CODE_E5004 As Integer = 15004   'コモン1サイズに値を入力してください。	
    Public Const CODE_E5005 As Integer = 15005   'コモン2アドレスに値を入力してください。
    Public Const CODE_E5006 As Integer = 15006   'コモン2サイズに値を入力してください。	
    Public Const CODE_E5007 As Integer = 15007   'トークン監視時間に値を入力してください。
    Public Const CODE_E5008 As Integer = 15008   '最小許容フレーム間隔に値を入力してください。	
    '51xx	完了画面
    Public Const CODE_E5009 As Integer = 15009   'コモン1アドレス(サイズ)、コモン2アドレス(サイズ)の領域が重複しています。
    ''' <summary>
    ''' CODE_E5009 reports overlap between common 1 and common 2 of the node being set, while
    ''' CODE_E5011 reports overlap with other nodes, as their paired texts show.
    ''' </summary>
    Public Const CODE_E5010 As Integer = 15010   'スレーブのIO出力アドレス(IO出力サイズ)、出力ステータスアドレス(32byte)がコモンアドレス外になります。続行してよろしいですか？
    Public Const CODE_E5011 As Integer = 15011   'コモン1アドレス(サイズ)、コモン2アドレス(サイズ)が他のノードと重複しています。続行してよろしいですか？
    Public Const CODE_E5101 As Integer = 15101   'ノード名が範囲外の値です。
    Public Const CODE_E5102 As Integer = 15102   'コモン1アドレスが範囲外の値です。	
    Public Const CODE_E5103 As Integer = 15103   'コモン1サイズが範囲外の値です。	
    Public Const CODE_E5104 As Integer = 15104   'コモン2アドレスが範囲外の値です。	
    Public Const CODE_E5105 As Integer = 15105   'コモン2サイズが範囲外の値です。
    Public Const CODE_E5106 As Integer = 15106   'トークン監視時間が範囲外の値です。	
    Public Const CODE_E5107 As Integer = 15107   '最小許容フレーム間隔が範囲外の値です。	

    '6xxx	汎用コマンド送受信画面（フォームID：frmNodeMem）	
    Public Const CODE_E6101 As Integer = 16101   '送信ﾃﾞｰﾀが範囲外の値です。
    Public Const CODE_E6102 As Integer = 16102   '{仮想ﾒﾓﾘ空間のｱﾄﾞﾚｽが範囲外の値です。16進値0 ～ FFFFFFFF の範囲で入力してください。	
    Public Const CODE_E6103 As Integer = 16103   '{仮想ﾒﾓﾘ空間のｻｲｽﾞが範囲外の値です。1 ～ 1024 の範囲で入力してください。	
    Public Const CODE_E6104 As Integer = 16104   '{仮想ﾒﾓﾘ空間のｻｲｽﾞが範囲外の値です。1 ～ 512 の範囲で入力してください。	
    '90xx　コマンド送受信（フォームID：frmDemo）	
    Public Const CODE_E9001 As Integer = 19001   'No.に値を入力してください。	
    ''' <summary>
    ''' Command screen codes: 19001 when no number is entered, 19002 when the number is not a
    ''' currently recognised node, and 19101 when it lies outside 1 to 254 as MSG_E9101 states.
    ''' </summary>
    Public Const CODE_E9002 As Integer = 19002   '入力したNo.は現在認識されていないﾉｰﾄﾞNo.です。続行してよろしいですか？	
    '91xx	コマンド送受信画面	
    Public Const CODE_E9101 As Integer = 19101   '送信元No.が範囲外の値です。	
#End Region


#Region "コマンド定数"
    ''' <summary>
    ''' Each request code is 650 followed by the two-digit command number, so command 03 is "65003".
    ''' They are Strings, so under Option Strict a numeric comparison needs an explicit conversion
    ''' first.
    ''' </summary>
    Public Const CMD_S03 As String = "65003"                            'ﾊﾞｲﾄﾌﾞﾛｯｸﾘｰﾄﾞ
    Public Const CMD_S04 As String = "65004"                            'ﾊﾞｲﾄﾌﾞﾛｯｸﾗｲﾄ
    Public Const CMD_S05 As String = "65005"                            'ﾜｰﾄﾞﾌﾞﾛｯｸﾘｰﾄﾞ
    Public Const CMD_S06 As String = "65006"                            'ﾜｰﾄﾞﾌﾞﾛｯｸﾗｲﾄ
    Public Const CMD_S07 As String = "65007"                            'ﾈｯﾄﾜｰｸﾊﾟﾗﾒｰﾀﾘｰﾄﾞ
    Public Const CMD_S08 As String = "65008"                            'ﾈｯﾄﾜｰｸﾊﾟﾗﾒｰﾀﾗｲﾄ
    Public Const CMD_S09 As String = "65009"                            '停止指令
    Public Const CMD_S10 As String = "65010"                            '運転指令
    Public Const CMD_S11 As String = "65011"                            'ﾌﾟﾛﾌｧｲﾙﾘｰﾄﾞ
    Public Const CMD_S13 As String = "65013"                            'ﾛｸﾞﾃﾞｰﾀﾘｰﾄﾞ
    Public Const CMD_S14 As String = "65014"                            'ﾛｸﾞﾃﾞｰﾀｸﾘｱ
    Public Const CMD_S15 As String = "65015"                            'ﾒｯｾｰｼﾞ折返し
    Public Const CMD_S18 As String = "65018"                            'ＩＯ割付設定	
    Public Const CMD_S19 As String = "65019"                            'ＩＯ割付読み出し	
    Public Const CMD_S20 As String = "65020"                            'トークン保持時間測定開始	
    Public Const CMD_S21 As String = "65021"                            'トークン保持時間測定終了	
    Public Const CMD_S22 As String = "65022"                            '汎用通信データ送信元ログ測定開始	
    Public Const CMD_S23 As String = "65023"                            '汎用通信データログ送信元ログ測定終了	
    Public Const CMD_S24 As String = "65024"                            'コンフィギュレーション用パラメータ設定	
    Public Const CMD_S25 As String = "65025"                            '参加ノード管理情報パラメータ読出し	
    Public Const CMD_S26 As String = "65026"                            '自ノード管理情報パラメータ読出し	
    Public Const CMD_S27 As String = "65027"                            '自ノード設定情報パラメータ読出し	
    Public Const CMD_S28 As String = "65028"                            'ノードリセット	

    ''' <summary>
    ''' Each response code is its request code plus 200, so CMD_S03 "65003" is answered by CMD_R03
    ''' "65203", and a request and its response share the last two digits.
    ''' </summary>
    Public Const CMD_R03 As String = "65203"                            'ﾊﾞｲﾄﾌﾞﾛｯｸﾘｰﾄﾞ応答
    Public Const CMD_R04 As String = "65204"                            'ﾊﾞｲﾄﾌﾞﾛｯｸﾗｲﾄ応答
    Public Const CMD_R05 As String = "65205"                            'ﾜｰﾄﾞﾌﾞﾛｯｸﾘｰﾄﾞ応答
    Public Const CMD_R06 As String = "65206"                            'ﾜｰﾄﾞﾌﾞﾛｯｸﾗｲﾄ応答
    Public Const CMD_R07 As String = "65207"                            'ﾈｯﾄﾜｰｸﾊﾟﾗﾒｰﾀﾘｰﾄﾞ応答
    Public Const CMD_R08 As String = "65208"                            'ﾈｯﾄﾜｰｸﾊﾟﾗﾒｰﾀﾗｲﾄ応答
    Public Const CMD_R09 As String = "65209"                            '停止指令応答
    Public Const CMD_R10 As String = "65210"                            '運転指令応答
    Public Const CMD_R11 As String = "65211"                            'ﾌﾟﾛﾌｧｲﾙﾘｰﾄﾞ応答
    Public Const CMD_R13 As String = "65213"                            'ﾛｸﾞﾃﾞｰﾀﾘｰﾄﾞ応答
    Public Const CMD_R14 As String = "65214"                            'ﾛｸﾞﾃﾞｰﾀｸﾘｱ応答
    Public Const CMD_R15 As String = "65215"                            'ﾒｯｾｰｼﾞ折返し応答
    Public Const CMD_R18 As String = "65218"                            'ＩＯ割付設定
    Public Const CMD_R19 As String = "65219"                            'ＩＯ割付読み出し	
    Public Const CMD_R20 As String = "65220"                            'トークン保持時間測定開始	
    Public Const CMD_R21 As String = "65221"                            'トークン保持時間測定終了	
    Public Const CMD_R22 As String = "65222"                            '汎用通信データ送信元ログ測定開始	
    Public Const CMD_R23 As String = "65223"                            '汎用通信データログ送信元ログ測定終了	
    Public Const CMD_R24 As String = "65224"                            'コンフィギュレーション用パラメータ設定	
    Public Const CMD_R25 As String = "65225"                            '参加ノード管理情報パラメータ読出し	
    Public Const CMD_R26 As String = "65226"                            '自ノード管理情報パラメータ読出し	
    Public Const CMD_R27 As String = "65227"                            '自ノード設定情報パラメータ読出し	
    Public Const CMD_R28 As String = "65228"                            'ノードリセット

    ''' <summary>
    ''' Display names pair with CMD_S and CMD_R by the same two-digit suffix, so CMD_NAME03 names
    ''' the command sent as "65003" and answered as "65203".
    ''' </summary>
    Public Const CMD_NAME03 As String = "バイトブロックリード"
    Public Const CMD_NAME04 As String = "バイトブロックライト"
    Public Const CMD_NAME05 As String = "ワードブロックリード"
    Public Const CMD_NAME06 As String = "ワードブロックライト"
    Public Const CMD_NAME07 As String = "ネットワークパラメータリード"
    Public Const CMD_NAME08 As String = "ネットワークパラメータライト"
    Public Const CMD_NAME09 As String = "停止指令"
    Public Const CMD_NAME10 As String = "運転指令"
    Public Const CMD_NAME11 As String = "プロファイルリード"
    Public Const CMD_NAME13 As String = "ログデータリード"
    Public Const CMD_NAME14 As String = "ログデータクリア"
    Public Const CMD_NAME15 As String = "メッセージ折返し"
    Public Const CMD_NAME18 As String = "ＩＯ割付設定"
    Public Const CMD_NAME19 As String = "ＩＯ割付読み出し"
    Public Const CMD_NAME20 As String = "トークン保持時間測定開始"
    Public Const CMD_NAME21 As String = "トークン保持時間測定終了"
    Public Const CMD_NAME22 As String = "汎用通信データ送信元ログ測定開始"
    Public Const CMD_NAME23 As String = "汎用通信データ送信元ログ測定終了"
    Public Const CMD_NAME24 As String = "コンフィギュレーション用パラメータ設定"
    Public Const CMD_NAME25 As String = "参加ノード管理情報パラメータ読出し"
    Public Const CMD_NAME26 As String = "自ノード管理情報パラメータ読出し"
    Public Const CMD_NAME27 As String = "自ノード設定情報パラメータ読出し"
    Public Const CMD_NAME28 As String = "ノードリセット"

#End Region

End Module
