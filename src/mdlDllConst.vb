Option Explicit On
''' <summary>
''' Byte offsets (GDC_SP_) and byte sizes (GDC_LN_) of the message header fields, followed by the
''' end codes.
''' </summary>
Module mdlDllConst
    'SETPF
    Public Const GDC_SP_H_TYPE As Integer = 0 'ヘッダー種別設定           char型
    ''' <summary>
    ''' The header type field takes 4 bytes, 0 to 3, because the total frame length starts at offset
    ''' 4.
    ''' </summary>
    Public Const GDC_SP_TFL As Integer = 4 'トータルフレン長        long型
    Public Const GDC_SP_SA As Integer = 8 'FLN送信元ノード番号     char[3]型
    Public Const GDC_SP_SNA As Integer = 11 '送信元FLNネットワーク番号  char型
    Public Const GDC_SP_DA As Integer = 12 'FLN宛先ノード番号     char[3]型
    Public Const GDC_SP_DNA As Integer = 15 '宛先FLNネットワーク番号  char型
    '以上 UDPヘッダー項目 子局⇒UDP変換機 設定不要 SetHWistorの呼出し内で設定
    Public Const GDC_SP_V_SEQ As Integer = 16 'シーケンス番号(VARIABLE)    char[4]型
    Public Const GDC_SP_SEQ As Integer = 20 'シーケンス番号            long型
    Public Const GDC_SP_M_CTL As Integer = 24 'メッセージ制御             long型
    Public Const GDC_SP_ULS As Integer = 28 '上位レイヤーサイズ  短いデータ    short型
    '以上 FLNヘッダー項目 設定不要 SetHistorにより自動で設定
    Public Const GDC_SP_M_SZ As Integer = 30 'メッセージサイズ          short型
    Public Const GDC_SP_M_ADD As Integer = 32 'メッセージ先頭アドレス      long型
    Public Const GDC_SP_MFT As Integer = 36 'メッセージ方向追跡        char型
    Public Const GDC_SP_M_RLT As Integer = 37 'メッセージ応答期待        char型
    Public Const GDC_SP_RESERVE1 As Integer = 38 '予備１                  short型(reserve)
    Public Const GDC_SP_TCD As Integer = 40 'トランザクションコード     short型
    Public Const GDC_SP_VER As Integer = 42 'バージョン                short型
    Public Const GDC_SP_C_ADD1 As Integer = 44 '制御情報１先頭アドレス   short型
    Public Const GDC_SP_C_SZ1 As Integer = 46 '制御情報１サイズ       short型
    Public Const GDC_SP_C_ADD2 As Integer = 48 '制御情報２先頭アドレス   short型
    Public Const GDC_SP_C_SZ2 As Integer = 50 '制御情報２サイズ       short型
    Public Const GDC_SP_MODE As Integer = 52 'データモード          short型
    Public Const GDC_SP_P_TYPE As Integer = 54 'ポートタイプ         char型
    Public Const GDC_SP_PRI As Integer = 55 '優先度               char型
    Public Const GDC_SP_CBN As Integer = 56 '制御ブロック番号     char型
    Public Const GDC_SP_TBN As Integer = 57 '送信部本体番号     char型
    Public Const GDC_SP_BSIZE As Integer = 58 'バッファーサイズ          short型
    Public Const GDC_SP_LKS As Integer = 60 '送信側発信多重度       char型
    Public Const GDC_SP_TW As Integer = 61 '充填枠              char型
    ''' <summary>
    ''' Route count closes the header: offset 62 plus 2 bytes makes 64 bytes in all.
    ''' </summary>
    Public Const GDC_SP_RCT As Integer = 62 'ルート計数               short型

    'LAN
    Public Const GDC_LN_H_TYPE As Integer = 4 'ヘッダー種別設定           char型
    Public Const GDC_LN_TFL As Integer = 4 'トータルフレン長        long型
    Public Const GDC_LN_SA As Integer = 3 'FLN送信元ノード番号     char[3]型
    Public Const GDC_LN_SNA As Integer = 1 '送信元FLNネットワーク番号  char型
    Public Const GDC_LN_DA As Integer = 3 'FLN宛先ノード番号     char[3]型
    Public Const GDC_LN_DNA As Integer = 1 '宛先FLNネットワーク番号  char型
    '以上 UDPヘッダー項目 子局⇒UDP変換機 設定不要 SetHWistorの呼出し内で設定
    Public Const GDC_LN_V_SEQ As Integer = 4 'シーケンス番号(VARIABLE)    char[4]型
    Public Const GDC_LN_SEQ As Integer = 4 'シーケンス番号            long型
    Public Const GDC_LN_M_CTL As Integer = 4 'メッセージ制御             long型
    Public Const GDC_LN_ULS As Integer = 2 '上位レイヤーサイズ  短いデータ    short型
    '以上 FLNヘッダー項目 設定不要 SetHistorにより自動で設定
    Public Const GDC_LN_M_SZ As Integer = 2 'メッセージサイズ          short型
    Public Const GDC_LN_M_ADD As Integer = 4 'メッセージ先頭アドレス      long型
    Public Const GDC_LN_MFT As Integer = 1 'メッセージ方向追跡        char型
    Public Const GDC_LN_M_RLT As Integer = 1 'メッセージ応答期待        char型
    Public Const GDC_LN_RESERVE1 As Integer = 2 '予備１                  short型(reserve)
    Public Const GDC_LN_TCD As Integer = 2 'トランザクションコード     short型
    Public Const GDC_LN_VER As Integer = 2 'バージョン                short型
    Public Const GDC_LN_C_ADD1 As Integer = 2 '制御情報１先頭アドレス   short型
    Public Const GDC_LN_C_SZ1 As Integer = 2 '制御情報１サイズ       short型
    Public Const GDC_LN_C_ADD2 As Integer = 2 '制御情報２先頭アドレス   short型
    Public Const GDC_LN_C_SZ2 As Integer = 2 '制御情報２サイズ       short型
    Public Const GDC_LN_MODE As Integer = 2 'データモード          short型
    Public Const GDC_LN_P_TYPE As Integer = 1 'ポートタイプ         char型
    Public Const GDC_LN_PRI As Integer = 1 '優先度               char型
    Public Const GDC_LN_CBN As Integer = 1 '制御ブロック番号     char型
    Public Const GDC_LN_TBN As Integer = 1 '送信部本体番号     char型
    Public Const GDC_LN_BSIZE As Integer = 2 'バッファーサイズ          short型
    Public Const GDC_LN_LKS As Integer = 1 '送信側発信多重度       char型
    Public Const GDC_LN_TW As Integer = 1 '充填枠              char型
    Public Const GDC_LN_RCT As Integer = 2 'ルート計数               short型

    'エンドコード
    Public Const GDC_SYSE_11 As Integer = 111 '初期化せい１		シーケンス番号異常
    Public Const GDC_SYSE_19 As Integer = 119 '初期化せい１		ヘッダー項目異常
    Public Const GDC_SYSE_21 As Integer = 121 '初期化せい２		イニシャルパラメータ異常
    Public Const GDC_SYSE_22 As Integer = 122 '初期化せい２		割り付け領域異常
    Public Const GDC_SYSE_29 As Integer = 129 '初期化せい２		回線数オーバー
    Public Const GDC_PARE_11 As Integer = 211 'パラメータ異常(API)	シーケンス番号異常
    Public Const GDC_PARE_12 As Integer = 212 'パラメータ異常(API)	送信FLNアドレス異常
    Public Const GDC_PARE_21 As Integer = 221 'パラメータ異常(RTU)	シーケンス番号異常
    Public Const GDC_PARE_22 As Integer = 222 'パラメータ異常(RTU)	送信FLNアドレス異常
    Public Const GDC_SENE_11 As Integer = 311 '送信異常(ドライバ)	シーケンス番号異常
    Public Const GDC_SENE_12 As Integer = 312 '送信異常(ドライバ)	送信FLNアドレス異常
    Public Const GDC_SENE_21 As Integer = 321 '送信異常(RTU)	シーケンス番号異常
    Public Const GDC_SENE_22 As Integer = 322 '送信異常(RTU)	送信FLNアドレス異常
    Public Const GDC_RECE_11 As Integer = 411 '受信異常(ドライバ)	シーケンス番号異常
    Public Const GDC_RECE_21 As Integer = 421 '受信異常(RTU)	シーケンス番号異常
    ''' <summary>
    ''' The tens digit gives the case: 1 is AID request, 2 is return line cut. The ones digit gives
    ''' the direction: 1 is response receive timeout, 2 is response send timeout.
    ''' </summary>
    Public Const GDC_TIME_11 As Integer = 911 'ｲﾝﾀｰﾊﾞｰﾙﾀｲﾑｱｳﾄ AID請求		応答受信タイムアウト
    Public Const GDC_TIME_12 As Integer = 912 'ｲﾝﾀｰﾊﾞｰﾙﾀｲﾑｱｳﾄ AID請求		応答送信タイムアウト
    Public Const GDC_TIME_21 As Integer = 921 'ｲﾝﾀｰﾊﾞｰﾙﾀｲﾑｱｳﾄ 返送回線切		応答受信タイムアウト
    Public Const GDC_TIME_22 As Integer = 922 'ｲﾝﾀｰﾊﾞｰﾙﾀｲﾑｱｳﾄ 返送回線切		応答送信タイムアウト

End Module
