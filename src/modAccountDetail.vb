' Fills a combo box with distinct business numbers from the doctor table, creates the detail and
' request tables, and appends detail code records to arrays. It also turns one print record plus
' its code list into pipe-delimited lines and hands that text to barcode generation.
' ubcareNaeyorkSetting drives the chain in this order: header, customer, one treatment row per
' code record, three money rows, hospital, then ubcareTypeToText joins them. The barcode number
' passes by reference: page 1 makes a new one from server time and writes it back, and later pages
' reuse whatever the caller passes in. calRecordSetting builds a separate list record for the same
' print record and page.
Imports pelnodexModCommon

Module modAccountDetail
    ''' <summary>
    ''' hanCheck 0 applies no filter, 1 keeps doctor_kwamok below '80' and 2 keeps '80' and above.
    ''' On no rows it returns False and leaves the combo empty. Otherwise it lists every value with
    ''' a suffix, enables the combo only when there are at least two entries, and selects the first.
    ''' </summary>
    Public Function saupComboSet(ByVal cmbSaup As Object, Optional ByVal hanCheck As Integer = 0) As Boolean
        Dim dtSaup As DataTable = Nothing
        Dim strSyntaxSub As String = ""

        cmbSaup.items.clear()
        strSyntaxSub = " SELECT DISTINCT doctor_saup FROM doctor "
        Select Case hanCheck
            Case 1
                ' The quoted literal makes this a text comparison on doctor_kwamok, so results
                ' follow the database's string ordering rather than numeric order.
                strSyntaxSub += " WHERE doctor_kwamok < '80' "
            Case 2
                strSyntaxSub += " WHERE doctor_kwamok >= '80' "
        End Select
        strSyntaxSub += " ORDER BY doctor_saup ASC  "

        dtSaup = My_SELECT(myCon, strSyntaxSub, WSREC.DBDir)
        If dtSaup.Rows.Count = 0 Then
            dtSaup = Nothing
            Return False
        Else
            For Each drSaup As DataRow In dtSaup.Rows
                ' Appending "" turns a null column value into an empty string before Trim, so a
                ' null row still adds an entry.
                cmbSaup.items.add(Trim(drSaup!doctor_saup & "") & " 사업자")
            Next

            dtSaup = Nothing
            If cmbSaup.Items.Count < 2 Then
                cmbSaup.enabled = False
            Else
                cmbSaup.enabled = True
            End If

            cmbSaup.selectedIndex = 0
            Return True
        End If
    End Function

    Public Sub baseTableCreate()
        TableCreate(myCon, "", WSREC.DBDir, "detaillist")
        TableCreate(myCon, "", WSREC.DBDir, "detailcodelist")
        TableCreate(myCon, "", WSREC.DBDir, "detailitemlist")
        TableCreate(myCon, "", WSREC.DBDir, "detaildiseaselist")

        TableCreate(myCon, "", WSREC.DBDir, "sjreqlist")
        TableCreate(myCon, "", WSREC.DBDir, "sjreqcodelist")
    End Sub

    ''' <summary>
    ''' Grows the array by one and stores odclR at the new top index; e.g. UBound 3 becomes 4 with
    ''' the record at 4. The array must already be dimensioned, because UBound fails on an
    ''' unallocated array.
    ''' </summary>
    Public Sub detailCodeInsertUnConditionally(ByRef dclR() As pelnodexCalculateStructure.clsCalculateStructure.detailCodeListRecord, ByRef odclR As pelnodexCalculateStructure.clsCalculateStructure.detailCodeListRecord)
        Dim intU As Integer = 0

        intU = UBound(dclR)
        intU += 1
        ReDim Preserve dclR(intU)
        dclR(intU) = odclR
    End Sub

    ''' <summary>
    ''' barcodeFile is cleared first, so the caller gets an empty name whenever the text is blank.
    ''' Barcode images are written to the temp folder under APPPATH.
    ''' </summary>
    Public Sub ubcareNaeyorkSetting(ByRef npR As pelnodexCalculateStructure.clsCalculateStructure.detailPrintRecord, ByVal pdclR() As pelnodexCalculateStructure.clsCalculateStructure.detailCodeListRecord, ByRef docType As String, ByRef barcodeFile As String, Optional ByRef barcodeNumber As String = "", Optional ByVal Pages As Integer = 0, Optional ByVal Page As Integer = 0)
        Dim unR As ubcareNaeyorkRecord = New ubcareNaeyorkRecord
        Dim strText As String = ""

        barcodeFile = ""

        unR.Initialize()
        ubcareNaeyorkTypeSetting(unR, npR, pdclR, docType, barcodeNumber, Pages, Page)
        strText = ubcareTypeToText(unR)

        ' Barcode creation is skipped when the assembled text is empty or whitespace only.
        If Trim(strText) <> "" Then
            barcodeCreateInPath(strText, IO.Path.Combine(APPPATH, "temp") & IO.Path.DirectorySeparatorChar, barcodeFile, Page)
        End If
    End Sub

    Private Sub ubcareNaeyorkTypeSetting(ByRef unR As ubcareNaeyorkRecord, ByRef npR As pelnodexCalculateStructure.clsCalculateStructure.detailPrintRecord, ByVal pdclR() As pelnodexCalculateStructure.clsCalculateStructure.detailCodeListRecord, ByRef docType As String, Optional ByRef barcodeNumber As String = "", Optional ByVal Pages As Integer = 0, Optional ByVal Page As Integer = 0)
        ubcareHeaderSetting(unR, docType, Pages, Page, barcodeNumber)
        ubcareCustomerSetting(unR, npR)

        Dim lngCount As Long = 0
        ' Element 0 of pdclR is skipped. TreatmentRows grows by one per record, so
        ' TreatmentRows(k) always matches pdclR(k).
        For I As Long = 1 To UBound(pdclR)
            lngCount += 1
            ReDim Preserve unR.TreatmentRows(lngCount)
            ubcareTreatmentSetting(unR.TreatmentRows(lngCount), pdclR(I))
        Next

        ubcareTotalSetting(unR, npR)
        ubcareHospitalSetting(unR, npR)
    End Sub

    Private Function ubcareHeaderSetting(ByRef unR As ubcareNaeyorkRecord, ByRef docType As String, ByVal Pages As Integer, ByVal Page As Integer, Optional ByRef barcodeNumber As String = "") As Boolean
        Dim strServerTime As String = ServerTimeSeek()

        With unR.Header
            .Initialize()

            .Index = "MSH"
            .Version = "1.0.0.1"
            .docType = docType

            ' Only page 1 generates a number. The assignment at the end of this block returns it
            ' through barcodeNumber, so the caller can reuse it; e.g. page 1 of 3 yields N, and N
            ' is then passed for pages 2 and 3.
            If Page = 1 Then
                .Number = ubcareNumberSeek(strServerTime)
            Else
                .Number = barcodeNumber
            End If
            .Page = Page
            .Pages = Pages

            .lineText = .Index & "|" & .Version & "|" & .docType & "|" & .Number & "|" & .Page & "|" & .Pages

            barcodeNumber = unR.Header.Number
        End With

        Return True
    End Function

    Private Function ubcareCustomerSetting(ByRef unR As ubcareNaeyorkRecord, ByRef npR As pelnodexCalculateStructure.clsCalculateStructure.detailPrintRecord) As Boolean
        With unR.Customer
            .Initialize()

            .Index = "C"
            .Chart = npR.Chart
            .Suname = npR.Suname
            .Symd = npR.Symd
            .Eymd = npR.Eymd
            .bsCode = npR.bsCode
            .Yuhyung = ubcareYuhyungSeek(npR.Yuhyung, npR.Jongbl, npR.Gongsang)
            .Bigo = npR.Bigo
            ' Weibgu defaults to 0 and becomes "1" only when the trimmed source value is exactly
            ' "2". Any other value, including blank, stays 0.
            .Weibgu = 0
            If Trim(npR.Weibgu) = "2" Then .Weibgu = "1"

            .lineText = .Index & "|" & .Chart & "|" & .Suname & "|" & .Symd & "|" & .Eymd & "|" & .bsCode & "|" & .Yuhyung & "|" & .Bigo & "|" & .Weibgu
        End With

        Return True
    End Function

    Public Function ubcareTreatmentSetting(ByRef untR As ubcareNaeyorkTreatmentRecord, ByVal pdclR As pelnodexCalculateStructure.clsCalculateStructure.detailCodeListRecord) As Boolean
        ' A blank yCode falls back to ysCode, so the T line carries one or the other.
        Dim strYcode As String = Trim(pdclR.yCode)

        If Trim(strYcode) = "" Then strYcode = pdclR.ysCode

        With untR
            .Initialize()

            .Index = "T"
            .hmCode = ubHmCodeSeek(pdclR.hCode, pdclR.mCode, pdclR.ohCode, pdclR.omCode, pdclR.Yakgu, pdclR.Gasan)
            .Symd = pdclR.Fymd
            ' An end date is set only when the first and last dates differ. Otherwise Eymd keeps
            ' its Initialize value.
            If Trim(pdclR.Fymd) <> Trim(pdclR.Lymd) Then .Eymd = pdclR.Lymd
            .yCode = strYcode
            ' This is a string comparison, so "2" gets the name while "1" or "0" leaves yName at
            ' its initialized value.
            If Trim(pdclR.Gu) > "1" Then .yName = pdclR.ysMyung
            .Danga = pdclR.Danga
            ' Ilto is rounded to two decimals through RoundD before being written.
            .Ilto = RoundD(pdclR.Ilto, 2)
            .Chongto = pdclR.Chongto
            .Kumak = pdclR.Kumak
            .bonKumak = pdclR.bonKumak
            .chungKumak = pdclR.chungKumak
            .allKumak = pdclR.allKumak
            .bigupkumak = pdclR.bigupKumak
            .Gu = ubGuSeek(pdclR.Gu)
            .lineText = .Index & "|" & .hmCode & "|" & .Symd & "|" & .Eymd & "|" & .yCode & "|" & .yName & "|" & .Danga & "|" &
                                .Ilto & "|" & .Chongto & "|" & .Kumak & "|" & .bonKumak & "|" & .chungKumak & "|" & .allKumak & "|" &
                                .bigupkumak & "|" & .Gu
        End With

        Return True
    End Function

    Public Function ubcareTotalSetting(ByRef unR As ubcareNaeyorkRecord, ByVal npR As pelnodexCalculateStructure.clsCalculateStructure.detailPrintRecord) As Boolean
        ' Rows 1 to 3 are filled from tstsR, rstsR and dstsR and tagged M1, M2 and M3. MoneyRows
        ' must already have elements 1 to 3, since nothing here resizes it.
        With unR.MoneyRows(1)
            .Initialize()

            .Index = "M1"
            .chongKumak = npR.tstsR.chongKumak
            .bonKumak = npR.tstsR.bonKumak
            .chungKumak = npR.tstsR.chungKumak
            .allKumak = npR.tstsR.allKumak
            .bigupkumak = npR.tstsR.bigupKumak

            .lineText = .Index & "|" & .chongKumak & "|" & .bonKumak & "|" & .chungKumak & "|" & .allKumak & "|" & .bigupkumak
        End With

        With unR.MoneyRows(2)
            .Initialize()

            .Index = "M2"
            .chongKumak = npR.rstsR.chongKumak
            .bonKumak = npR.rstsR.bonKumak
            .chungKumak = npR.rstsR.chungKumak
            .allKumak = npR.rstsR.allKumak
            .bigupkumak = npR.rstsR.bigupKumak

            .lineText = .Index & "|" & .chongKumak & "|" & .bonKumak & "|" & .chungKumak & "|" & .allKumak & "|" & .bigupkumak
        End With

        With unR.MoneyRows(3)
            .Initialize()

            .Index = "M3"
            .chongKumak = npR.dstsR.chongKumak
            .bonKumak = npR.dstsR.bonKumak
            .chungKumak = npR.dstsR.chungKumak
            .allKumak = npR.dstsR.allKumak
            .bigupkumak = npR.dstsR.bigupKumak

            .lineText = .Index & "|" & .chongKumak & "|" & .bonKumak & "|" & .chungKumak & "|" & .allKumak & "|" & .bigupkumak
        End With

        Return True
    End Function

    Private Function ubcareHospitalSetting(ByRef unR As ubcareNaeyorkRecord, ByVal npR As pelnodexCalculateStructure.clsCalculateStructure.detailPrintRecord) As Boolean
        With unR.Hospital
            .Initialize()

            .Index = "H"
            ' The source fields are spelled guadian, unlike the target fields.
            .guardianName = npR.guadianName
            .guardianRelation = npR.guadianRelation
            .Pymd = npR.Pymd
            .hosName = npR.hosName
            .hosDaepyo = npR.hosDaepyo
            .hosSaupNO = npR.hosSaupNO

            .lineText = .Index & "|" & .guardianName & "|" & .guardianRelation & "|" & .Pymd & "|" & .hosName & "|" & .hosDaepyo & "|" & .hosSaupNO
        End With

        Return True
    End Function

    ''' <summary>
    ''' Lines are joined with CR+LF in a fixed order: header, customer, treatment rows from index 1,
    ''' the three money rows, then hospital. No newline follows the last line.
    ''' </summary>
    Private Function ubcareTypeToText(ByRef unR As ubcareNaeyorkRecord) As String
        Dim strText As String = ""
        Dim intI As Integer = 0

        strText = unR.Header.lineText
        strText += ControlChars.NewLine & unR.Customer.lineText

        For intI = 1 To UBound(unR.TreatmentRows)
            strText += ControlChars.NewLine & unR.TreatmentRows(intI).lineText
        Next

        For intI = 1 To 3
            strText += ControlChars.NewLine & unR.MoneyRows(intI).lineText
        Next

        strText += ControlChars.NewLine & unR.Hospital.lineText

        Return strText
    End Function

    Public Function calRecordSetting(ByVal npR As pelnodexCalculateStructure.clsCalculateStructure.detailPrintRecord, ByVal Pages As Integer, ByVal Page As Integer) As civilAssListRecord

        Dim cAssR As civilAssListRecord = New civilAssListRecord

        cAssR.Initialize()

        cAssR.Site = WSREC.Setup170
        ' The date comes from the local clock in yyyyMMdd form, unlike the header number, which
        ' uses server time.
        cAssR.Ymd = Format(Now, "yyyyMMdd")
        cAssR.Form = "03"
        ' This is taken from npR.barcodeNumber, so that field must already hold the number
        ' assigned for page 1.
        cAssR.Number = npR.barcodeNumber
        cAssR.Saup = npR.Saup
        cAssR.Weibgu = npR.Weibgu
        cAssR.Chart = npR.Chart
        cAssR.Yuhyung = npR.Yuhyung
        cAssR.Jinchal = npR.Jinchal
        cAssR.Symd = npR.Symd
        cAssR.Eymd = npR.Eymd
        cAssR.Pages = Pages
        cAssR.Page = Page
        cAssR.Suname = npR.Suname

        ' Only inUser is filled from the session. inDate and the Etc fields are left as empty
        ' strings.
        cAssR.inUser = USERNAME
        cAssR.inDate = ""
        cAssR.Etc1 = ""
        cAssR.Etc2 = ""
        cAssR.Etc3 = ""

        Return cAssR
    End Function
End Module
