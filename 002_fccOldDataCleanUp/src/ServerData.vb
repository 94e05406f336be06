Module ServerData

    Public Const Ext As String = "fcc"

    Public Title1 As String
    ''' <summary>
    ''' This key becomes the .sreg file path under CommonApplicationData.
    ''' </summary>
    Public Const RegKey As String = "Software\FileCreateChecker\Server"
    Public Const RegIP As String = "IPAddress"
    Public Const RegPort As String = "PortNo"
    Public Const regMode As String = "Mode"
    ''' <summary>
    ''' The value keeps this exact spelling because the file entry is looked up by this name.
    ''' </summary>
    Public Const RegCleanUpEndRequest As String = "CleanUpEndRequerst"
    Public Const RegCleanUpworking As String = "CleanUpworking"
    Public Const RegServerEndrequest As String = "EndRequest"

    Public RegWk As String
    Public ApPath As String
    Public DBPath As String
    Public DBFullPath As String
    Public DBName As String
    Public PortNo As String
    Public Mode As String
    Public TimerTime As Integer
    Public TimerDay As Integer
    Public TimerMonth As Integer
    Public Const RegTimerTime As String = "RegTimerTime"
    Public Const RegTimerDay As String = "RegTimerDay"
    Public Const RegTimerMonth As String = "RegTimerMonth"

End Module
