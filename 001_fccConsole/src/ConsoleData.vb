''' <summary>
''' Holds the state that the console forms share. AccessInfoTbl holds the loaded rows, and TBLSort
''' orders them using IMSort and IUSort. DispDataS and PrintData carry the shown tab and its text to
''' printing. The user and machine choice tables come in a normal set and an OP set. The assign
''' buttons set OPFlag before the shared dialog opens, then read one set back for their labels.
''' </summary>
Module ConsoleData

    ''' <summary>
    ''' One AccessInfo row as AccessInfoSet reads it (columns 0 to 18), with the department it was
    ''' read for.
    ''' </summary>
    Public Structure AccessInfo_Str
        ''' <summary>
        ''' DispEdit reads C, M, D, R, X, Y and U, and shows any other value, empty included, as a
        ''' server communication error.
        ''' </summary>
        Dim Kind As String
        Dim CreateDate As DateTime
        Dim UpdateDate As DateTime
        Dim DeleteDate As DateTime
        Dim DriveName As String
        Dim VolLabel As String
        Dim FileSystem As String
        Dim SerialNo As String
        Dim FileName As String
        ''' <summary>
        ''' A zero size makes DispEdit label the name as a folder and leave the size out.
        ''' </summary>
        Dim FileSize As Integer
        Dim UserName As String
        Dim MachineName As String
        Dim IR As Integer
        Dim DR As DateTime
        Dim BR As Boolean
        Dim SR1 As String
        Dim SR2 As String
        Dim Rno As Integer
        Dim OparationDate As DateTime
        Dim TargetSection As String
    End Structure

    Public Structure UserInfo_Str
        Dim UserName As String
    End Structure

    Public Structure MachineInfo_Str
        Dim MachineName As String
    End Structure

    Public Structure SectionInfo_Str
        Dim SectionName As String
    End Structure

    Public Const DefaultWarningCount As Integer = 1000

    ''' <summary>
    ''' TBLSort orders only indices 1 to AccessInfoTblCount, so the count must not pass the array's
    ''' upper bound.
    ''' </summary>
    Public AccessInfoTbl() As AccessInfo_Str        ' 1から
    Public AccessInfoTblCount As Integer
    ''' <summary>
    ''' Holds one entry while TBLSort swaps a neighbouring pair.
    ''' </summary>
    Public AccessInfoWk As AccessInfo_Str
    Public WarningCount As Integer
    Public StopFlag As Boolean
    Public StopSw As Boolean
    Public DispToY As Integer
    Public DispToM As Integer
    Public SelectSection As String = ""
    Public IMSort As Boolean
    Public IUSort As Boolean
    ''' <summary>
    ''' Set to the tab index plus one, so 0 means no tab is shown; PrintEdit reads list DispDataS -
    ''' 1.
    ''' </summary>
    Public DispDataS As Integer
    Public OPFlag As Boolean
    ''' <summary>
    ''' PrintEdit ends each line with CRLF, and PrintFinalEdit cuts the last two characters before
    ''' splitting.
    ''' </summary>
    Public PrintData As String = ""

    ' 指定種別 1:ユーザ(マシン)指定 2:部署指定のみ 3:部署指定以下全て
    Public UserAssignKind As Integer
    ''' <summary>
    ''' The assign labels read entry 1 only while this count is above 0.
    ''' </summary>
    Public UserInfoCnt As Integer
    Public UserInfoTbl() As UserInfo_Str             ' 1から
    Public SectionInfoCnt As Integer
    Public SectionInfoTbl() As SectionInfo_Str       ' 1から
    Public OPUserAssignKind As Integer
    Public OPUserInfoCnt As Integer
    Public OPUserInfoTbl() As UserInfo_Str
    Public OPSectionInfoCnt As Integer
    Public OPSectionInfoTbl() As SectionInfo_Str

    Public MachineAssignKind As Integer
    Public MachineInfoCnt As Integer
    Public MachineInfoTbl() As MachineInfo_Str
    Public MSectionInfoCnt As Integer
    Public MSectionInfotbl() As SectionInfo_Str
    Public OPMachineAssignKind As Integer
    Public OPMachineInfoCnt As Integer
    Public OPMachineInfoTbl() As MachineInfo_Str
    Public OPMSectionInfoCnt As Integer
    Public OPMSectionInfoTbl() As SectionInfo_Str

End Module
