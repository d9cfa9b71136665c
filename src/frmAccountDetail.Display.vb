' Shows one account's detail on the form: it fills the patient and amount text boxes, lists the
' diseases in SkSpread, and lists the treatment codes in NaeyorkSpread, grouped by their hCode.
' All record arrays are 1-based, so slot 0 is never read, while spread rows are 0-based.
' detailCodeInsert and detailDiseaseInsert build those arrays by merging or dropping duplicates
' before the display routines run. treatmentDisplay moves a shared row cursor by reference through
' hCodeTitleDisplay, spreadInsertCode and subTotalDisplay, and each helper advances the cursor
' before it writes.
Imports FarPoint.Win.Spread
Imports cspCalculateStructure.clsCalculateStructure
Imports cspModComRecord.modComRecord
Imports cspModCommon.modCommon
Imports cspModComSpread.modComSpread

Partial Public Class frmAccountDetail
    Inherits DevComponents.DotNetBar.OfficeForm

    ''' <summary>
    ''' Merges odclR into the first entry with the same Key, compared without regard to case, or
    ''' appends it when no entry matches. Only the first entry whose quantities fit one of the rules
    ''' below takes the merge.
    ''' </summary>
    Public Sub detailCodeInsert(ByRef dclR() As detailCodeListRecord, ByRef odclR As detailCodeListRecord)
        Dim I As Integer = 0
        Dim mKey As Integer = UBound(dclR)
        Dim found As Boolean = False

        ' Starts at 1 because slot 0 of the array is unused; when UBound is 0 the loop is skipped
        ' and the record is appended.
        For I = 1 To mKey
            If UCase(dclR(I).Key) = UCase(odclR.Key) Then
            Else
                Continue For
            End If

            ' On the same Ymd and Chongto the daily dose Ilto is summed (for example Ilto 2 plus 1
            ' gives 3). Otherwise, on equal Ilto the day counts Chongto are summed (for example
            ' Chongto 3 plus 4 gives 7). Any other Ilto/Chongto pairing keeps searching.
            If Trim(dclR(I).hCode) = "04" And
               Trim(dclR(I).Ymd) = Trim(odclR.Ymd) And
               dclR(I).Chongto = odclR.Chongto And
               dclR(I).Ilto = odclR.Ilto Then
                dclR(I).Ilto = dclR(I).Ilto + odclR.Ilto
            ElseIf Trim(dclR(I).Ymd) = Trim(odclR.Ymd) And dclR(I).Chongto = odclR.Chongto Then
                dclR(I).Ilto = dclR(I).Ilto + odclR.Ilto
            ElseIf dclR(I).Ilto = odclR.Ilto Then
                dclR(I).Chongto = dclR(I).Chongto + odclR.Chongto
            Else
                Continue For
            End If

            dclR(I).Kumak = dclR(I).Kumak + odclR.Kumak
            dclR(I).bonKumak = dclR(I).bonKumak + odclR.bonKumak
            dclR(I).chungKumak = dclR(I).chungKumak + odclR.chungKumak
            dclR(I).allKumak = dclR(I).allKumak + odclR.allKumak
            dclR(I).bigupKumak = dclR(I).bigupKumak + odclR.bigupKumak

            ' Keeps the widest date span: Fymd becomes the earliest and Lymd the latest. This
            ' works as a plain string comparison, which orders dates correctly only while they
            ' share one fixed-width digit layout. A blank value is always replaced.
            If Trim(dclR(I).Fymd) = "" Or
               Trim(dclR(I).Fymd) > Trim(odclR.Fymd) Then
                dclR(I).Fymd = Trim(odclR.Fymd)
            End If
            If Trim(dclR(I).Lymd) = "" Or
               Trim(dclR(I).Lymd) < Trim(odclR.Lymd) Then
                dclR(I).Lymd = Trim(odclR.Lymd)
            End If

            found = True
            Exit For
        Next I

        ' Appending grows the array by one slot with ReDim Preserve, so each new record costs a
        ' full array copy.
        If found = False Then
            mKey = mKey + 1
            ReDim Preserve dclR(mKey)
            dclR(mKey) = odclR

            If Trim(dclR(mKey).Fymd) = "" Then
                dclR(mKey).Fymd = odclR.Fymd
            End If
            If Trim(dclR(mKey).Lymd) = "" Then
                dclR(mKey).Lymd = odclR.Lymd
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts each diseaseRecord, from index 1 upward, and inserts it into ddR, skipping any
    ''' duplicate.
    ''' </summary>
    Public Sub detailDiseaseAdd(ByRef ddR() As detailDiseaseListRecord, ByRef odsR() As diseaseRecord)
        Dim I As Long = 0
        Dim odR As detailDiseaseListRecord = Nothing

        For I = 1 To UBound(odsR)
            odR = detailDiseaseRecordSetting(odsR(I))
            detailDiseaseInsert(ddR, odR)
        Next I
    End Sub

    ''' <summary>
    ''' Copies the displayed disease fields into a freshly initialized list record; fields not
    ''' copied here keep the values set by Initialize.
    ''' </summary>
    Private Function detailDiseaseRecordSetting(ByVal odsR As diseaseRecord) As detailDiseaseListRecord
        Dim nddR As New detailDiseaseListRecord

        nddR.Initialize()

        nddR.skCode = odsR.skCode
        nddR.skMyung = odsR.skMyung
        nddR.Part = odsR.Part
        nddR.Kwamok = odsR.Kwamok
        nddR.Symd = odsR.Symd
        nddR.Result = odsR.Result
        nddR.Sanghae = odsR.Sanghae
        nddR.specialCode = odsR.specialCode
        nddR.docKind = odsR.docKind
        nddR.docMeonheo = odsR.docMeonheo

        Return nddR
    End Function

    ''' <summary>
    ''' Treats skCode plus specialCode, compared without regard to case, as the identity of a
    ''' record. The first occurrence wins, and a later duplicate is dropped without merging any of
    ''' its fields.
    ''' </summary>
    Public Sub detailDiseaseInsert(ByRef ddR() As detailDiseaseListRecord, ByRef oddR As detailDiseaseListRecord)
        Dim I As Integer = 0
        Dim mKey As Integer = UBound(ddR)
        Dim found As Boolean = False

        For I = 1 To mKey
            If UCase(ddR(I).skCode) = UCase(oddR.skCode) And
               UCase(ddR(I).specialCode) = UCase(oddR.specialCode) Then
            Else
                Continue For
            End If

            found = True
            Exit For
        Next I

        If found = False Then
            mKey = mKey + 1
            ReDim Preserve ddR(mKey)
            ddR(mKey) = oddR
        End If
    End Sub

    ''' <summary>
    ''' Symd and Eymd are shown as a period, with each value converted by myVal and laid out as
    ''' 0000-00-00; an 8-digit value such as 12345678 becomes 1234-56-78.
    ''' </summary>
    Private Sub patientDisplay(ByVal dlR As detailListRecord, ByVal Symd As String, ByVal Eymd As String)
        Dim lgFullJumin As String = wjJuminSeek(dlR.Chart)

        txtChart.Text = dlR.Chart
        txtSuname.Text = dlR.Suname
        ' Masks the identity number looked up by chart: the first six characters, a hyphen, the
        ' seventh character, then six asterisks.
        txtJumin.Text = Strings.Left(lgFullJumin, 6) & "-" & Mid(lgFullJumin, 7, 1) & "******"
        txtJongbl.Text = CodeMyungSeek("종별", dlR.Jongbl)
        txtSaupkiho.Text = dlR.saupKiho
        txtSaupmyung.Text = SaupkihoNameSeek(myCon, dlR.saupKiho)
        txtJinilsu.Text = dlR.Ilsu
        txtGongsang.Text = CodeMyungSeek("공상", dlR.Gongsang)
        txtGigan.Text = String.Format("{0:0000-00-00}", myVal(Symd)) + " ~ " + String.Format("{0:0000-00-00}", myVal(Eymd))
        txtBigo.Text = dlR.Chamgo

        ' The guardian fields are filled with the patient's own name and the relation 본인, meaning
        ' self.
        txtGuardianName.Text = dlR.Suname
        txtRelation.Text = "본인"
    End Sub

    ''' <summary>
    ''' The "#,###" format shows zero as an empty box. Some boxes combine two fields. Patient share
    ''' is sbonKumak + pbonKumak - pCoronaJiwonKumak, and that same deduction is added to support.
    ''' For example, 10000 + 2000 - 500 shows 11,500, and 500 is added to support.
    ''' </summary>
    Private Sub amountDisplay(ByVal dlR As detailListRecord)
        txtSChong.Text = Format$(dlR.sChong, "#,###")
        txtChong.Text = Format$(dlR.Chong, "#,###")
        txtChung.Text = Format$(dlR.chungKumak + dlR.pchungKumak, "#,###")
        txtBon.Text = Format$(dlR.sbonKumak + dlR.pbonKumak - dlR.pCoronaJiwonKumak, "#,###")
        txtBigup.Text = Format$(dlR.bigupKumak, "#,###")
        txtJang.Text = Format$(dlR.jangKumak, "#,###")
        JiwonTextBox.Text = Format$(dlR.jiwonKumak + dlR.pCoronaJiwonKumak, "#,###")
        txtBChung.Text = Format$(dlR.bChung + dlR.pbchungKumak, "#,###")
        txtDaebul.Text = Format$(dlR.daebulKumak, "#,###")
        txtPChongKumak.Text = Format$(dlR.pchongKumak, "#,###")
        txtPChungKumak.Text = Format$(dlR.pchungKumak, "#,###")
        txtPBonKumak.Text = Format$(dlR.pbonKumak, "#,###")
        txtPBChungKumak.Text = Format$(dlR.pbchungKumak, "#,###")
        txtDrugMargin.Text = Format$(dlR.drugMargin, "#,###")
    End Sub

    ''' <summary>
    ''' Shows nothing and leaves the grid untouched when the array holds no records, that is, when
    ''' UBound is 0.
    ''' </summary>
    Private Sub diseaseDisplay(ByVal ddlR() As detailDiseaseListRecord)
        Dim mKey As Integer = UBound(ddlR)

        If mKey >= 1 Then
        Else
            Exit Sub
        End If

        With SkSpread.Sheets(0)
            .RowCount = mKey
            ' Spread row ii is filled from array slot ii + 1, because the array is 1-based and the
            ' sheet is 0-based.
            For ii As Integer = 0 To mKey - 1
                With SkSpread
                    CellX(.Sheets(0), ii, "코드").Value = ddlR(ii + 1).skCode
                    CellX(.Sheets(0), ii, "상병명칭").Value = ddlR(ii + 1).skMyung
                    CellX(.Sheets(0), ii, "과목").Value = ddlR(ii + 1).Kwamok
                    CellX(.Sheets(0), ii, "개시일자").Value = String.Format("{0:0000-00-00}", myVal(ddlR(ii + 1).Symd))
                    CellX(.Sheets(0), ii, "결과").Value = ddlR(ii + 1).Result
                    CellX(.Sheets(0), ii, "상해외인").Value = ddlR(ii + 1).Sanghae
                    CellX(.Sheets(0), ii, "특정기호").Value = ddlR(ii + 1).specialCode
                End With
            Next ii

            ' Trims the sheet to the last row that holds data.
            .RowCount = .GetLastNonEmptyRow(NonEmptyItemFlag.Data) + 1
        End With
    End Sub

    ''' <summary>
    ''' Starts a new group each time hCode differs from the previous record, so records sharing an
    ''' hCode form one group only if they sit next to each other. Each group gets a title row, its
    ''' code rows and a subtotal row, followed at the end by one grand-total row.
    ''' </summary>
    Private Sub treatmentDisplay(ByVal dlR As detailListRecord, ByVal dclR() As detailCodeListRecord, tHanbang As Boolean)
        Dim hCount As Integer = 0
        Dim spreadNextRow As Integer = 0
        Dim hChk As String = ""
        Dim hCodeName As String = ""
        Dim subTotal As New snTotalSubRecord
        Dim hdrTotal As New snTotalSubRecord

        hCount = UBound(dclR)
        If hCount >= 1 Then Else Exit Sub

        hdrTotal.Initialize()
        subTotal.Initialize()
        ' The cursor starts at -1 because every helper increments it before writing, so the first
        ' title lands on row 0.
        spreadNextRow = -1

        With NaeyorkSpread.ActiveSheet
            .RowCount = hCount + 50

            For ii As Integer = 1 To hCount
                If Trim(hChk) = Trim(dclR(ii).hCode) Then
                Else
                    ' Before the first group hChk is empty, so no subtotal is written ahead of the
                    ' first title.
                    If Not Trim(hChk) = "" Then
                        subTotalDisplay(spreadNextRow, subTotal.chongKumak, subTotal.bonKumak, subTotal.chungKumak, subTotal.allKumak, subTotal.bigupKumak)
                    End If

                    ' The group title name comes from the herbal lookup when tHanbang is set.
                    ' spreadInsertCode instead picks the lookup for its 항목 column by each record's
                    ' own Hanbang flag.
                    If tHanbang Then
                        hCodeName = HhcodeNameSeek(dclR(ii).hCode)
                    Else
                        hCodeName = hcodeNameSeek(dclR(ii).hCode)
                    End If

                    hCodeTitleDisplay(spreadNextRow, hCodeName)

                    hChk = Trim(dclR(ii).hCode)
                    subTotal.Initialize()
                End If

                spreadInsertCode(spreadNextRow, dclR(ii), hCodeName, tHanbang)

                '   표시되는 금액 합계
                subTotal.chongKumak = subTotal.chongKumak + dclR(ii).Kumak
                subTotal.bonKumak = subTotal.bonKumak + dclR(ii).bonKumak
                subTotal.chungKumak = subTotal.chungKumak + dclR(ii).chungKumak
                subTotal.allKumak = subTotal.allKumak + dclR(ii).allKumak
                ' The non-covered sums add selectKumak to bigupKumak, whereas each code row's 비급여
                ' cell shows only bigupKumak. A subtotal can therefore exceed the sum of the rows
                ' above it.
                subTotal.bigupKumak = subTotal.bigupKumak + dclR(ii).selectKumak + dclR(ii).bigupKumak

                '   총진료비 전체 합계
                hdrTotal.chongKumak = hdrTotal.chongKumak + dclR(ii).Kumak
                hdrTotal.bonKumak = hdrTotal.bonKumak + dclR(ii).bonKumak
                hdrTotal.chungKumak = hdrTotal.chungKumak + dclR(ii).chungKumak
                hdrTotal.allKumak = hdrTotal.allKumak + dclR(ii).allKumak
                hdrTotal.bigupKumak = hdrTotal.bigupKumak + dclR(ii).selectKumak + dclR(ii).bigupKumak
            Next

            '   마지막 소계 처리
            If Not Trim(hChk) = "" Then
                subTotalDisplay(spreadNextRow, subTotal.chongKumak, subTotal.bonKumak, subTotal.chungKumak, subTotal.allKumak, subTotal.bigupKumak)
            End If

            '   총합계
            If hCount > 0 Then
                ' spreadInsertTotal receives the grand totals together with the account record
                ' dlR.
                spreadInsertTotal(spreadNextRow, hdrTotal, dlR)
            End If


            .RowCount = .GetLastNonEmptyRow(NonEmptyItemFlag.Data) + 1
        End With
    End Sub


    ''' <summary>
    ''' Row is passed by reference and advanced before writing, so the caller's cursor ends on the
    ''' row just filled.
    ''' </summary>
    Private Sub spreadInsertCode(ByRef Row As Integer, ByVal odclR As detailCodeListRecord, ByVal hCodeName As String, ByVal tHanbang As Boolean)
        Row = Row + 1

        Dim lgYcColor As String = ""
        Dim iR As Integer = 0
        Dim iC As Integer = 0

        ' A record with any Hanbang value takes its colour from _hanbangColorRecords, and any
        ' other record from _colorRecords. Both tables are scanned from index 0 and the first
        ' ysCode match is used.
        If Not odclR.Hanbang = "" Then
            For iR = 0 To UBound(_hanbangColorRecords)
                If _hanbangColorRecords(iR).ysCode = odclR.ysCode Then
                    lgYcColor = _hanbangColorRecords(iR).ysColor
                    Exit For
                End If
            Next iR
        Else
            For iC = 0 To UBound(_colorRecords)
                If _colorRecords(iC).ysCode = odclR.ysCode Then
                    lgYcColor = _colorRecords(iC).ysColor
                    Exit For
                End If
            Next iC
        End If

        With NaeyorkSpread
            CellX(.ActiveSheet, Row, "코드").Value = odclR.ysCode
            CellX(.ActiveSheet, Row, "전산코드").Value = odclR.yCode
            CellX(.ActiveSheet, Row, "명칭").Value = odclR.ysMyung
            CellX(.ActiveSheet, Row, "단가").Value = Format$(odclR.Danga, "#,###")
            CellX(.ActiveSheet, Row, "G").Value = odclR.Gu
            CellX(.ActiveSheet, Row, "일투여").Value = odclR.Ilto
            CellX(.ActiveSheet, Row, "일수").Value = odclR.Chongto
            CellX(.ActiveSheet, Row, "금액").Value = Format$(odclR.Kumak, "#,###")
            CellX(.ActiveSheet, Row, "본인부담금").Value = Format$(odclR.bonKumak, "#,###")
            CellX(.ActiveSheet, Row, "공단부담금").Value = Format$(odclR.chungKumak, "#,###")
            CellX(.ActiveSheet, Row, "전액본인부담").Value = Format$(odclR.allKumak, "#,###")
            CellX(.ActiveSheet, Row, "비급여").Value = Format$(odclR.bigupKumak, "#,###")
            ' The date strings go through Val, so a blank date shows as 0000-00-00.
            CellX(.ActiveSheet, Row, "시작일자").Value = Format$(Val(odclR.Fymd), "0000-00-00")
            CellX(.ActiveSheet, Row, "종료일자").Value = Format$(Val(odclR.Lymd), "0000-00-00")
            CellX(.ActiveSheet, Row, "항").Value = odclR.hCode
            CellX(.ActiveSheet, Row, "목").Value = odclR.mCode
            CellX(.ActiveSheet, Row, "코드구분").Value = odclR.Yakgu
            CellX(.ActiveSheet, Row, "가산구분").Value = odclR.Gasan
            CellX(.ActiveSheet, Row, "의뢰구분").Value = odclR.dpGubun
            CellX(.ActiveSheet, Row, "의뢰코드").Value = odclR.dpCode
            CellX(.ActiveSheet, Row, "의뢰요양기호").Value = odclR.dpYoyangkiho

            CellX(.ActiveSheet, Row, "항코드").Value = odclR.ohCode

            CellX(.ActiveSheet, Row, "목코드").Value = odclR.omCode

            ' Marks this as a code row; subtotal rows carry T in column 23.
            CellX(.ActiveSheet, Row, "구분").Value = "C"

            If UCase(odclR.Hanbang) = "Y" Then
                CellX(.ActiveSheet, Row, "항목").Value = HhcodeNameSeek(odclR.hCode)
            Else
                CellX(.ActiveSheet, Row, "항목").Value = hcodeNameSeek(odclR.hCode)
            End If

            CellX(.ActiveSheet, Row, "사업").Value = odclR.Saup

            CellX(.ActiveSheet, Row, "한방").Value = odclR.Hanbang

            CellX(.ActiveSheet, Row, "위탁진료관리").Value = If(odclR.isTrust, "Y", "")

            If lgYcColor = "" Then

            Else
                Try
                    ' Reads the stored colour as a hexadecimal OLE colour, which is in BGR order.
                    ' A value that fails to parse is ignored, and the row keeps its default
                    ' background.
                    .ActiveSheet.Rows(Row).BackColor = System.Drawing.ColorTranslator.FromOle(CInt("&H" & lgYcColor))
                Catch ex As Exception
                End Try
            End If

            ' Referral kinds 01, 04, 05 and 06 shade columns 1 to 3 with their own colour, painted
            ' over any row colour set above.
            Select Case Trim(odclR.dpGubun)
                Case "01"
                    .ActiveSheet.Cells(Row, 1, Row, 3).BackColor = System.Drawing.Color.FromArgb(227, 254, 201)
                Case "04"
                    .ActiveSheet.Cells(Row, 1, Row, 3).BackColor = System.Drawing.Color.FromArgb(201, 220, 254)
                Case "05"
                    .ActiveSheet.Cells(Row, 1, Row, 3).BackColor = System.Drawing.Color.FromArgb(254, 216, 214)
                Case "06"
                    .ActiveSheet.Cells(Row, 1, Row, 3).BackColor = System.Drawing.Color.FromArgb(236, 194, 254)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Writes amounts by fixed column index (7 to 11) rather than by column name, so these indexes
    ''' must follow the sheet's column layout.
    ''' </summary>
    Private Sub subTotalDisplay(ByRef Row As Integer,
                                ByVal chongKumak As Double,
                                ByVal bonKumak As Double,
                                ByVal chungKumak As Double,
                                ByVal allKumak As Double,
                                ByVal bigupKumak As Double)

        Row = Row + 1

        With NaeyorkSpread.Sheets(0)
            ' Merges columns 0 to 5 into one cell for the label and leaves column 6 empty.
            .AddSpanCell(Row, 0, 1, 6)
            .Cells(Row, 0).Value = "                                 ☞ 소    계 =======================================▶"
            .Cells(Row, 7).Value = Format$(chongKumak, "#,###")
            .Cells(Row, 8).Value = Format$(bonKumak, "#,###")
            .Cells(Row, 9).Value = Format$(chungKumak, "#,###")
            .Cells(Row, 10).Value = Format$(allKumak, "#,###")
            .Cells(Row, 11).Value = Format$(bigupKumak, "#,###")

            '   구분
            .Cells(Row, 23).Value = "T" '   합계

            ' Shades the whole row, across every column, to set the subtotal apart from the code
            ' rows.
            .Cells(Row, 0, Row, .ColumnCount - 1).BackColor = Color.FromArgb(172, 214, 251)
        End With
    End Sub

    ''' <summary>
    ''' Writes the group heading into a span over columns 0 to 5, indented by leading spaces, and
    ''' advances the shared cursor.
    ''' </summary>
    Private Sub hCodeTitleDisplay(ByRef Row As Integer, ByVal hCodeName As String)
        Row = Row + 1

        With NaeyorkSpread.Sheets(0)
            .AddSpanCell(Row, 0, 1, 6)
            .Cells(Row, 0).Value = "                                 " & hCodeName
        End With
    End Sub

End Class
