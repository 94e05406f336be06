''' <summary>
''' マシン指定: fills the machine choice of tab 3, or with OPFlag that of tab 6.
''' </summary>
Public Class frmMachineAssign
    Inherits frmAssign

    Public Sub New()
        MyBase.New()
        Me.Text = "マシン指定"
        rbName.Text = "マシン指定"
        NameColumn = "MachineName"
    End Sub

    Protected Overrides Sub SetAssign(ByVal Kind As Integer, ByVal Names As List(Of String), ByVal Sections As List(Of String))
        If OPFlag Then
            OPMachineAssignKind = Kind
            MachineTblSet(Names, OPMachineInfoCnt, OPMachineInfoTbl)
            SectionTblSet(Sections, OPMSectionInfoCnt, OPMSectionInfoTbl)
        Else
            MachineAssignKind = Kind
            MachineTblSet(Names, MachineInfoCnt, MachineInfoTbl)
            SectionTblSet(Sections, MSectionInfoCnt, MSectionInfotbl)
        End If
    End Sub

    Private Shared Sub MachineTblSet(ByVal Names As List(Of String), ByRef Cnt As Integer, ByRef Tbl() As MachineInfo_Str)
        Cnt = Names.Count
        ReDim Tbl(Cnt)
        For i As Integer = 1 To Cnt
            Tbl(i).MachineName = Names(i - 1)
        Next
    End Sub

End Class
