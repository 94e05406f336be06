''' <summary>
''' ユーザ指定: fills the user choice of tab 2, or with OPFlag that of tab 5.
''' </summary>
Public Class frmUserAssign
    Inherits frmAssign

    Public Sub New()
        MyBase.New()
        Me.Text = "ユーザ指定"
        rbName.Text = "ユーザ指定"
    End Sub

    Protected Overrides Sub SetAssign(ByVal Kind As Integer, ByVal Names As List(Of String), ByVal Sections As List(Of String))
        If OPFlag Then
            OPUserAssignKind = Kind
            UserTblSet(Names, OPUserInfoCnt, OPUserInfoTbl)
            SectionTblSet(Sections, OPSectionInfoCnt, OPSectionInfoTbl)
        Else
            UserAssignKind = Kind
            UserTblSet(Names, UserInfoCnt, UserInfoTbl)
            SectionTblSet(Sections, SectionInfoCnt, SectionInfoTbl)
        End If
    End Sub

    Private Shared Sub UserTblSet(ByVal Names As List(Of String), ByRef Cnt As Integer, ByRef Tbl() As UserInfo_Str)
        Cnt = Names.Count
        ReDim Tbl(Cnt)
        For i As Integer = 1 To Cnt
            Tbl(i).UserName = Names(i - 1)
        Next
    End Sub

End Class
