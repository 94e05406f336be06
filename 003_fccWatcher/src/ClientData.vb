Module ClientData

    Public Const ClientRegKey As String = "Software\FileCreateChecker\Client"

    Public UserName As String
    Public MachineName As String
    Public WkPath As String
    Public Intvl As Integer                 ' 監視間隔
    Public ConfigWk As String
    Public IP As String
    Public ZeroFileSend As Boolean          ' ゼロバイトのファイル作成も送る
    Public FDDTreat As String               ' FDD監視 (Y または空で監視)
    Public FDDCount As Integer
    Public FDDDriveName() As String         ' 1から
    Public HDDTreat As String               ' 固定ドライブ監視
    Public NetDTreat As String              ' ネットワークドライブ監視
    Public RamDTreat As String              ' ラムディスク監視
    Public ChangeWatch As Boolean
    Public DeleteWatch As Boolean
    Public RenameWatch As Boolean
    Public TimerIntvl As Integer            ' 送信間隔（ミリ秒）
    Public EndIntvl As Integer              ' 終了時の再送間隔（秒）
    Public KickLoop As Integer              ' 終了時の再送回数
    Public FCSEndFlag As Boolean
    Public FCSLoopCnt As Integer
    Public StabPath As String

End Module
