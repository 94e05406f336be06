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

    ' 送信レコードの日付の書式
    Public Const LogDateFmt As String = "yyyy/MM/dd HH:mm:ss.fff"

    ''' <summary>
    ''' One record as fccWatcher sends it to the log server: the AccessInfo fields that the server
    ''' stores, tab-separated, ending in a line feed.
    ''' </summary>
    Public Function LogRecordEdit(ByVal Log As LogFmt_STR) As String
        With Log
            Return String.Join(vbTab, New String() {.Kind, _
                .CreateDate.ToString(LogDateFmt, Globalization.CultureInfo.InvariantCulture), _
                .UpdateDate.ToString(LogDateFmt, Globalization.CultureInfo.InvariantCulture), _
                .DeleteDate.ToString(LogDateFmt, Globalization.CultureInfo.InvariantCulture), _
                .DriveName, .VolLabel, .FileSystem, .SerialNo, .FileName, .FileSize.ToString, .UserName, .MachineName, _
                .OparationDate.ToString(LogDateFmt, Globalization.CultureInfo.InvariantCulture)}) & vbLf
        End With
    End Function

    ''' <summary>
    ''' Reads a record that LogRecordEdit wrote, filling the reserve fields. A date it leaves empty
    ''' takes the operation date.
    ''' </summary>
    Public Function LogRecordGet(ByVal Record As String) As LogFmt_STR
        Dim Fld() As String = Record.TrimEnd(vbCr, vbLf).Split(vbTab)
        Dim Log As New LogFmt_STR
        Dim Dates(3) As DateTime
        Dim i As Integer

        Dates(0) = DateTime.ParseExact(Fld(12), LogDateFmt, Globalization.CultureInfo.InvariantCulture)
        For i = 1 To 3
            If Fld(i) = "" Then
                Dates(i) = Dates(0)
            Else
                Dates(i) = DateTime.ParseExact(Fld(i), LogDateFmt, Globalization.CultureInfo.InvariantCulture)
            End If
        Next
        With Log
            .Kind = Fld(0)
            .CreateDate = Dates(1)
            .UpdateDate = Dates(2)
            .DeleteDate = Dates(3)
            .DriveName = Fld(4)
            .VolLabel = Fld(5)
            .FileSystem = Fld(6)
            .SerialNo = Fld(7)
            .FileName = Fld(8)
            .FileSize = Integer.Parse(Fld(9))
            .UserName = Fld(10)
            .MachineName = Fld(11)
            .OparationDate = Dates(0)
            .IR = 0
            .DR = Dates(0)
            .BR = False
            .SR1 = ""
            .SR2 = ""
        End With
        Return Log
    End Function

End Module
