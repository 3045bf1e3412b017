' Builds a printable PDF count sheet for one aisle of a warehouse and opens it when done. The
' click handler calls GenerarPDF3, which reads the aisle's locations from MySQL and writes them 30
' per page into a four-column table. The last two columns are left blank for hand entry. Each page
' gets the logo, a folio title, the shared header table and an observations block. The folio
' starts at the value in TexFolio and goes up by one per page. The header table is built once and
' added again on every page, while the rows table is emptied after each page. A 1-based row
' counter decides the page breaks and, after the loop, whether a partial last page is still
' pending. Any exception ends in a single error message.
Imports System.Drawing.Printing
Imports System.IO
Imports MerchantBLLWPF
Imports MySqlConnector
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Security.Cryptography
''' <summary>
''' The controls CmbAlmacen, CmbPasillo and TexFolio supply the warehouse, the aisle and the
''' starting folio that GenerarPDF3 reads.
''' </summary>
Public Class InventoryPrintLocation


    ''' <summary>
    ''' The whole report is built and opened synchronously inside this click handler.
    ''' </summary>
    Private Sub BtnImprimir_Click(sender As Object, e As EventArgs) Handles BtnImprimir.Click
        GenerarPDF3()
    End Sub
    ''' <summary>
    ''' The page flow is: first page header, then a table flush plus a new header each time the row
    ''' count reaches a multiple of 30, then a final flush for any rows left over after the loop.
    ''' </summary>
    Private Sub GenerarPDF3()
        ' The margins are 15 points left and right and 10 points top and bottom, on a portrait A4
        ' page.
        Dim miDoc As Document = New Document(PageSize.A4, 15, 15, 10, 10)
        Dim miPdfWriter As PdfWriter
        Dim cb As PdfContentByte
        Dim bf As BaseFont
        Dim DT As New DateTime
        DT = DateTime.Now
        Dim PDF_File As String = ""
        Dim ROUTER As String = ""
        Dim IMAGEN As Image
        Dim NO_STI As String
        Dim CONTA_REP As Integer
        Dim FOLIO As Integer

        ' The export folder is fixed and is created only when it does not exist yet.
        ROUTER = "C:\MerchantExportCOL"
        If System.IO.Directory.Exists(ROUTER) = True Then
        Else
            System.IO.Directory.CreateDirectory(ROUTER)
        End If
        ' Year, month, day, hour, minute and second are joined with padding: 12 Jan 2024 at
        ' 09:05:07 gives "20240112090507". FileMode.Create overwrites a file that already has that
        ' name.
        PDF_File = ROUTER & "\IMPRESION_UBICACIONES_PASILLO_ " & CmbPasillo.Text & "_" & DT.ToString("yyyyMMddHHmmss") & ".pdf"

        Try
            ' FileShare.None and FileMode.Create make opening fail if a file with this name is
            ' held open elsewhere. Because the name includes seconds, that only happens when two
            ' reports for the same aisle are created within the same second.
            miPdfWriter = PdfWriter.GetInstance(miDoc, New FileStream(PDF_File, FileMode.Create, FileAccess.Write, FileShare.None))

            miDoc.Open()                                  'Abrimos el documento
            ' LOGO4.JPG from the program's folder (a relative name becomes a UNC path under Mono);
            ' a missing file ends in the catch.
            IMAGEN = Image.GetInstance(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LOGO4.JPG"))
            CONTA_REP = 0
            ' CInt accepts numeric text and rounds it, so "12.6" becomes 13. Empty or non-numeric
            ' text throws, which lands in the catch with the generic message.
            FOLIO = CInt(TexFolio.Text)


            cb = miPdfWriter.DirectContent

            ' Iniciamos escritura en documento
            miDoc.NewPage()


            ' This text block is closed before each NewPage and reopened after it. It is also
            ' closed at the end and on the no-records path, so begin/end operators stay paired on
            ' every page.
            cb.BeginText() ' Definimos inicio de escritura

            bf = FontFactory.GetFont("Helvetica-Bold", 12, iTextSharp.text.Font.NORMAL).BaseFont
            NO_STI = 0

            ' SetAbsolutePosition puts the logo's lower-left corner at x 10, y 735. On an A4 page
            ' 842 points tall, the 90-point-high logo fills the band from 735 to 825. Adding it
            ' therefore draws it there instead of in the text flow.
            IMAGEN.ScaleAbsolute(450, 90)
            IMAGEN.SetAbsolutePosition(10, 735)

            'Saltos de linea en blanco



            miDoc.Add(New Paragraph(" ",
                                        FontFactory.GetFont("Arial",
                                        8, True, 10, 1, BaseColor.BLACK)))

            'Titulo
            miDoc.Add(New Paragraph("                                                                              FOLIO " & FOLIO & "",
                                        FontFactory.GetFont("Code 128",
                                        18, True, 20, 1, BaseColor.BLACK)))
            ' Because the image is absolutely positioned, the blank paragraphs that follow are
            ' what push the table down below the logo band.
            miDoc.Add(IMAGEN)

            'Salto

            miDoc.Add(New Paragraph(" ",
                                        FontFactory.GetFont("Arial",
                                        8, True, 10, 1, BaseColor.BLACK)))

            'Salto
            miDoc.Add(New Paragraph(" ",
                         FontFactory.GetFont("Arial",
                         8, True, 10, 1, BaseColor.BLACK)))
            'Salto
            miDoc.Add(New Paragraph(" ",
                         FontFactory.GetFont("Arial",
                         8, True, 10, 1, BaseColor.BLACK)))

            ' Together these five blank paragraphs are the vertical gap. The same five are
            ' repeated after each page break so that every page starts at the same height.
            miDoc.Add(New Paragraph(" ",
                                    FontFactory.GetFont("Arial",
                                    8, True, 10, 1, BaseColor.BLACK)))

            miDoc.Add(New Paragraph(" ",
                         FontFactory.GetFont("Arial",
                         8, True, 10, 1, BaseColor.BLACK)))

            Dim ColumnWidths As Single()
            Dim Tabla As PdfPTable
            Dim Tcel As PdfPCell
            ' The widths are relative: 80:100:280:60 out of 520. The third column gets about 54
            ' percent of the width because it takes the handwritten code, SKU and description.
            ColumnWidths = {80, 100, 280, 60}
            ' The header lives in its own table so that it can be added again at the top of every
            ' page, separate from the data rows in Tabla2.
            Tabla = New PdfPTable(4)

            'Asignamos un espacio mayor de ser necesario a la 3era columna
            Tabla.SetWidthPercentage(ColumnWidths, PageSize.A4.Rotate)

            Tcel = New PdfPCell(New Phrase("Id_Ubic", FontFactory.GetFont("Arial",
                                                        12, True, 10, 1, BaseColor.BLACK)))
            Tcel.BackgroundColor = BaseColor.LightGray
            ' A value of 1 means centered, matching Element.ALIGN_CENTER.
            Tcel.HorizontalAlignment = 1
            Tabla.AddCell(Tcel)

            Tcel = New PdfPCell(New Phrase("UBICACION", FontFactory.GetFont("Arial",
                                                        12, True, 10, 1, BaseColor.BLACK)))
            Tcel.BackgroundColor = BaseColor.LightGray
            Tcel.HorizontalAlignment = 1
            Tabla.AddCell(Tcel)

            Tcel = New PdfPCell(New Phrase("CODIGO/SKU/DESCRIPCION", FontFactory.GetFont("Arial",
                                                        12, True, 10, 1, BaseColor.BLACK)))
            Tcel.HorizontalAlignment = 1
            Tcel.BackgroundColor = BaseColor.LightGray
            Tabla.AddCell(Tcel)


            Tcel = New PdfPCell(New Phrase("CANT.", FontFactory.GetFont("Arial",
                                                        12, True, 10, 1, BaseColor.BLACK)))
            Tcel.HorizontalAlignment = 1
            Tcel.BackgroundColor = BaseColor.LightGray
            Tabla.AddCell(Tcel)

            Tabla.WidthPercentage = 100

            miDoc.Add(Tabla) 'Agregamos la tabla al cuerpo del 

            Dim ColumnWidths2 As Single()
            Dim Tabla2 As PdfPTable
            ' These widths must stay equal to ColumnWidths so that the row columns line up under
            ' the separately added header.
            ColumnWidths2 = {80, 100, 280, 60}
            Tabla2 = New PdfPTable(4)

            'Asignamos un espacio mayor de ser necesario a la 3era columna
            Tabla2.SetWidthPercentage(ColumnWidths2, PageSize.A4.Rotate)
            Dim Command As New MySqlCommand
            ' The query takes locations of the chosen aisle in one warehouse, keeps only those
            ' with Y of at least 2, and orders them by OrderID. That order is the order printed on
            ' the sheets.
            Command.CommandText = "SELECT LOCATION, inventoriers_locations_Id FROM inventories_locations_almex WHERE warehouse_id =@almacen AND Y >= 2 AND PASILLO =@pasillo ORDER BY  OrderID;"
            ' The warehouse id is taken as the first two characters of the combo text. Text
            ' shorter than two characters throws, which ends in the catch.
            Command.Parameters.AddWithValue("@almacen", CmbAlmacen.Text.Substring(0, 2))
            Command.Parameters.AddWithValue("@pasillo", CmbPasillo.Text)
            Dim dtUbicaciones = ModelMain._GetDataTable(Command)

            ' On a Nothing result the document is closed after its first page (logo, folio and
            ' header) has been written, and the file is left unopened. Exit Sub still runs the
            ' Finally block.
            If IsNothing(dtUbicaciones) Then
                MsgBox("Sin registros encontrados", vbInformation)
                cb.EndText()
                miDoc.Close()
                Exit Sub
            End If

            ' i is the 1-based number of the current row. It drives the page breaks and the check
            ' after the loop.
            Dim i As Integer = 1
            For Each row As DataRow In dtUbicaciones.Rows

                CONTA_REP = CONTA_REP + 1

                Tcel = New PdfPCell(New Phrase(row("inventoriers_locations_Id").ToString, FontFactory.GetFont("Arial", 13, True, 13, 1, BaseColor.BLACK)))
                Tcel.HorizontalAlignment = 1
                Tabla2.AddCell(Tcel)


                Tcel = New PdfPCell(New Phrase(row("LOCATION").ToString, FontFactory.GetFont("Arial", 13, True, 13, 1, BaseColor.BLACK)))
                Tcel.HorizontalAlignment = 1
                Tabla2.AddCell(Tcel)


                ' The last two cells are deliberately empty so the counter can write in the item
                ' and the quantity by hand.
                Tcel = New PdfPCell(New Phrase("", FontFactory.GetFont("Arial", 14, True, 14, 1, BaseColor.BLACK)))
                Tcel.HorizontalAlignment = 1
                Tabla2.AddCell(Tcel)

                Tcel = New PdfPCell(New Phrase("", FontFactory.GetFont("Arial", 14, True, 14, 1, BaseColor.BLACK)))
                Tcel.HorizontalAlignment = 1
                Tabla2.AddCell(Tcel)

                If i = 30 Then

                    Tabla2.WidthPercentage = 100

                    miDoc.Add(Tabla2)
                    miDoc.Add(New Paragraph(" ",
                                FontFactory.GetFont("Arial",
                                8, True, 10, 1, BaseColor.BLACK)))


                    miDoc.Add(New Paragraph(" OBSERVACIONES: _____________________________________________________________________________________________________",
                        FontFactory.GetFont("Arial",
                        8, True, 10, 1, BaseColor.BLACK)))


                    miDoc.Add(New Paragraph(" _____________________________________________________________________________________________________",
                                FontFactory.GetFont("Arial",
                                8, True, 10, 1, BaseColor.BLACK)))


                    miDoc.Add(New Paragraph(" _____________________________________________________________________________________________________",
                                FontFactory.GetFont("Arial",
                                8, True, 10, 1, BaseColor.BLACK)))


                    miDoc.Add(New Paragraph(" _____________________________________________________________________________________________________",
                                FontFactory.GetFont("Arial",
                                8, True, 10, 1, BaseColor.BLACK)))
                    ' Each closed page advances the folio. For example, a starting folio of 100
                    ' gives pages titled 100, 101, 102.
                    FOLIO = FOLIO + 1

                    cb.EndText()
                    miDoc.NewPage()
                    cb.BeginText()

                    If i = dtUbicaciones.Rows.Count Then
                        Exit For
                    End If

                    ' Scale and position are set again before the logo is reused on the new page,
                    ' so it lands in the same top band.
                    IMAGEN.ScaleAbsolute(450, 90)
                    IMAGEN.SetAbsolutePosition(10, 735)
                    miDoc.Add(IMAGEN)

                    'Saltos de linea en blanco

                    miDoc.Add(New Paragraph(" ",
                                            FontFactory.GetFont("Arial",
                                            8, True, 10, 1, BaseColor.BLACK)))

                    'Titulo
                    miDoc.Add(New Paragraph("                                                                              FOLIO " & FOLIO & "",
                                            FontFactory.GetFont("Code 128",
                                            18, True, 20, 1, BaseColor.BLACK)))
                    miDoc.Add(New Paragraph(" ",
                                        FontFactory.GetFont("Arial",
                                        8, True, 10, 1, BaseColor.BLACK)))

                    miDoc.Add(New Paragraph(" ",
                                        FontFactory.GetFont("Arial",
                                        8, True, 10, 1, BaseColor.BLACK)))
                    miDoc.Add(New Paragraph(" ",
                                 FontFactory.GetFont("Arial",
                                 8, True, 10, 1, BaseColor.BLACK)))
                    miDoc.Add(New Paragraph(" ",
                                 FontFactory.GetFont("Arial",
                                 8, True, 10, 1, BaseColor.BLACK)))
                    miDoc.Add(New Paragraph(" ",
                                 FontFactory.GetFont("Arial",
                                 8, True, 10, 1, BaseColor.BLACK)))


                    Tabla.WidthPercentage = 100

                    miDoc.Add(Tabla) 'Agregamos la tabla al cuerpo del 

                    ' Clearing the rows leaves Tabla2 ready for the next 30 rows. Without it,
                    ' earlier pages' rows would be printed again.
                    Tabla2.Rows.Clear()


                End If

                ' The i <> 30 condition keeps row 30 from running both blocks. Apart from a
                ' slightly wider title padding, the steps mirror the first block.
                If i Mod 30 = 0 And i <> 30 And i <> 0 Then

                    Tabla2.WidthPercentage = 100

                    miDoc.Add(Tabla2)
                    miDoc.Add(New Paragraph(" ",
                                FontFactory.GetFont("Arial",
                                8, True, 10, 1, BaseColor.BLACK)))


                    miDoc.Add(New Paragraph(" OBSERVACIONES: _____________________________________________________________________________________________________",
                        FontFactory.GetFont("Arial",
                        8, True, 10, 1, BaseColor.BLACK)))


                    miDoc.Add(New Paragraph(" _____________________________________________________________________________________________________",
                                FontFactory.GetFont("Arial",
                                8, True, 10, 1, BaseColor.BLACK)))


                    miDoc.Add(New Paragraph(" _____________________________________________________________________________________________________",
                                FontFactory.GetFont("Arial",
                                8, True, 10, 1, BaseColor.BLACK)))


                    miDoc.Add(New Paragraph(" _____________________________________________________________________________________________________",
                                FontFactory.GetFont("Arial",
                                8, True, 10, 1, BaseColor.BLACK)))
                    FOLIO = FOLIO + 1

                    cb.EndText()
                    miDoc.NewPage()
                    cb.BeginText()

                    ' An Exit For here leaves i equal to the row count, for example 60 of 60, so
                    ' no extra partial page is written after the loop.
                    If i = dtUbicaciones.Rows.Count Then
                        Exit For
                    End If

                    IMAGEN.ScaleAbsolute(450, 90)
                    IMAGEN.SetAbsolutePosition(10, 735)
                    miDoc.Add(IMAGEN)

                    'Saltos de linea en blanco

                    miDoc.Add(New Paragraph(" ",
                                            FontFactory.GetFont("Arial",
                                            8, True, 10, 1, BaseColor.BLACK)))

                    'Titulo
                    miDoc.Add(New Paragraph("                                                                                FOLIO " & FOLIO & "",
                                            FontFactory.GetFont("Code 128",
                                            18, True, 20, 1, BaseColor.BLACK)))
                    miDoc.Add(New Paragraph(" ",
                                        FontFactory.GetFont("Arial",
                                        8, True, 10, 1, BaseColor.BLACK)))

                    miDoc.Add(New Paragraph(" ",
                                        FontFactory.GetFont("Arial",
                                        8, True, 10, 1, BaseColor.BLACK)))
                    miDoc.Add(New Paragraph(" ",
                                 FontFactory.GetFont("Arial",
                                 8, True, 10, 1, BaseColor.BLACK)))
                    miDoc.Add(New Paragraph(" ",
                                 FontFactory.GetFont("Arial",
                                 8, True, 10, 1, BaseColor.BLACK)))
                    miDoc.Add(New Paragraph(" ",
                                 FontFactory.GetFont("Arial",
                                 8, True, 10, 1, BaseColor.BLACK)))


                    Tabla.WidthPercentage = 100

                    miDoc.Add(Tabla) 'Agregamos la tabla al cuerpo del 

                    Tabla2.Rows.Clear()


                End If

                ' i is incremented after the page checks, so a loop that runs to its end leaves i
                ' one past the row count.
                i += 1

            Next

            ' With 45 rows the loop ends with i at 46, so the 15 leftover rows are flushed with
            ' their footer. With 60 rows, Exit For leaves i at 60, the counts match, and nothing
            ' more is added. With an empty result, i stays 1, so the footer block still runs with
            ' no data rows.
            If i = dtUbicaciones.Rows.Count Then

            Else
                Tabla2.WidthPercentage = 100

                miDoc.Add(Tabla2)
                miDoc.Add(New Paragraph(" ",
                            FontFactory.GetFont("Arial",
                            8, True, 10, 1, BaseColor.BLACK)))


                miDoc.Add(New Paragraph(" OBSERVACIONES: _____________________________________________________________________________________________________",
                    FontFactory.GetFont("Arial",
                    8, True, 10, 1, BaseColor.BLACK)))


                miDoc.Add(New Paragraph(" _____________________________________________________________________________________________________",
                            FontFactory.GetFont("Arial",
                            8, True, 10, 1, BaseColor.BLACK)))


                miDoc.Add(New Paragraph(" _____________________________________________________________________________________________________",
                            FontFactory.GetFont("Arial",
                            8, True, 10, 1, BaseColor.BLACK)))


                miDoc.Add(New Paragraph(" _____________________________________________________________________________________________________",
                            FontFactory.GetFont("Arial",
                            8, True, 10, 1, BaseColor.BLACK)))

                FOLIO = FOLIO + 1
            End If

            ' The tables and counters are reset before the document is finished. Nothing after
            ' this point reads them.
            Tabla2.Rows.Clear()
            Tabla.Rows.Clear()
            CONTA_REP = 0

            NO_STI = 0
            i = 0

            cb.EndText()
            ' Flush pushes the buffered content out, and Close then finishes the PDF and releases
            ' the file stream.
            miPdfWriter.Flush()                           'volcamos los buffers en el documento
            miDoc.Close()

            ' This is reached only when every step succeeded. It hands the finished file path to
            ' Process.Start so that the file opens for viewing.
            Process.Start(PDF_File)

        Catch ex As Exception
            ' Every failure shows this same message about an open document. That includes a
            ' non-numeric folio, short warehouse text, a missing logo file or a database error.
            MsgBox("Error al crear el PDF, verifique que el Documento no se encuentre abierto", vbCritical)
        Finally
            ' The Finally block runs on success, on an exception and on the no-records Exit Sub.
            cb = Nothing
            miPdfWriter = Nothing
            miDoc = Nothing
        End Try
    End Sub
End Class
