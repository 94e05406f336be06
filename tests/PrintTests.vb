Imports System.Windows.Forms
Imports fccConsole

''' <summary>プレビュー of the list shown.</summary>
Public Class PrintTests

    Private ReadOnly ThisMonth As Date = DateSerial(Now.Year, Now.Month, 1)

    <Fact>
    Public Sub PreviewShowsTheListedLinesOverSeveralPages()
        ResetDb()
        For i As Integer = 1 To 40
            ' Forty rows a minute apart, more than one printed page holds.
            AddRow("C", "/w/" & i & ".txt", i, "u", "m", ThisMonth.AddMinutes(i))
        Next
        WithConsole(
            Sub(f)
                Dim Pages As Integer = 0
                ' Counting PrintPage events shows how many pages the preview laid out.
                AddHandler f.PrintDocument1.PrintPage, Sub(s, e) Pages = Pages + 1
                f.btnReRead.PerformClick()
                Dim Previews As List(Of Form) = WhenShown("PreView",
                    Sub(p)
                        ' The preview is closed two seconds after it opens, giving it time to lay
                        ' out its pages first.
                        Dim Later As New Timer With {.Interval = 2000}
                        AddHandler Later.Tick, Sub()
                                                   Later.Stop()
                                                   p.Close()
                                               End Sub
                        Later.Start()
                    End Sub)
                f.プレビューZToolStripMenuItem.PerformClick()
                Assert.Single(Previews)
                Assert.True(Pages >= 2, "pages: " & Pages)
                ' PrintData is the list's lines joined by CRLF, with a final CRLF.
                Assert.Equal(String.Join(vbCrLf, Lines(f.lbIchiran)) & vbCrLf, PrintData)
                ' 160 lines: forty records of four.
                Assert.Equal(160, f.lbIchiran.Items.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub PreviewWithNothingListedSaysSo()
        ResetDb()
        WithConsole(
            Sub(f)
                Dim Texts As New List(Of String)
                f.btnReRead.PerformClick()
                ' With nothing listed, the menu click meets a message box, which is answered with
                ' OK.
                Dim Boxes As List(Of Form) = AnswerMessageBox(Texts, "OK")
                Dim Previews As List(Of Form) = WhenShown("PreView", Sub(p) p.Close())
                f.プレビューZToolStripMenuItem.PerformClick()
                Assert.Single(Boxes)
                Assert.Contains("データは表示されていません。", Texts)
                ' No preview form opened.
                Assert.Empty(Previews)
            End Sub)
    End Sub

End Class
