' Prints an itemized medical-charge statement, either to a printer or as one bitmap file per page.
' Print chooses the path. Both paths call printType0_Print once per page; it advances the shared
' _printRecord.Page, draws the fixed heading and form, draws up to 20 item rows, and reports
' whether more pages follow. The printer path resets Page to 0 before each copy. The bitmap path
' prepares a fresh dPrt surface before each page and collects dPrt.Bmp after drawing.
Imports System.Drawing.Printing
Imports System.IO
Imports cspCalculateStructure
Imports cspCalculateStructure.clsCalculateStructure
Imports cspDrawPrint
Imports cspModCommon
Imports cspModels

Public Class clsAccountDetailPrint

    ''' <summary>
    ''' Shared drawing helper. Every draw call lands on whatever surface the last Set_Position or
    ''' Set_Position_Bmp call prepared, so one of those must run before each page is drawn.
    ''' </summary>
    Private dPrt As New clsDrawPrint
    ''' <summary>
    ''' Holds the patient header, the three totals records, the item rows in dclR, and the Page and
    ''' Pages counters that change while printing.
    ''' </summary>
    Public _printRecord As detailPrintRecord
    ''' <summary>
    ''' Number of times the whole document is sent to the printer; the bitmap path ignores it.
    ''' </summary>
    Private Copies%
    ''' <summary>
    ''' When True, the title stays the generic one whatever hanCheck or examTitle hold.
    ''' </summary>
    Private AllPrint As Boolean
    Sub New(npR As clsCalculateStructure.detailPrintRecord, Optional pages% = 1, Optional AllPrint As Boolean = False)
        Me._printRecord = npR
        Copies = pages
        Me.AllPrint = AllPrint
    End Sub

    ''' <summary>
    ''' Returns True on both paths. On the bitmap path returnStr receives the page count and FILE_NM
    ''' becomes the file-name prefix, giving FILE_NM_0, FILE_NM_1 and so on.
    ''' </summary>
    Public Function Print(Optional prtImg As Boolean = False, Optional ByRef returnStr As String = "", Optional ByVal FILE_NM As String = "") As Boolean
        ' From the setup line, the first character goes to jeomGub and everything from the third
        ' character on is the printer name; a blank name leaves the default printer in place.
        Dim setLine$ = modCommon.clientSetupRead("0002", "30")
        Dim jeomGub$ = Left(setLine, 1)
        Dim prtName$ = Trim(Mid(setLine, 3))
        Dim pD As New PrintDocument
        ' StandardPrintController prints without the status dialog that the default WinForms
        ' controller shows.
        pD.PrintController = New StandardPrintController

        ' Saved so that every copy starts with the same page count.
        Dim Pages As Integer = _printRecord.Pages
        With pD
            If Trim(prtName) <> "" Then .PrinterSettings.PrinterName = prtName
            .DefaultPageSettings.Landscape = True
        End With
        ' The bitmap path runs only when CIcorpName is non-empty and prtImg is True; it returns
        ' before any handler is attached, so nothing reaches the printer.
        If modCommon.BaseListR.실손보험청구.CIcorpName <> "" And prtImg = True Then
            Dim sDir$ = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86), "Fenvilia", "Files")
            If Not System.IO.Directory.Exists(sDir) Then
                System.IO.Directory.CreateDirectory(sDir)
            End If
            Dim bmpList = printType0_Print_ToBmpList()
            For i As Integer = 0 To bmpList.Count - 1
                bmpList.Item(i).Save(Path.Combine(sDir, String.Format("{0}_{1}", FILE_NM, i)))
                ' Each bitmap is disposed right after saving, so the list items are unusable
                ' afterwards; only the count is still read.
                bmpList.Item(i).Dispose()
            Next
            ' The integer count is converted implicitly to a string, e.g. 3 pages give "3".
            returnStr = bmpList.Count
            Return True
        End If
        ' The handler is attached once; each pD.Print() keeps raising PrintPage while HasMorePages
        ' stays True.
        AddHandler pD.PrintPage, AddressOf printType0_Print
        For j As Integer = 1 To Copies
            ' printType0_Print increments Page before drawing, so the count must start at 0 for
            ' each copy; otherwise the second copy would begin past the last page.
            _printRecord.Page = 0
            _printRecord.Pages = Pages
            pD.Print()
        Next
        Return True
    End Function

    ''' <summary>
    ''' The Do…Loop While renders at least one page even when Pages is 0. Pages are counted from
    ''' whatever Page already holds. Example: Page 0 and Pages 2 give page 1 (more pages, True),
    ''' then page 2 (False), for two bitmaps.
    ''' </summary>
    Private Function printType0_Print_ToBmpList() As Generic.List(Of Bitmap)
        Dim bmpList As New Generic.List(Of Bitmap)
        Dim keepPrint As Boolean
        Do
            ' Re-prepared each iteration before drawing, so each page is drawn on its own surface
            ' before dPrt.Bmp is taken.
            dPrt.Set_Position_Bmp(KindOfPrintPage.A4_Vertical, 70, 84, True)
            keepPrint = printType0_Print()
            bmpList.Add(dPrt.Bmp)
        Loop While keepPrint
        Return bmpList
    End Function

    ''' <summary>
    ''' PrintPage callback: sets up the page surface, then passes the continue flag back to the
    ''' print loop.
    ''' </summary>
    Private Sub printType0_Print(sender As Object, e As PrintPageEventArgs)
        dPrt.Set_Position(e, 70, 84, 0F, 0F)
        e.HasMorePages = printType0_Print()
    End Sub

    ''' <summary>
    ''' Core per-page step shared by both output paths. It returns False once Page reaches Pages;
    ''' e.g. Page 3 of 3 stops. With Pages 0, the first call makes Page 1 and stops after one page.
    ''' </summary>
    Private Function printType0_Print() As Boolean
        _printRecord.Page += 1
        printHeadingType0(0)
        printDataType0(20)

        If _printRecord.Page >= _printRecord.Pages Then
            printType0_Print = False
        Else
            printType0_Print = True
        End If
    End Function


    ''' <summary>
    ''' yPit shifts the whole form vertically. The form holds the title, patient table, item grid,
    ''' totals, applicant line, issue date, seal and the notice block, in grid units of the dPrt
    ''' surface.
    ''' </summary>
    Sub printHeadingType0(ByVal yPit%)
        Dim TitleStr$ = "진료비 세부산정내역"
        With _printRecord
            ' The Korean-medicine title needs both hanCheck = 2 and kSetup11 = "Y" for the clinic;
            ' otherwise examTitle selects the health-screening title.
            If AllPrint = False Then
                If .hanCheck = 2 AndAlso modCommon.WKSREC(.Saup).kSetup11.ToUpper() = "Y" Then '한방 전용인경우
                    TitleStr = "진료비 세부산정내역(한방)"
                ElseIf .examTitle = True Then
                    TitleStr = "건강검진 세부내역서"
                End If
            End If

            dPrt.Font("돋움", 16, FontStyle.Bold + FontStyle.Underline)
            dPrt.myCelText_ForVB(TitleStr, yPit + 4, yPit + 8, 4, 66)
            dPrt.myDrawBox(0, yPit + 9, 59, yPit + 13)
            dPrt.myDrawBox(0, yPit + 11, 59, yPit + 11)
            dPrt.myDrawBox(7, yPit + 9, 7, yPit + 13)
            dPrt.myDrawBox(15, yPit + 9, 15, yPit + 13)
            dPrt.myDrawBox(29, yPit + 9, 29, yPit + 13)
            dPrt.myDrawBox(37, yPit + 9, 37, yPit + 13)
            dPrt.myDrawBox(47, yPit + 9, 47, yPit + 13)

            dPrt.Font("돋움")
            dPrt.myCelText_ForVB("Page / Pages : ", yPit + 7, yPit + 9, 0, 6, "R")
            If Trim(_printRecord.Meonheo) <> "" Then dPrt.myCelText_ForVB("면허번호 : " & .Meonheo, yPit + 7, yPit + 9, 15, 29, "L")
            ' Shows the current page against the total, e.g. "2 / 5", beside the label drawn at
            ' columns 0–6.
            dPrt.myCelText_ForVB(.Page & " / " & .Pages, yPit + 7, yPit + 9, 6, 20, "L")

            dPrt.myCelText_ForVB("환자등록번호", yPit + 9, yPit + 11, 0, 7)
            dPrt.myCelText_ForVB("환자성명", yPit + 9, yPit + 11, 7, 15)
            dPrt.myCelText_ForVB("진료기간", yPit + 9, yPit + 11, 15, 29)
            dPrt.myCelText_ForVB("병실", yPit + 9, yPit + 11, 29, 37)
            dPrt.myCelText_ForVB("환자구분", yPit + 9, yPit + 11, 37, 47)
            dPrt.myCelText_ForVB("비고", yPit + 9, yPit + 11, 47, 59)

            dPrt.myCelText_ForVB(.Chart, yPit + 11, yPit + 13, 0, 7)
            dPrt.myCelText_ForVB(.Suname, yPit + 11, yPit + 13, 7, 15)
            dPrt.myCelText_ForVB(.pGigan, yPit + 11, yPit + 13, 15, 29)
            ' bsCode is formatted as a number with literal slashes, e.g. 101020301 becomes
            ' "101/0203/01".
            dPrt.myCelText_ForVB(Format(myVal(.bsCode), "000/0000/00"), yPit + 11, yPit + 13, 29, 37)
            dPrt.myCelText_ForVB(.yuhyungMyung, yPit + 11, yPit + 13, 37, 47)
            dPrt.myCelText_ForVB(.Bigo, yPit + 11, yPit + 13, 47, 59)

            ' Outer box of the item grid. Dividers for the descriptive columns stop at +60, while
            ' the money columns from 43 on run to +66 so the three totals rows share them.
            dPrt.myDrawBox(0, yPit + 14, 69, yPit + 66)
            dPrt.myDrawBox(49, yPit + 16, 64, yPit + 16)
            dPrt.myDrawBox(49, yPit + 18, 59, yPit + 18)

            dPrt.myDrawBox(6, yPit + 14, 6, yPit + 60)
            dPrt.myDrawBox(16, yPit + 14, 16, yPit + 60)
            dPrt.myDrawBox(21, yPit + 14, 21, yPit + 60)
            dPrt.myDrawBox(34, yPit + 14, 34, yPit + 60)
            dPrt.myDrawBox(38, yPit + 14, 38, yPit + 60)
            dPrt.myDrawBox(41, yPit + 14, 41, yPit + 60)
            dPrt.myDrawBox(43, yPit + 14, 43, yPit + 66)
            dPrt.myDrawBox(49, yPit + 14, 49, yPit + 66)
            dPrt.myDrawBox(54, yPit + 18, 54, yPit + 66)
            dPrt.myDrawBox(59, yPit + 16, 59, yPit + 66)
            dPrt.myDrawBox(64, yPit + 14, 64, yPit + 66)

            ' Horizontal rules every 2 units from +20 to +64 make 20 data rows between +20 and
            ' +60. That matches the 20 rows per page drawn by printDataType0, whose first row
            ' starts at yPit 20.
            dPrt.myDrawBox(0, yPit + 20, 69, yPit + 20)
            dPrt.myDrawBox(0, yPit + 22, 69, yPit + 22)
            dPrt.myDrawBox(0, yPit + 24, 69, yPit + 24)
            dPrt.myDrawBox(0, yPit + 26, 69, yPit + 26)
            dPrt.myDrawBox(0, yPit + 28, 69, yPit + 28)
            dPrt.myDrawBox(0, yPit + 30, 69, yPit + 30)
            dPrt.myDrawBox(0, yPit + 32, 69, yPit + 32)
            dPrt.myDrawBox(0, yPit + 34, 69, yPit + 34)
            dPrt.myDrawBox(0, yPit + 36, 69, yPit + 36)
            dPrt.myDrawBox(0, yPit + 38, 69, yPit + 38)
            dPrt.myDrawBox(0, yPit + 40, 69, yPit + 40)
            dPrt.myDrawBox(0, yPit + 42, 69, yPit + 42)
            dPrt.myDrawBox(0, yPit + 44, 69, yPit + 44)
            dPrt.myDrawBox(0, yPit + 46, 69, yPit + 46)
            dPrt.myDrawBox(0, yPit + 48, 69, yPit + 48)
            dPrt.myDrawBox(0, yPit + 50, 69, yPit + 50)
            dPrt.myDrawBox(0, yPit + 52, 69, yPit + 52)
            dPrt.myDrawBox(0, yPit + 54, 69, yPit + 54)
            dPrt.myDrawBox(0, yPit + 56, 69, yPit + 56)
            dPrt.myDrawBox(0, yPit + 58, 69, yPit + 58)
            dPrt.myDrawBox(0, yPit + 60, 69, yPit + 60)
            dPrt.myDrawBox(0, yPit + 62, 69, yPit + 62)
            dPrt.myDrawBox(0, yPit + 64, 69, yPit + 64)

            dPrt.myCelText_ForVB("항목", yPit + 14, yPit + 20, 0, 6)
            dPrt.myCelText_ForVB("일자", yPit + 14, yPit + 20, 6, 16)
            dPrt.myCelText_ForVB("코드", yPit + 14, yPit + 20, 16, 21)
            dPrt.myCelText_ForVB("명칭", yPit + 14, yPit + 20, 21, 34)
            dPrt.myCelText_ForVB("금액", yPit + 14, yPit + 20, 34, 38)
            dPrt.myCelText_ForVB("횟수", yPit + 14, yPit + 20, 38, 41)
            dPrt.myCelText_ForVB("일수", yPit + 14, yPit + 20, 41, 43)
            dPrt.myCelText_ForVB("총액", yPit + 14, yPit + 20, 43, 49)
            ' Two-level header: the insured column spans 49–64, then splits into partial self-pay
            ' (49–59, itself split into patient and insurer shares) and full self-pay (59–64).
            dPrt.myCelText_ForVB("급여", yPit + 14, yPit + 16, 49, 64)
            dPrt.myCelText_ForVB("일부본인부담", yPit + 16, yPit + 18, 49, 59)
            dPrt.myCelText_ForVB("본인부담금", yPit + 18, yPit + 20, 49, 54)
            dPrt.myCelText_ForVB("공단부담금", yPit + 18, yPit + 20, 54, 59)
            dPrt.myCelText_ForVB("전액본인부담", yPit + 16, yPit + 20, 59, 64)
            dPrt.myCelText_ForVB("비급여", yPit + 14, yPit + 20, 64, 69)
            dPrt.myCelText_ForVB("계", yPit + 60, yPit + 62, 1, 43, "C")

            dPrt.myCelText_ForVB("끝수처리 조정금액", yPit + 62, yPit + 64, 1, 43, "C")

            dPrt.myCelText_ForVB("합계", yPit + 64, yPit + 66, 1, 43, "C")


            ' The three totals rows come from tstsR, rstsR and dstsR in order: sum, rounding
            ' adjustment and grand total. "#,###" turns 1234567 into "1,234,567" and renders zero
            ' as an empty cell.
            dPrt.myCelText_ForVB(Format(.tstsR.chongKumak, "#,###"), yPit + 60, yPit + 62, 43, 49, "R")
            dPrt.myCelText_ForVB(Format(.tstsR.bonKumak, "#,###"), yPit + 60, yPit + 62, 49, 54, "R")
            dPrt.myCelText_ForVB(Format(.tstsR.chungKumak, "#,###"), yPit + 60, yPit + 62, 54, 59, "R")
            dPrt.myCelText_ForVB(Format(.tstsR.allKumak, "#,###"), yPit + 60, yPit + 62, 59, 64, "R")
            dPrt.myCelText_ForVB(Format(.tstsR.bigupKumak, "#,###"), yPit + 60, yPit + 62, 64, 69, "R")

            dPrt.myCelText_ForVB(Format(.rstsR.chongKumak, "#,###"), yPit + 62, yPit + 64, 43, 49, "R")
            dPrt.myCelText_ForVB(Format(.rstsR.bonKumak, "#,###"), yPit + 62, yPit + 64, 49, 54, "R")
            dPrt.myCelText_ForVB(Format(.rstsR.chungKumak, "#,###"), yPit + 62, yPit + 64, 54, 59, "R")
            dPrt.myCelText_ForVB(Format(.rstsR.allKumak, "#,###"), yPit + 62, yPit + 64, 59, 64, "R")
            dPrt.myCelText_ForVB(Format(.rstsR.bigupKumak, "#,###"), yPit + 62, yPit + 64, 64, 69, "R")

            dPrt.myCelText_ForVB(Format(.dstsR.chongKumak, "#,###"), yPit + 64, yPit + 66, 43, 49, "R")
            dPrt.myCelText_ForVB(Format(.dstsR.bonKumak, "#,###"), yPit + 64, yPit + 66, 49, 54, "R")
            dPrt.myCelText_ForVB(Format(.dstsR.chungKumak, "#,###"), yPit + 64, yPit + 66, 54, 59, "R")
            dPrt.myCelText_ForVB(Format(.dstsR.allKumak, "#,###"), yPit + 64, yPit + 66, 59, 64, "R")
            dPrt.myCelText_ForVB(Format(.dstsR.bigupKumak, "#,###"), yPit + 64, yPit + 66, 64, 69, "R")

            dPrt.myCelText_ForVB("신청인 :", yPit + 66, yPit + 68, 9, 13)
            dPrt.myCelText_ForVB(.guadianName, yPit + 66, yPit + 68, 13, 18, "L")
            dPrt.myCelText_ForVB("(환자와의 관계 :", yPit + 66, yPit + 68, 18, 26, "L")
            dPrt.myCelText_ForVB(.guadianRelation, yPit + 66, yPit + 68, 26, 30, "L")
            dPrt.myCelText_ForVB(") 의 요청에 따라 진료비 계산서.영수증 세부산정내역을 발급합니다.", yPit + 66, yPit + 68, 30, 69, "L")

            ' Pymd is turned into a number and laid out as year, month and day with Korean unit
            ' labels.
            dPrt.myCelText_ForVB(Format(myVal(.Pymd), "0000년 00월 00일"), yPit + 68, yPit + 70, 1, 69)

            dPrt.myCelText_ForVB("요양기관 명칭 : ", yPit + 70, yPit + 72, 1, 10)
            dPrt.myCelText_ForVB("대표자 : ", yPit + 70, yPit + 72, 49, 54)
            dPrt.Font("돋움", 8)
            dPrt.myCelText_ForVB("(인)", yPit + 70, yPit + 72, 63, 67, "L")
            dPrt.Font("돋움")
            ' The seal is drawn only when an image exists for the clinic. The base-list flag
            ' decides whether it overlaps the "(인)" mark at column 62 or sits at column 20.
            Dim pimg As Image = modCommon.Getimg_Seal(.Saup)
            If pimg IsNot Nothing Then
                If clsBaseList.Exists("진료비세부내역서직인출력", "사용") Then
                    dPrt.myDrawPic(pimg, 62, yPit + 67, 67, yPit + 75)
                Else
                    dPrt.myDrawPic(pimg, 20, yPit + 67, 25, yPit + 75)
                End If
            End If
            dPrt.myCelText_ForVB(.hosName, yPit + 70, yPit + 72, 10, 49, "L")
            dPrt.myCelText_ForVB(.hosDaepyo, yPit + 70, yPit + 72, 54, 69, "L")

            dPrt.myDrawBox(1, yPit + 74, 69, yPit + 84)
            dPrt.myDrawBox(1, yPit + 74, 69, yPit + 74)
            dPrt.myCelText_ForVB("일반사항 안내", yPit + 74, yPit + 76, 1, 69)
            dPrt.Font("돋움")

            dPrt.myCelText_ForVB(" 1. 진료비 계산서.영수증의 세부내역서는 환자의 구체적인 처방 내역 등이 확인되므로 원칙적으로 환자 본인 외에 발급을 금합니다.",
                                 yPit + 76, yPit + 78, 1, 69, "L")
            dPrt.myCelText_ForVB("    다만, 본 세부내역서 발급에 대해 별도로 환자 본인으로부터 위임을 받은 것이 확인된 자 또는 법정대리인에겐 발급이 가능합니다.",
                                 yPit + 78, yPit + 80, 1, 69, "L")
            dPrt.myCelText_ForVB(" 2. 비고란은 세부산정내역을 발부하는 영수증번호 등 요양기관이 필요한 경우 추가 기재하는 공간으로 활용할 수 있습니다.",
                                 yPit + 80, yPit + 82, 1, 69, "L")
            dPrt.myCelText_ForVB(" 3. 동 서식에 명시된 항목은 「국민건강보험 요양급여의 기준에 관한 규칙」제7조제3항에 따라 필수 기재되어야 합니다.",
                                 yPit + 82, yPit + 84, 1, 69, "L")

        End With
    End Sub

    ''' <summary>
    ''' Page N prints rows (N-1)*20+1 to N*20, e.g. page 2 prints rows 21–40, and stops early at
    ''' UBound. Index 0 of dclR is never printed. yPit moves 2 units per row to line up with the
    ''' grid.
    ''' </summary>
    Sub printDataType0(ByVal yPit%)
        Dim nRow, i As Integer

        Dim oDclr() As detailCodeListRecord = Nothing
        ' Gives oDclr an element before the rows printed on this page are inserted.
        ReDim Preserve oDclr(0)
        With _printRecord
            For nRow = (.Page - 1) * 20 + 1 To .Page * 20
                If nRow > UBound(_printRecord.dclR) Then Exit For
                Call nPrint(yPit, .dclR(nRow), _printRecord.Saup)
                detailCodeInsertUnConditionally(oDclr, .dclR(nRow))
                yPit += 2
            Next
        End With

        ' The barcode block runs only when Setup169 is "Y" and Setup170 is "1".
        If UCase(modCommon.WSREC.Setup169) = "Y" Then
            Select Case Trim(modCommon.WSREC.Setup170)
                Case "1"
                    Call ubcareNaeyorkSetting(_printRecord, oDclr, "10", _printRecord.barcodeFile, _printRecord.barcodeNumber, _printRecord.Pages, _printRecord.Page)
                    ' The barcode image is loaded only when a file name was produced and the file
                    ' exists.
                    If Trim(_printRecord.barcodeFile) <> "" And File.Exists(_printRecord.barcodeFile) Then
                        _printRecord.imgBarcode = fileToImage(_printRecord.barcodeFile)
                        ' Calls calTableInsert only when drawing page 1.
                        If _printRecord.Page = 1 Then calTableInsert(calRecordSetting(_printRecord, 1, 1))
                        Call barcodePrint(_printRecord)
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Draws in the top band at fixed coordinates, so its position does not depend on the yPit used
    ''' by the form.
    ''' </summary>
    Private Sub barcodePrint(npR As detailPrintRecord)
        If npR.imgBarcode IsNot Nothing Then
            dPrt.myDrawPic(npR.imgBarcode, 60, 0, 69, 15, 0, -20, 0, 0)
            dPrt.Font("돋움체", 9, FontStyle.Regular)
            dPrt.myText_ForVB("바코드일련번호 : ", 0, 2, 0, 7, "R")
            dPrt.myText_ForVB(npR.barcodeNumber, 0, 2, 7, 17, "L")
            dPrt.myText_ForVB("발행일시 : ", 0, 2, 16, 21, "R")
            ' Takes up to 12 characters starting at character 8 of barcodeNumber. Val then Format
            ' re-pad them to 12 digits laid out as "00-00-00 00:00:00", and "20" is prefixed.
            dPrt.myText_ForVB("20" & Format(Val(Mid(npR.barcodeNumber, 8, 12)), "00-00-00 00:00:00"), 0, 2, 21, 35, "L")
        End If
    End Sub

    ''' <summary>
    ''' nRow is the vertical grid position of the row, not an index into dclR.
    ''' </summary>
    Sub nPrint(ByVal nRow%, ByVal odclR As detailCodeListRecord, Saup$)
        Dim ycode$

        ' Falls back to ysCode when yCode is blank.
        ycode = Trim(odclR.yCode)
        If Trim(ycode) = "" Then
            ycode = Trim(odclR.ysCode)
        End If

        ' Hanbang = "Y", in any letter case, selects the Korean-medicine category names for the
        ' category cell.
        If UCase(odclR.Hanbang) <> "Y" Then
            dPrt.myCelText_ForVB(hCodeMyungSeek(odclR.hCode), nRow, nRow + 2, 0, 6, "L", 0, 0, Nothing, 0)
        Else
            dPrt.myCelText_ForVB(HhCodeMyungSeek(odclR.hCode), nRow, nRow + 2, 0, 6, "L", 0, 0, Nothing, 0)
        End If
        ' The date range is drawn only when Fymd is non-blank; both ends are shown as 0000-00-00.
        If Trim(odclR.Fymd) <> "" Then dPrt.myCelText_ForVB(Format(myVal(odclR.Fymd), "0000-00-00") & "~" & Format(myVal(odclR.Lymd), "0000-00-00"), nRow, nRow + 2, 6, 16, "L")
        dPrt.myCelText_ForVB(ycode, nRow, nRow + 2, 16, 21, "L")
        ' The item name is cut to 20 characters to fit columns 21–34.
        dPrt.myCelText_ForVB(Left(odclR.ysMyung, 20), nRow, nRow + 2, 21, 34, "L", 0, 0, Nothing, 1)
        dPrt.myCelText_ForVB(Format(odclR.Danga, "#,###"), nRow, nRow + 2, 34, 38, "R")
        dPrt.myCelText_ForVB(odclR.Ilto, nRow, nRow + 2, 38, 41, "R")
        dPrt.myCelText_ForVB(odclR.Chongto, nRow, nRow + 2, 41, 43, "R")
        dPrt.myCelText_ForVB(Format(odclR.Kumak, "#,###"), nRow, nRow + 2, 43, 49, "R")
        dPrt.myCelText_ForVB(Format(odclR.bonKumak, "#,###"), nRow, nRow + 2, 49, 54, "R")
        dPrt.myCelText_ForVB(Format(odclR.chungKumak, "#,###"), nRow, nRow + 2, 54, 59, "R")
        dPrt.myCelText_ForVB(Format(odclR.allKumak, "#,###"), nRow, nRow + 2, 59, 64, "R")
        dPrt.myCelText_ForVB(Format(odclR.bigupKumak, "#,###"), nRow, nRow + 2, 64, 69, "R")
    End Sub

    ''' <summary>
    ''' Trim lets padded codes such as " 01" match; any unlisted code shows "미등록".
    ''' </summary>
    Private Function hCodeMyungSeek(hCode$) As String
        Select Case Trim(hCode)
            Case "01" : Return "진찰료"
            Case "02" : Return "입원료"
            Case "03" : Return "투약및처방전료"
            Case "04" : Return "주사료"
            Case "05" : Return "마취료"
            Case "06" : Return "이학요법료"
            Case "07" : Return "정신요법료"
            Case "08" : Return "처치및수술료"
            Case "09" : Return "검사료"
            Case "10" : Return "방사선료"
            Case "11" : Return "CT료"
            Case "12" : Return "MRI료"
            Case "13" : Return "예방접종료"
            Case "14" : Return "정액수가"
            Case "15" : Return "기타"
            Case "16" : Return "식대"
            Case "17" : Return "100/100"
            Case "18" : Return "비급여"
            Case Else : Return "미등록"
        End Select
    End Function

    ''' <summary>
    ''' Korean-medicine variant: codes 08–14 are absent and fall through to "미등록", and codes 04–07
    ''' carry different labels than in hCodeMyungSeek.
    ''' </summary>
    Private Function HhCodeMyungSeek(hCode$) As String
        Select Case Trim(hCode)
            Case "01" : Return "진찰료"
            Case "02" : Return "입원료"
            Case "03" : Return "투약및처방전료"
            Case "04" : Return "시술 및 처치료"
            Case "05" : Return "검사료"
            Case "06" : Return "한방 물리치료"
            Case "07" : Return "한방 요법료"
            Case "15" : Return "기타"
            Case "16" : Return "식대"
            Case "17" : Return "100/100"
            Case "18" : Return "비급여"
            Case Else : Return "미등록"
        End Select
    End Function
End Class
