Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

''' <summary>
''' Error list report (rows of gudtSITZM with mintERR &lt;&gt; 0, the columns of the error CSV).
''' gintPrintType 1 shows its pages on screen, 2 prints it, 3 writes it as a PDF into
''' gobjCommDB.mstrCSV_Write_File_Name. Drawn with System.Drawing.Printing.
''' </summary>
Public Class mFrmRptPrint
    Inherits System.Windows.Forms.Form

    Private WithEvents mobjDoc As New PrintDocument
    Private WithEvents pnlView As New FlowLayoutPanel
    Private WithEvents cmdExit As New Button
    ''' <summary>
    ''' Indexes into gudtSITZM of the rows that have errors, built in Load and paged by
    ''' FncPage_Draw.
    ''' </summary>
    Private mintRows() As Integer
    ''' <summary>
    ''' Zero-based page counter for printing: BeginPrint resets it and each PrintPage advances it.
    ''' </summary>
    Private mintPage As Integer

    'A4横 (1/100インチ)
    Private Const PAGE_W As Integer = 1169
    Private Const PAGE_H As Integer = 827
    Private Const ROW_H As Integer = 18
    ''' <summary>
    ''' Widths of columns 0 to 7 add up to 600, so the message column starts 600 to the right of the
    ''' margin and has no limit on its right side; the closing 0 is never read.
    ''' </summary>
    Private ReadOnly mintColW() As Integer = {50, 80, 50, 70, 90, 40, 120, 100, 0}

    Public Sub New()
        Me.Text = "エラーリスト"
        Me.ClientSize = New Size(1000, 700)
        Me.KeyPreview = True
        Me.StartPosition = FormStartPosition.CenterScreen
        cmdExit.Text = "F1" & vbCrLf & "戻る"
        cmdExit.Dock = DockStyle.Bottom
        cmdExit.Height = 40
        pnlView.Dock = DockStyle.Fill
        pnlView.AutoScroll = True
        pnlView.FlowDirection = FlowDirection.TopDown
        pnlView.WrapContents = False
        pnlView.BackColor = Color.Gray
        Me.Controls.Add(pnlView)
        Me.Controls.Add(cmdExit)
        mobjDoc.DefaultPageSettings.Landscape = True
        mobjDoc.DefaultPageSettings.Margins = New Margins(40, 40, 40, 40)
        ' StandardPrintController prints without the progress dialog that PrintDocument shows by
        ' default.
        mobjDoc.PrintController = New StandardPrintController
    End Sub

    Private Sub mFrmRptPrint_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim lstRows As New List(Of Integer)
        ' Starts at 1, so element 0 of gudtSITZM is never listed.
        For intRow As Integer = 1 To gudtSITZM.Length - 1
            If gudtSITZM(intRow).mintERR <> 0 Then lstRows.Add(intRow)
        Next
        mintRows = lstRows.ToArray
        mobjDoc.DocumentName = gHeaderTitle
    End Sub

    Private Sub mFrmRptPrint_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Select Case gintPrintType
            Case 1  '画面
                For Each bmp As Bitmap In FncPage_Images()
                    ' 940 by 665 keeps the 1169:827 page ratio (about 1.41), so stretching does
                    ' not distort the page.
                    pnlView.Controls.Add(New PictureBox With {.Image = bmp, .Size = New Size(940, 665), .SizeMode = PictureBoxSizeMode.StretchImage})
                Next
            Case 2  '印刷
                If gstrPrinterNm <> "" Then
                    mobjDoc.PrinterSettings.PrinterName = gstrPrinterNm
                ElseIf gstrIniプリンター <> "" Then
                    mobjDoc.PrinterSettings.PrinterName = gstrIniプリンター
                End If
                ' Print runs BeginPrint and every PrintPage before it returns, so the form closes
                ' only after the whole list has been sent.
                mobjDoc.Print()
                Me.Close()
            Case 3  'PDF
                Call subPDF_Write(gobjCommDB.mstrCSV_Write_File_Name)
                Me.Close()
        End Select
    End Sub

    Private Sub mFrmRptPrint_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1, Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub mobjDoc_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles mobjDoc.BeginPrint
        ' Without this reset a second Print would continue from the last page number and draw
        ' nothing.
        mintPage = 0
    End Sub

    Private Sub mobjDoc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles mobjDoc.PrintPage
        e.HasMorePages = FncPage_Draw(e.Graphics, mintPage, e.MarginBounds)
        mintPage += 1
    End Sub

    ''' <summary>Rows of one page.</summary>
    Private Function FncRowsPerPage(ByVal rctArea As Rectangle) As Integer
        ' 70 hundredths of an inch are kept for the title and headings; with 40 margins the area
        ' is 747 high, giving (747 - 70) \ 18 = 37 rows; the minimum of 1 keeps the page count
        ' from dividing by zero.
        Return Math.Max((rctArea.Height - 70) \ ROW_H, 1)
    End Function

    ''' <summary>Draws page intPage (0-based) into rctArea (1/100 inch); True while more pages follow.</summary>
    Private Function FncPage_Draw(ByVal g As Graphics, ByVal intPage As Integer, ByVal rctArea As Rectangle) As Boolean
        Dim intPerPage As Integer = FncRowsPerPage(rctArea)
        ' Rounds up: 80 rows at 37 per page give (80 + 36) \ 37 = 3 pages; with no error rows it
        ' is still 1 page, with headings only.
        Dim intPages As Integer = Math.Max((mintRows.Length + intPerPage - 1) \ intPerPage, 1)
        Dim strHead() As String
        Dim intX As Integer
        Dim intY As Integer

        With gudt帳票ヘッダー項目Data(0)
            strHead = New String() {.mstrHeaderNm1, .mstrHeaderNm2, .mstrHeaderNm3, .mstrHeaderNm4, .mstrHeaderNm5,
                                    .mstrHeaderNm6, .mstrHeaderNm7, .mstrHeaderNm8, .mstrHeaderNm9}
        End With

        Using fntTitle As New Font("IPAGothic", 16, FontStyle.Bold), fnt As New Font("IPAGothic", 9)
            g.DrawString(gHeaderTitle & " エラーリスト", fntTitle, Brushes.Black, rctArea.Left, rctArea.Top)
            g.DrawString(Format(Now, "yyyy/MM/dd HH:mm") & "   " & (intPage + 1) & " / " & intPages & " 頁", fnt, Brushes.Black,
                         rctArea.Right - 220, rctArea.Top + 8)

            intY = rctArea.Top + 44
            intX = rctArea.Left
            For intCol As Integer = 0 To 8
                g.DrawString(strHead(intCol), fnt, Brushes.Black, intX, intY)
                intX += mintColW(intCol)
            Next
            intY += ROW_H + 4
            g.DrawLine(Pens.Black, rctArea.Left, intY - 3, rctArea.Right, intY - 3)

            ' Page index intPage covers rows intPage * 37 through the smaller of the next page's
            ' start and the row count, minus 1; with 80 rows, page 2 (index 2) shows entries 74 to
            ' 79.
            For intI As Integer = intPage * intPerPage To Math.Min((intPage + 1) * intPerPage, mintRows.Length) - 1
                Dim intRow As Integer = mintRows(intI)
                Dim strCell() As String
                With gudtSITZM(intRow)
                    strCell = New String() {Format(intRow, "#0"), Format(.mintSDATE, "#0"), Format(.mintTENPO, "#0"),
                                            Format(.mintSIIRE, "#0"), Format(.mintDENP, "#0"), Format(.mintGYO, "#0"),
                                            Format(.mlngJAN, "#0"), If(.mintERR = 9, "未処理エラー", "処理エラー"), .mstrErr}
                End With
                intX = rctArea.Left
                For intCol As Integer = 0 To 8
                    g.DrawString(strCell(intCol), fnt, Brushes.Black, intX, intY)
                    intX += mintColW(intCol)
                Next
                intY += ROW_H
            Next
        End Using

        ' Becomes HasMorePages for printing and ends the loop in FncPage_Images, so both stop
        ' after the same number of pages.
        Return intPage + 1 < intPages
    End Function

    ''' <summary>Every page drawn at 150 dpi on white.</summary>
    Private Function FncPage_Images() As List(Of Bitmap)
        Const DPI As Integer = 150
        ' The same area the printer gets from 40 margins on each side, 1089 by 747, so screen, PDF
        ' and paper break pages alike.
        Dim rctArea As New Rectangle(40, 40, PAGE_W - 80, PAGE_H - 80)
        Dim lstPage As New List(Of Bitmap)
        Dim blnMore As Boolean = True

        Do While blnMore
            ' 1169 * 150 \ 100 = 1753 by 827 * 150 \ 100 = 1240 pixels.
            Dim bmp As New Bitmap(PAGE_W * DPI \ 100, PAGE_H * DPI \ 100)
            bmp.SetResolution(DPI, DPI)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                ' Scaling by 1.5 lets FncPage_Draw keep working in hundredths of an inch on the
                ' bitmap, as on a printer page.
                g.ScaleTransform(DPI / 100.0F, DPI / 100.0F)
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                blnMore = FncPage_Draw(g, lstPage.Count, rctArea)
            End Using
            lstPage.Add(bmp)
        Loop
        Return lstPage
    End Function

    ''' <summary>Each page placed as an image on a PDF page.</summary>
    Private Sub subPDF_Write(ByVal strFile As String)
        Dim objPdf As New PdfDocument

        objPdf.Info.Title = gHeaderTitle
        For Each bmp As Bitmap In FncPage_Images()
            Using ms As New MemoryStream
                bmp.Save(ms, ImageFormat.Png)
                ms.Position = 0
                Dim objPage As PdfPage = objPdf.AddPage()
                ' 1169 * 72 / 100 = 841.68 by 827 * 72 / 100 = 595.44 points, an A4 landscape
                ' page, with the image stretched to fill it.
                objPage.Width = XUnit.FromPoint(PAGE_W * 72 / 100)
                objPage.Height = XUnit.FromPoint(PAGE_H * 72 / 100)
                Using xg As XGraphics = XGraphics.FromPdfPage(objPage), img As XImage = XImage.FromStream(ms)
                    xg.DrawImage(img, 0, 0, objPage.Width.Point, objPage.Height.Point)
                End Using
            End Using
            bmp.Dispose()
        Next
        objPdf.Save(strFile)
    End Sub

End Class
