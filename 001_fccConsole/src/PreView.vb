''' <summary>
''' 印刷プレビュー画面: PrintFinalEdit hands it PrintDocument1.
''' </summary>
Public Class PreView
    Inherits System.Windows.Forms.PrintPreviewDialog

End Class
