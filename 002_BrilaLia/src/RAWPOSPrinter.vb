Imports System.Drawing.Printing

''' <summary>Sends label/ticket text (e.g. ZPL) to a named printer.</summary>
Public Module RAWPOSPrinter

    ''' <summary>Prints the text on the named printer, one page, in a fixed-width font. False when that printer is not installed.</summary>
    Public Function SendStringToPrinter(ByVal printerName As String, ByVal text As String) As Boolean
        If Not PrinterSettings.InstalledPrinters.Cast(Of String)().Contains(printerName) Then Return False
        Using doc As New PrintDocument()
            doc.PrinterSettings.PrinterName = printerName
            doc.DocumentName = "RAWPOSPrinter"
            AddHandler doc.PrintPage, Sub(sender, e)
                                          Using f As New Font(FontFamily.GenericMonospace, 9)
                                              e.Graphics.DrawString(text, f, Brushes.Black, e.MarginBounds)
                                          End Using
                                      End Sub
            doc.Print()
        End Using
        Return True
    End Function
End Module
