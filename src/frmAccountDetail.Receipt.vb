Partial Public Class frmAccountDetail
    Inherits DevComponents.DotNetBar.OfficeForm

    '// 영수증 항목 이름: ubcareYongsu 기본(Basic), 선택(Select), 추가(Add) 항목의 필드 순서. "" 는 내역서에 없는 항목
    Private Shared ReadOnly yongsuNames() As String = {"진찰료", "입원료", "식대", "투약및조제료(행위료)", "투약및조제료(약품비)", "주사료(행위료)", "주사료(약품비)", "마취료",
        "처치및수술료", "검사료", "영상진단료", "방사선치료료", "치료재료대", "재활및물리치료료", "정신요법료", "전혈및혈액성분제제료",
        "CT진단료", "MRI진단료", "PET진단료", "초음파진단료", "기타", "", "65세이상등정액", "특진", "정액수가", "포괄수가외", "포괄수가"}

    ''' <summary>
    ''' 영수증: 보이는 내역서의 항목별 금액과 합계를 진료비 계산서·영수증 한 장으로 출력한다.
    ''' </summary>
    Private Sub cmdYongsu_Click(sender As Object, e As EventArgs) Handles cmdYongsu.Click
        ' Only the chart box is checked; when it is blank a message is shown and no print job is
        ' created.
        If Trim(txtChart.Text) = "" Then
            MsgBox("환자내역을 조회 후 출력하세요.!!", MsgBoxStyle.Information, "가온 정보 (주)")
            Exit Sub
        End If
        Dim pD As New Printing.PrintDocument
        ' StandardPrintController sends the page to the printer without the status dialog that the
        ' default controller shows.
        pD.PrintController = New Printing.StandardPrintController
        ' yongsuPrintPage draws everything and sets HasMorePages False, so one page is printed.
        AddHandler pD.PrintPage, AddressOf yongsuPrintPage
        pD.Print()
    End Sub

    '// 금액 5종: 1 본인부담금, 2 공단부담금, 3 전액본인부담, 4 선택진료료, 5 선택진료료이외
    Private Shared Function yongsuKumak(s As snTotalSubRecord, k As Integer) As String
        ' Choose is 1-based: k 1 to 5 picks bonKumak, chungKumak, allKumak, selectKumak,
        ' bigupKumak; k 3 returns allKumak. A k outside 1 to 5 makes Choose return Nothing.
        Return Choose(k, s.bonKumak, s.chungKumak, s.allKumak, s.selectKumak, s.bigupKumak)
    End Function

    ''' <summary>
    ''' yongsuPrintPage splits each section's "|"-joined lineText again, so the field order in each
    ''' Join must stay in step with yongsuNames.
    ''' </summary>
    Private Function yongsuRecordSetting(adtR As accountDetailRecord) As ubcareYongsuRecord
        Dim r As New ubcareYongsuRecord
        Dim d As detailItemListRecord = adtR.dilR
        r.Initialize()
        With r.Header
            .Version = "1.0.0.1" : .docType = "01" : .Number = ubcareNumberSeek(ServerTimeSeek()) : .Page = "1" : .Pages = "1"
            ' Header.Index is not assigned in this function, so the line starts with whatever
            ' Initialize left in it.
            .lineText = Join({.Index, .Version, .docType, .Number, .Page, .Pages}, "|")
        End With
        With r.Customer
            ' Weibgu becomes a flag: "1" when the record's Weibgu is "2", otherwise "0".
            .Index = "C" : .Pymd = Format(DateInput.Value, "yyyyMMdd") : .Weibgu = If(Trim(adtR.dlR.Weibgu) = "2", "1", "0")
            .Chart = adtR.dlR.Chart : .Suname = adtR.dlR.Suname : .Symd = adtR.dlR.Fymd : .Eymd = adtR.dlR.Lymd
            .Gonghyu = adtR.dlR.Gonghyu : .Kwamok = ubKwamokSeek(adtR.dlR.Kwamok) : .drgCode = adtR.dlR.drgCode : .bsCode = adtR.dlR.bsCode
            .Yuhyung = ubcareYuhyungSeek(adtR.dlR.Yuhyung, adtR.dlR.Jongbl, adtR.dlR.Gongsang)
            .lineText = Join({.Index, .Pymd, .Weibgu, .teGubun, .Chart, .Suname, .Symd, .Eymd, .Gonghyu, .Kwamok, .drgCode, .bsCode, .Yuhyung, .yNumber}, "|")
        End With
        ' Row k of each group holds amount kind k for every item, so B1 carries the patient share
        ' of all basic items and B5 their bigupKumak.
        For k As Integer = 1 To 5
            With r.BasicRows(k)
                .Index = "B" & k : .Jin = yongsuKumak(d.jinR, k) : .Ib = yongsuKumak(d.ibR, k) : .Diet = yongsuKumak(d.dietR, k)
                .Toyak1 = yongsuKumak(d.toyak1R, k) : .Toyak2 = yongsuKumak(d.toyak2R, k) : .Jusa1 = yongsuKumak(d.jusa1R, k) : .Jusa2 = yongsuKumak(d.jusa2R, k)
                .Machi = yongsuKumak(d.machiR, k) : .Susul = yongsuKumak(d.susulR, k) : .Lab = yongsuKumak(d.labR, k) : .Xray = yongsuKumak(d.xrayR, k)
                .XrayChiryo = yongsuKumak(d.xraychiryoR, k) : .Jaeryo = yongsuKumak(d.jaeryoR, k) : .Mulri = yongsuKumak(d.ihakR, k)
                .Jong = yongsuKumak(d.jongR, k) : .Blood = yongsuKumak(d.bloodR, k)
                .lineText = Join({.Index, .Jin, .Ib, .Diet, .Toyak1, .Toyak2, .Jusa1, .Jusa2, .Machi, .Susul, .Lab, .Xray, .XrayChiryo, .Jaeryo, .Mulri, .Jong, .Blood}, "|")
            End With
            With r.SelectRows(k)
                .Index = "S" & k : .CT = yongsuKumak(d.ctR, k) : .MRI = yongsuKumak(d.mriR, k) : .PET = yongsuKumak(d.petR, k)
                ' Users is always blank; it sits at the "" slot of yongsuNames, so the receipt
                ' skips it.
                .Sono = yongsuKumak(d.sonoR, k) : .Kita = yongsuKumak(d.kitaR, k) : .Users = "" : .Below = yongsuKumak(d.belowR, k)
                .lineText = Join({.Index, .CT, .MRI, .PET, .Sono, .Kita, .Users, .Below}, "|")
            End With
            With r.AddRows(k)
                .Index = "A" & k : .Np = yongsuKumak(d.npR, k) : .lDrgChong = yongsuKumak(d.ldrgchongR, k)
                .wDrg = yongsuKumak(d.wdrgR, k) : .DRG = yongsuKumak(d.drgR, k)
                .lineText = Join({.Index, .Np, .lDrgChong, .wDrg, .DRG}, "|")
            End With
        Next
        With r.Total
            .Index = "M" : .bonKumak = d.bonKumak : .chungKumak = d.chungKumak : .allKumak = d.allKumak
            ' Total takes selectKumak from totalR but the other amounts from the item list itself.
            .selectKumak = d.totalR.selectKumak : .bigupkumak = d.bigupKumak : .sangKumak = d.sangKumak
            .lineText = Join({.Index, .bonKumak, .chungKumak, .allKumak, .selectKumak, .bigupkumak, .sangKumak}, "|")
        End With
        With r.Pay
            ' Both pay totals add allKumak and bigupKumak to the base amount: ChongKumak 50000,
            ' allKumak 3000 and bigupKumak 10000 give chongKumak 63000, and bonKumak 15000 then
            ' gives 28000.
            .Index = "P" : .chongKumak = d.ChongKumak + d.allKumak + d.bigupKumak : .bonKumak = d.bonKumak + d.allKumak + d.bigupKumak
            .lineText = Join({.Index, .chongKumak, .bonKumak}, "|")
        End With
        With r.Further
            .Index = "F" : .Chamgo = Trim(txtBigo.Text)
            .lineText = Join({.Index, .Chamgo}, "|")
        End With
        With r.Hospital
            ' The hospital fields are looked up in WKSREC by the record's Saup; yoyangGubun is
            ' joined without being assigned here.
            .Index = "H" : .hosSaupNO = WKSREC(adtR.dlR.Saup).SaupNo : .hosName = WKSREC(adtR.dlR.Saup).SangHo
            .hosTel = WKSREC(adtR.dlR.Saup).TelNo : .Daepyo = WKSREC(adtR.dlR.Saup).Daepyo
            .lineText = Join({.Index, .yoyangGubun, .hosSaupNO, .hosName, .hosTel, .Daepyo}, "|")
        End With
        Return r
    End Function

    ''' <summary>
    ''' The record is rebuilt from _accountDetailRecords(0) each time the page is drawn, so that
    ''' summary record must be filled before printing.
    ''' </summary>
    Private Sub yongsuPrintPage(sender As Object, e As Printing.PrintPageEventArgs)
        Dim r As ubcareYongsuRecord = yongsuRecordSetting(_accountDetailRecords(0))
        Dim dPrt As New cspDrawPrint.clsDrawPrint
        ' y starts below the header band at 17 and moves 2 per printed item; the 26 named items
        ' end it at 69, where the total line is drawn.
        Dim y As Integer = 17, i As Integer, k As Integer
        Dim rows() As String, v(5)() As String
        '// v(k): 금액 k 의 기본, 선택, 추가 항목을 이름 순서로
        For k = 1 To 5
            ' Skip(1) drops each line's section index, leaving 16 basic, 7 select and 4 add
            ' values, 27 in all, which match yongsuNames positions 0 to 26. v(0) is left empty.
            v(k) = Split(r.BasicRows(k).lineText, "|").Skip(1).Concat(Split(r.SelectRows(k).lineText, "|").Skip(1)).Concat(Split(r.AddRows(k).lineText, "|").Skip(1)).ToArray()
        Next
        dPrt.Set_Position(e, 70, 84, 0F, 0F)
        dPrt.Font("돋움", 16, FontStyle.Bold)
        dPrt.myCelText_ForVB("진료비 계산서·영수증", 2, 6, 0, 70)
        dPrt.Font("돋움")
        With _accountDetailRecords(0).dlR
            rows = {"환자등록번호", .Chart, "환자성명", .Suname, "진료기간", txtGigan.Text, "병실", .bsCode, "환자구분", If(Trim(.Weibgu) = "1", "입원", "외래")}
        End With
        For i = 0 To 4
            dPrt.myCelText_ForVB(rows(i * 2), 8, 10, i * 14, i * 14 + 14)
            dPrt.myCelText_ForVB(rows(i * 2 + 1), 10, 12, i * 14, i * 14 + 14)
        Next
        dPrt.myDrawBox(0, 8, 70, 12)
        rows = {"항목", "본인부담금", "공단부담금", "전액본인부담", "선택진료료", "선택진료료이외"}
        For i = 0 To 5
            ' Amount column i spans 10 + i*10 to 20 + i*10: i 1 gives 20 to 30, i 5 gives 60 to
            ' 70; the amounts below reuse these spans.
            dPrt.myCelText_ForVB(rows(i), 13, 17, If(i = 0, 0, 10 + i * 10), 20 + i * 10)
        Next
        dPrt.myDrawBox(0, 13, 70, 71)
        dPrt.myDrawBox(0, 17, 70, 17)
        For i = 0 To UBound(yongsuNames)
            ' A blank name is skipped before y advances, so that item leaves no empty row.
            If yongsuNames(i) = "" Then Continue For
            dPrt.myCelText_ForVB(yongsuNames(i), y, y + 2, 0, 20, "L")
            For k = 1 To 5
                ' Val turns a blank value into 0, and the "#,###" format prints 0 as an empty
                ' string, so zero amounts leave their cell blank.
                dPrt.myCelText_ForVB(Format(Val(v(k)(i)), "#,###"), y, y + 2, 10 + k * 10, 20 + k * 10, "R")
            Next
            y += 2
        Next
        dPrt.myDrawBox(0, 69, 70, 69)
        rows = Split(r.Total.lineText, "|")
        dPrt.myCelText_ForVB("합계", 69, 71, 0, 20)
        For k = 1 To 5
            dPrt.myCelText_ForVB(Format(Val(rows(k)), "#,###"), 69, 71, 10 + k * 10, 20 + k * 10, "R")
        Next
        dPrt.myCelText_ForVB("진료비 총액 : " & Format(Val(r.Pay.chongKumak), "#,##0"), 71, 73, 0, 35, "L")
        dPrt.myCelText_ForVB("환자부담 총액 : " & Format(Val(r.Pay.bonKumak), "#,##0"), 71, 73, 35, 70, "L")
        dPrt.myCelText_ForVB(Format(myVal(r.Customer.Pymd), "0000년 00월 00일"), 75, 77, 0, 70)
        dPrt.myCelText_ForVB("요양기관 명칭 : " & r.Hospital.hosName & "   대표자 : " & r.Hospital.Daepyo, 78, 80, 0, 70, "L")
        dPrt.myCelText_ForVB("사업자등록번호 : " & r.Hospital.hosSaupNO & "   전화번호 : " & r.Hospital.hosTel, 80, 82, 0, 70, "L")

        ' The barcode is drawn only when Setup169 is "Y" in either case and Setup170 is "1".
        If UCase(WSREC.Setup169) = "Y" And Trim(WSREC.Setup170) = "1" Then
            Dim sFile As String = ""
            ' The barcode text is 21 CRLF-joined lines: header, customer, five each of basic,
            ' select and add rows, then total, pay, further, hospital.
            Dim sLines As New List(Of String) From {r.Header.lineText, r.Customer.lineText}
            For Each oRows As Object In {r.BasicRows, r.SelectRows, r.AddRows}
                For k = 1 To 5
                    sLines.Add(oRows(k).lineText)
                Next
            Next
            sLines.AddRange({r.Total.lineText, r.Pay.lineText, r.Further.lineText, r.Hospital.lineText})
            ' When barcodeCreateInPath returns False, neither the barcode nor its serial number is
            ' printed.
            If barcodeCreateInPath(Join(sLines.ToArray(), vbCrLf), IO.Path.Combine(APPPATH, "temp") & IO.Path.DirectorySeparatorChar, sFile, 0) Then
                dPrt.myDrawPic(fileToImage(sFile), 58, 0, 70, 7)
                dPrt.myCelText_ForVB("바코드일련번호 : " & r.Header.Number, 0, 2, 0, 30, "L")
            End If
        End If
        e.HasMorePages = False
    End Sub

End Class
