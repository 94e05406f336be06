Module RetrieverData

    Public Const Endrequest As String = "EndRequest"

    Public Port As Integer
    Public EndFlag As Boolean
    Public ProceedFlag As Boolean
    Public LogFmt As LogFmt_STR
    Public LogWk() As String
    Public ProceedCounter As Integer

    ''' <summary>
    ''' Field order follows AccessInfo columns 0 to 17 as read by RecordDataGet. Kind values used in
    ''' this code are 'M', 'C' and 'W'.
    ''' </summary>
    Public Structure LogFmt_STR
        Dim Kind As String
        Dim CreateDate As DateTime
        Dim UpdateDate As DateTime
        Dim DeleteDate As DateTime
        Dim DriveName As String
        Dim VolLabel As String
        Dim SerialNo As String
        Dim FileSystem As String
        Dim FileName As String
        Dim FileSize As Integer
        Dim UserName As String
        Dim MachineName As String
        Dim IR As Integer
        Dim DR As DateTime
        Dim BR As Boolean
        Dim SR1 As String
        Dim SR2 As String
        Dim Rno As Integer              'SQL Rno (Unique No) when data was retrieved, Needless when add data to DB 
        ''' <summary>
        ''' RecordDataGet never sets this field.
        ''' </summary>
        Dim OparationDate As DateTime
    End Structure


End Module
