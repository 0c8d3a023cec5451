Imports System.Drawing.Printing

''' <summary>Printing of the program's graphs: the graph's picture on one page, fitted to its margins.</summary>
Friend Module PrinterMod

    ''' <summary>Where a print goes besides the printer (none: the printer alone).</summary>
    Friend Enum ExportEnum
        none = 0
    End Enum

    ''' <summary>Asks for a printer and prints the graph's picture on one page, scaled to fit the margins.</summary>
    Friend Sub PrintGeneralGraph(ByVal Graph As RENVEVIAGraph, ByVal Export As ExportEnum)
        Dim Picture As Bitmap = Graph.GetBitmap()
        Using Document As New PrintDocument, Dialog As New PrintDialog
            Document.DocumentName = Graph.FindForm().Text
            Dialog.Document = Document
            If Dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
            AddHandler Document.PrintPage, Sub(sender As Object, e As PrintPageEventArgs)
                                               Dim Scale As Single = Math.Min(e.MarginBounds.Width / CSng(Picture.Width), e.MarginBounds.Height / CSng(Picture.Height))
                                               e.Graphics.DrawImage(Picture, e.MarginBounds.Left, e.MarginBounds.Top, Picture.Width * Scale, Picture.Height * Scale)
                                           End Sub
            Document.Print()
        End Using
    End Sub

End Module
