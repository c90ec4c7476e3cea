' Stand-in for the third-party Visual Basic Power Packs PrintForm component (not served by any
' registry here): prints an image of a form through a PrintDocument, or shows its print preview.
Imports System.ComponentModel
Imports System.Drawing.Printing

Public Class PrintForm
    Inherits Component

    Public Property Form As Form
    Public Property DocumentName As String = "document"
    Public Property PrintAction As PrintAction = PrintAction.PrintToPrinter
    Public Property PrinterSettings As PrinterSettings
    Public Property PrintFileName As String

    Public Sub New()
    End Sub

    Public Sub New(ByVal container As IContainer)
        container.Add(Me)
    End Sub

    ''' <summary>Takes an image of Form's client area as it shows on screen now and sends it where PrintAction says.</summary>
    Public Sub Print()
        Dim shot As New Bitmap(Form.ClientSize.Width, Form.ClientSize.Height)
        Using g As Graphics = Graphics.FromImage(shot)
            g.CopyFromScreen(Form.PointToScreen(Point.Empty), Point.Empty, Form.ClientSize)
        End Using
        Dim doc As New PrintDocument With {.DocumentName = DocumentName}
        If PrinterSettings IsNot Nothing Then doc.PrinterSettings = PrinterSettings
        AddHandler doc.PrintPage, Sub(sender As Object, e As PrintPageEventArgs)
                                      ' The image keeps its proportions and is shrunk only to fit the margins.
                                      Dim m As Rectangle = e.MarginBounds
                                      Dim scale As Double = Math.Min(1, Math.Min(m.Width / shot.Width, m.Height / shot.Height))
                                      e.Graphics.DrawImage(shot, m.X, m.Y, CSng(shot.Width * scale), CSng(shot.Height * scale))
                                  End Sub
        Select Case PrintAction
            Case PrintAction.PrintToPreview
                Using dlg As New PrintPreviewDialog With {.Document = doc}
                    dlg.ShowDialog(Form)
                End Using
            Case PrintAction.PrintToFile
                doc.PrinterSettings.PrintToFile = True
                doc.PrinterSettings.PrintFileName = PrintFileName
                doc.Print()
            Case Else
                doc.Print()
        End Select
        doc.Dispose()
        shot.Dispose()
    End Sub
End Class
