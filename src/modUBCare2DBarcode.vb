' Wraps a native 2D-barcode encoder DLL and builds the data used for printed barcodes and the rows
' stored about them. Barcode text is assembled elsewhere from the ubcare record structures
' declared here. The helper lookups turn local codes into the encoder's category numbers. The text
' is then handed to barcodeCreate or barcodeCreateInPath, and fileToImage loads the resulting
' bitmap. calTableInsert writes a civilAssListRecord into the civilasslist table through
' My_EXECUTE, using the shared myCon connection and WSREC.DBDir from the imported common module.
' Every encoder call signals success only with return code 1.
Imports pelnodexModCommon.modCommon
Imports MySql.Data.MySqlClient

Module modUBCare2DBarcode

    ''' <summary>
    ''' The encoder returns an Integer status. The wrappers below treat 1 as success and any other
    ''' value as failure. A VB Declare without a charset modifier already marshals String parameters
    ''' as ANSI.
    ''' </summary>
    Declare Function UB2DBarCodeCreate Lib "UB2DEncoder.dll" (ByVal strData As String) As Integer
    Declare Function UB2DBarCodeCreateInPath Lib "UB2DEncoder.dll" (ByVal strData As String, ByVal strPath As String, ByVal strFilenm As String) As Integer
    ''' <summary>
    ''' The Light variants state LPStr explicitly, so each String reaches the DLL as a
    ''' null-terminated ANSI char pointer.
    ''' </summary>
    Declare Function UB2DBarCodeCreateLight Lib "UB2DEncoder.dll" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal strData As String) As Integer
    Declare Function UB2DBarCodeCreateLightInPath Lib "UB2DEncoder.dll" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal strData As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal strPath As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal strFilenm As String) As Integer

    ''' <summary>
    ''' barcodeOption is the wrapper for this call and always passes optionType 0. Per its messages,
    ''' a return of 100 means an undefined option type and 200 means a value out of range.
    ''' </summary>
    Declare Function UB2DSetOption Lib "UB2DEncoder.dll" (ByVal optionType As Integer, ByVal value As Integer) As Integer

    '// 6-1. 연속번호 구하기
    Function ubcareNumberSeek(serverTime As String) As String
        ' Rnd() lies in [0,1), so Int(99999*Rnd()+1) gives 1 to 99999, zero-padded to five digits.
        ' Mid takes up to 12 characters starting at the third character of serverTime, so a
        ' 14-character timestamp keeps its last 12. For example, Rnd = 0.5 gives Int(50000.495) =
        ' 50000. The result is then "11" + "50000" + 12 characters, 19 characters in all.
        Return "11" + Format(Int(99999 * Rnd() + 1), "00000") + Mid(serverTime, 3, 12)
    End Function
    '// 6-2. 2D 포맷에 사용되는 MX 구하기 (G-A-H-M)
    '// G(구분, 유형) : ubcareYuhyungSeek
    Function ubcareYuhyungSeek(Yuhyung As String, Jongbl As String, Gongsang As String) As String
        Dim tmpData As String
        ' Only Yuhyung is trimmed. Jongbl and Gongsang are compared after UCase but without
        ' trimming, so a padded value such as "C " falls to the Else branch. For example, Yuhyung
        ' "04" with Gongsang "e" becomes "E" and yields "9". Any type not listed returns "0".
        Select Case Trim(Yuhyung)
            Case "04"
                Select Case UCase(Gongsang)
                    Case "C" : tmpData = "8"
                    Case "E", "F" : tmpData = "9"
                    Case Else : tmpData = "2"
                End Select
            Case "05"
                Select Case UCase(Jongbl)
                    Case "2", "7" : tmpData = "4"
                    Case Else : tmpData = "3"
                End Select
            Case "07" : tmpData = "5"
            Case "08" : tmpData = "6"
            Case "09" : tmpData = "10"
            Case Else : tmpData = "0"
        End Select

        Return tmpData
    End Function
    '******************** 온라인 DB에 바코드 정보를 Insert화여 한다. ***************
    Public Structure civilAssListRecord
        ''' <summary>
        ''' Fields are listed in the same order as the cal_ columns that calTableInsert writes.
        ''' Pages and Page are the only numeric fields, and they are written without quotes.
        ''' </summary>
        Public Site As String, Ymd As String, Form As String, Number As String
        Public Saup As String, Weibgu As String, Chart As String, Yuhyung As String, Jinchal As String
        Public Symd As String, Eymd As String
        Public Pages As Integer, Page As Integer
        Public Suname As String, inUser As String, inDate As String
        Public Etc1 As String, Etc2 As String, Etc3 As String

        ''' <summary>
        ''' A fresh Structure leaves every String field as Nothing. Initialize resets all fields to
        ''' empty strings and the counters to zero, so the record can be reused between inserts.
        ''' </summary>
        Public Sub Initialize()
            Site = "" : Ymd = "" : Form = "" : Number = "" : Saup = ""
            Weibgu = "" : Chart = "" : Yuhyung = "" : Jinchal = ""
            Symd = "" : Eymd = "" : Pages = 0 : Page = 0
            Suname = "" : inUser = "" : inDate = ""
            Etc1 = "" : Etc2 = "" : Etc3 = ""
        End Sub
    End Structure


    ' // 6-3.  바코드 이미지 생성
    Public Function barcodeCreateInPath(lineText As String, barcodePath As String, ByRef imgFile As String, Inx As Integer) As Boolean
        ' The file name is "ubCare2DBarcode" plus the index padded to three digits, for example
        ' Inx 7 gives "ubCare2DBarcode007.bmp". barcodePath is concatenated directly, so it must
        ' already end with a directory separator.
        Dim strFile As String = "ubCare2DBarcode" + Format(Inx, "000") + ".bmp"
        imgFile = barcodePath + strFile
        ' The previous bitmap with the same index is deleted before encoding. That way, a failed
        ' encode cannot leave an old image at imgFile for the caller to load.
        If Dir(imgFile) <> "" Then
            '// 파일이 존재할 경우 지운다.
            Kill(imgFile)
        End If


        Dim returnCode As Integer
        ' The path and file name go to the DLL separately. imgFile is the combined name that the
        ' caller receives through ByRef.
        returnCode = UB2DBarCodeCreateLightInPath(lineText, barcodePath, strFile)
        Dim tmpData As Boolean = False
        ' Only code 1 returns True. Codes 0 (data exceeds the maximum size) and 100 (image
        ' creation failed) also clear imgFile. Any other code shows the number alone, and imgFile
        ' keeps the built path.
        Select Case returnCode
            Case 1
                tmpData = True
            Case 0
                imgFile = ""
                MsgBox("바코드 생성시 오류가 발생하였습니다.!!" & vbCrLf & vbCrLf & " 에러번호 :" & returnCode & vbCrLf & " 에러내용 : 최대 데이터 크기 초과", vbInformation, "예 시 회 사 (주)")
            Case 100
                imgFile = ""
                MsgBox("바코드 생성시 오류가 발생하였습니다.!!" & vbCrLf & vbCrLf & " 에러번호 :" & returnCode & vbCrLf & " 에러내용 : 이미지 생성 실패", vbInformation, "예 시 회 사 (주)")
            Case Else
                MsgBox("바코드 생성시 오류가 발생하였습니다.!!" & vbCrLf & vbCrLf & " 에러번호 :" & returnCode, vbInformation, "예 시 회 사 (주)")
        End Select

        Return tmpData
    End Function
    '// 6-3.  바코드 이미지 생성
    Public Function barcodeCreate(lineText As String) As Boolean

        Dim returnCode As Integer
        ' Encodes without a caller-chosen path or file name, so where the output goes is decided
        ' inside the DLL. Codes other than 1, 0 and 100 return False with no message.
        returnCode = UB2DBarCodeCreateLight(lineText)
        Dim tmpData As Boolean = False
        Select Case returnCode
            Case 1
                tmpData = True
            Case 0
                MsgBox("바코드 생성시 오류가 발생하였습니다.!!" & vbCrLf & vbCrLf & " 에러번호 :" & returnCode & vbCrLf & " 에러내용 : 최대 데이터 크기 초과", vbInformation, "예 시 회 사 (주)")
            Case 100
                MsgBox("바코드 생성시 오류가 발생하였습니다.!!" & vbCrLf & vbCrLf & " 에러번호 :" & returnCode & vbCrLf & " 에러내용 : 이미지 생성 실패", vbInformation, "예 시 회 사 (주)")
        End Select

        Return tmpData
    End Function
    '// 6-4.  설정기능 수행
    Public Function barcodeOption(barOption As Integer) As Boolean
        Dim returnCode As Integer
        ' The option type is fixed at 0, so only barOption varies. Codes other than 1, 100 and 200
        ' return False without a message.
        returnCode = UB2DSetOption(0, barOption)
        Dim tmpData As Boolean = False
        Select Case returnCode
            Case 1
                tmpData = True
            Case 100
                MsgBox("바코드 설정시 오류가 발생하였습니다.!!" & vbCrLf & vbCrLf & " 에러번호 :" & returnCode & vbCrLf & " 에러내용 : 정의 되지 않은 옵션 타입", vbInformation, "예 시 회 사 (주)")
            Case 200
                MsgBox("바코드 설정시 오류가 발생하였습니다.!!" & vbCrLf & vbCrLf & " 에러번호 :" & returnCode & vbCrLf & " 에러내용 : 옵션 설정 값 범위 벗어남", vbInformation, "예 시 회 사 (주)")
        End Select

        Return tmpData
    End Function
    '// barcodeFile(Path + FileName)에 해당하는 바코드 이미지를 Image로 변환한다.
    Public Function fileToImage(barcodeFile As String) As Image
        Dim barImage As Image = Nothing
        ' A missing file returns Nothing rather than throwing, so callers must test for Nothing.
        If System.IO.File.Exists(barcodeFile) = True Then
            ' Image.FromFile keeps the file locked while the image lives. Copying into a new
            ' Bitmap and disposing the original releases the file, so barcodeCreateInPath can
            ' later Kill and rewrite it.
            Using tmpImage As Image = Image.FromFile(barcodeFile)
                barImage = New Bitmap(tmpImage)
            End Using
        End If

        Return barImage
    End Function
    '// <barcode file to print control>
    Public Sub ImagePrint(tPrt As Object, tImg As Object, imgL As Single, imgT As Single, imgW As Single, imgH As Single)
    End Sub
    Public Sub calTableInsert(calR As civilAssListRecord)

        ' REPLACE INTO is MySQL's insert-or-replace: a row that collides on a primary or unique
        ' key is deleted and the new row is inserted in its place. Rerunning for the same key
        ' therefore overwrites rather than duplicates.
        Dim sqls As String = " REPLACE INTO civilasslist "
        sqls += " ( cal_site, cal_ymd, cal_form, cal_number, cal_saup, cal_weibgu, cal_chart, cal_yuhyung, cal_jinchal, cal_symd, cal_eymd, cal_pages, cal_page, cal_suname, cal_inuser, cal_indate, "
        sqls += " cal_etc1, cal_etc2, cal_etc3 ) "
        sqls += " VALUES ( "
        sqls += " '" + sqlText(calR.Site) + "', '" + sqlText(calR.Ymd) + "', '" + sqlText(calR.Form) + "', '" + sqlText(calR.Number) + "', '" + sqlText(calR.Saup) + "', '" + sqlText(calR.Weibgu) + "', '" + sqlText(calR.Chart) + "', '" + sqlText(calR.Yuhyung) + "', '" + sqlText(calR.Jinchal) + "', '" + sqlText(calR.Symd) + "', "
        ' cal_indate comes from the database server clock as a 14-digit yyyyMMddHHmmss string, not
        ' from calR.inDate. Pages and Page are written as bare numbers via CStr.
        sqls += " '" + sqlText(calR.Eymd) + "', " + CStr(calR.Pages) + ", " + CStr(calR.Page) + ", '" + sqlText(calR.Suname) + "', '" + sqlText(calR.inUser) + "', DATE_FORMAT(now(),'%Y%m%d%H%i%s'), '" + sqlText(calR.Etc1) + "', '" + sqlText(calR.Etc2) + "', '" + sqlText(calR.Etc3) + "' ) "

        My_EXECUTE(myCon, sqls, WSREC.DBDir)

    End Sub
    '// SQL 문자열 값 이스케이프
    Private Function sqlText(value As String) As String
        ' Nothing becomes an empty string, so an uninitialized record field is stored as '' rather
        ' than breaking the quoted SQL literal.
        If value Is Nothing Then Return ""
        ' MySqlHelper.EscapeString escapes quote and backslash characters, so the value can sit
        ' inside the single-quoted literals built in calTableInsert.
        Return MySqlHelper.EscapeString(value)
    End Function
    '// UB Care Header Structure
    Public Structure ubcareHeaderRecord
        Public Index As String, Version As String, docType As String, Number As String, Page As String, Pages As String
        Public lineText As String '// Index(MSH)|버전(2)|문서구분(2)|건강보험번호(11)|현재페이지(2)|전체페이지(2)^

        Public Sub Initialize()
            ' Index is preset to "MSH", the segment tag that the lineText layout above begins
            ' with. All other header fields start empty.
            Index = "MSH" : Version = ""
            docType = "" : Number = "" : Page = "" : Pages = ""
            lineText = ""
        End Sub
    End Structure

    Public Structure ubcareNaeyorkRecord
        Public Header As ubcareHeaderRecord
        Public Customer As ubcareNaeyokCustomerRecord
        Public TreatmentRows() As ubcareNaeyorkTreatmentRecord
        Public MoneyRows() As ubcareNaeyorkMoneyRecord
        Public Hospital As ubcareNaeyorkHospitalRecord

        Public Sub Initialize()
            Header.Initialize()
            Customer.Initialize()
            TreatmentRows = Nothing
            ' ReDim Preserve on a Nothing array just allocates it. TreatmentRows gets one element
            ' (index 0) and MoneyRows four (0 to 3). The elements are default-valued, so a
            ' treatment row's Index stays Nothing, not "T", until that row's own Initialize runs.
            ReDim Preserve TreatmentRows(0)
            MoneyRows = Nothing
            ReDim Preserve MoneyRows(3)
            Hospital.Initialize()
        End Sub
    End Structure
    '// ubcare 내역서 고객기본 Structure
    Public Structure ubcareNaeyokCustomerRecord
        Public Index As String, Chart As String, Suname As String, birthDay As String, Sex As String
        Public Yuhyung As String, Symd As String, Eymd As String, hosName As String, hosTel As String
        Public hosSaupNO As String, bsCode As String, Bigo As String, Weibgu As String
        Public lineText As String

        Public Sub Initialize()
            Index = "" : Chart = "" : Suname = "" : birthDay = "" : Sex = ""
            Yuhyung = "" : Symd = "" : Eymd = "" : hosName = "" : hosTel = ""
            hosSaupNO = "" : bsCode = "" : Bigo = "" : Weibgu = ""
            lineText = ""
        End Sub
    End Structure
    Public Structure ubcareNaeyorkHospitalRecord
        Public Index As String, guardianName As String, guardianRelation As String
        Public Pymd As String, hosName As String, hosDaepyo As String, hosSaupNO As String
        Public lineText As String

        Public Sub Initialize()
            Index = "" : guardianName = "" : guardianRelation = ""
            Pymd = "" : hosName = "" : hosDaepyo = "" : hosSaupNO = ""
            lineText = ""
        End Sub
    End Structure
    '// 내역서 치료내역 Structure
    Public Structure ubcareNaeyorkTreatmentRecord
        Public Index As String, hmCode As String, Symd As String, Eymd As String, yCode As String
        Public yName As String, Ilto As String, Chongto As String, Gu As String, Danga As String
        Public Kumak As String, bonKumak As String, chungKumak As String, allKumak As String
        Public bigupkumak As String, lineText As String

        Public Sub Initialize()
            ' Each treatment row is tagged with Index "T". The money, customer and hospital
            ' records start with an empty Index.
            Index = "T" : hmCode = "" : Symd = "" : Eymd = "" : yCode = ""
            yName = "" : Ilto = "" : Chongto = "" : Gu = "" : Danga = ""
            Kumak = "" : bonKumak = "" : chungKumak = "" : allKumak = ""
            bigupkumak = "" : lineText = ""
        End Sub
    End Structure

    '// 내역서 총액 Structure
    Public Structure ubcareNaeyorkMoneyRecord
        Public Index As String, chongKumak As String, bonKumak As String, chungKumak As String, allKumak As String
        Public bigupkumak As String, lineText As String

        Public Sub Initialize()
            Index = "" : chongKumak = "" : bonKumak = "" : chungKumak = "" : allKumak = ""
            bigupkumak = "" : lineText = ""
        End Sub
    End Structure

    Public Structure ubcareYongsuRecord
        Public Header As ubcareHeaderRecord
        Public Customer As ubcareYongsuCustomerRecord
        '// 기본내역 1, 2단 및 본인추가
        Public BasicRows() As ubcareYongsuBasicRecord
        Public SelectRows() As ubcareYongsuSelectRecord
        Public AddRows() As ubcareYongsuAddRecord
        Public Total As ubcareYongsuTotalRecord
        Public Pay As ubcareYongsuPayRecord
        Public CashReceipt As ubcareYongsuCashReceiptRecord
        Public Further As ubcareYongsuFurtherRecord
        Public Hospital As ubcareYongsuHopitalRecord

        Public Sub Initialize()
            Header.Initialize()
            Customer.Initialize()
            BasicRows = Nothing
            ' BasicRows, SelectRows and AddRows are each sized to six elements (indexes 0 to 5).
            ' As with the record arrays above, the elements are not initialized individually.
            ReDim Preserve BasicRows(5)
            SelectRows = Nothing
            ReDim Preserve SelectRows(5)
            AddRows = Nothing
            ReDim Preserve AddRows(5)
            Total.Initialize()
            Pay.Initialize()
            CashReceipt.Initialize()
            Further.Initialize()
            Hospital.Initialize()
        End Sub
    End Structure
    '// 수진자 정보
    Public Structure ubcareYongsuCustomerRecord
        Public Index As String, Pymd As String, Weibgu As String, teGubun As String, Chart As String
        Public Suname As String, Symd As String, Eymd As String, Gonghyu As String, Kwamok As String
        Public drgCode As String, bsCode As String, Yuhyung As String, yNumber As String
        Public lineText As String

        Public Sub Initialize()
            Index = "" : Pymd = "" : Weibgu = "" : teGubun = "" : Chart = ""
            Suname = "" : Symd = "" : Eymd = "" : Gonghyu = "" : Kwamok = ""
            drgCode = "" : bsCode = "" : Yuhyung = "" : yNumber = ""
            lineText = ""
        End Sub
    End Structure
    '// 기본금액
    Public Structure ubcareYongsuBasicRecord
        Public Index As String, Jin As String, Ib As String, Diet As String
        Public Toyak1 As String, Toyak2 As String, Jusa1 As String, Jusa2 As String
        Public Machi As String, Susul As String, Lab As String, Xray As String
        Public XrayChiryo As String, Jaeryo As String, Mulri As String, Jong As String, Blood As String
        Public lineText As String

        Public Sub Initialize()
            Index = "" : Jin = "" : Ib = "" : Diet = ""
            Toyak1 = "" : Toyak2 = "" : Jusa1 = "" : Jusa2 = ""
            Machi = "" : Susul = "" : Lab = "" : Xray = ""
            XrayChiryo = "" : Jaeryo = "" : Mulri = "" : Jong = "" : Blood = ""
            lineText = ""
        End Sub
    End Structure
    '// 선택진료
    Public Structure ubcareYongsuSelectRecord
        Public Index As String, CT As String, MRI As String, PET As String
        Public Sono As String, Kita As String, Users As String, Below As String
        Public lineText As String

        Public Sub Initialize()
            Index = "" : CT = "" : MRI = "" : PET = ""
            Sono = "" : Kita = "" : Users = "" : Below = ""
            lineText = ""
        End Sub
    End Structure
    '// 특진, DRG외, 본인부담상한제
    Public Structure ubcareYongsuAddRecord
        Public Index As String, Np As String, lDrgChong As String, wDrg As String, DRG As String
        Public lineText As String

        Public Sub Initialize()
            Index = "" : Np = "" : lDrgChong = "" : wDrg = "" : DRG = ""
            lineText = ""
        End Sub
    End Structure

    '// 본인부담 총액
    Public Structure ubcareYongsuTotalRecord
        Public Index As String, bonKumak As String, chungKumak As String, allKumak As String
        Public selectKumak As String, bigupkumak As String, sangKumak As String
        Public lineText As String

        Public Sub Initialize()
            Index = "" : bonKumak = "" : chungKumak = "" : allKumak = ""
            selectKumak = "" : bigupkumak = "" : sangKumak = ""
            lineText = ""
        End Sub
    End Structure
    '// 본인일부부담금 납부금액
    Public Structure ubcareYongsuPayRecord
        Public Index As String, chongKumak As String, bonKumak As String, kinapKumak As String
        Public snKumak As String, cardKumak As String, cashKumak As String, CashYongKumak As String
        Public sunapKumak As String, notNapbu As String
        Public lineText As String

        Public Sub Initialize()
            Index = "" : chongKumak = "" : bonKumak = "" : kinapKumak = ""
            snKumak = "" : cardKumak = "" : cashKumak = "" : CashYongKumak = ""
            sunapKumak = "" : notNapbu = ""
            lineText = ""
        End Sub
    End Structure
    '// 현금영수증 발행건
    Public Structure ubcareYongsuCashReceiptRecord
        Public Index As String, cashYongGubun As String
        Public sinbunNum As String, cashYongNum As String
        Public lineText As String

        Public Sub Initialize()
            Index = "" : cashYongGubun = ""
            sinbunNum = "" : cashYongNum = ""
            lineText = ""
        End Sub
    End Structure
    '// 본인일부부담금 추가항목
    Public Structure ubcareYongsuFurtherRecord
        Public Index As String, Chamgo As String, selectGubun As String, usersName As String
        Public lineText As String

        Public Sub Initialize()
            Index = "" : Chamgo = "" : selectGubun = "" : usersName = ""
            lineText = ""
        End Sub
    End Structure
    '// 본인일부부담금 병원정보
    Public Structure ubcareYongsuHopitalRecord
        Public Index As String, yoyangGubun As String, hosSaupNO As String, hosName As String
        Public hosTel As String, Daepyo As String
        Public lineText As String

        Public Sub Initialize()
            Index = "" : yoyangGubun = "" : hosSaupNO = "" : hosName = ""
            hosTel = "" : Daepyo = ""
            lineText = ""
        End Sub
    End Structure
    Public Function ubHmCodeSeek(hCode As String, mCode As String, ohCode As String, omCode As String, Yakgu As String, Gasan As String) As String
        Dim tmpData As String
        ' hCode is trimmed and chooses the category. Some branches refine it with mCode, omCode or
        ' Gasan, and any unmatched code yields "99". For example, hCode "09" with omCode "31"
        ' gives "26". hCode "03" with Gasan "2" gives "4" whatever mCode is.
        Select Case Trim(hCode)
            Case "01" : tmpData = "1"
            Case "02" : tmpData = "2"
            Case "03"
                ' Gasan "2" takes precedence over mCode here, the same way it picks "9" over "10"
                ' in the "04" branch.
                If Trim(Gasan) = "2" Then
                    tmpData = "4"
                Else
                    Select Case Trim(mCode)
                        Case "01" : tmpData = "5"
                        Case "02" : tmpData = "6"
                        Case "03" : tmpData = "7"
                        Case Else : tmpData = "99"
                    End Select
                End If
            Case "04"
                If Trim(Gasan) = "2" Then
                    tmpData = "9"
                Else
                    tmpData = "10"
                End If
            Case "05" : tmpData = "12"
            Case "06" : tmpData = "13"
            Case "07" : tmpData = "14"
            Case "08"
                Select Case Trim(mCode)
                    Case "01" : tmpData = "16"
                    Case "02" : tmpData = "17"
                    Case "03" : tmpData = "18"
                    Case "04" : tmpData = "19"
                    Case Else : tmpData = "99"
                End Select
            Case "09"
                Select Case Trim(omCode)
                    Case "12" : tmpData = "21"
                    Case "30", "31" : tmpData = "26"
                    Case Else : tmpData = "20"
                End Select
            Case "10" : tmpData = "22"
            Case "11" : tmpData = "24"
            Case "12" : tmpData = "25"
            Case "15"
                Select Case Trim(omCode)
                    Case "20", "21" : tmpData = "28"
                    Case "40" : tmpData = "27"
                    Case Else : tmpData = "99"
                End Select
            Case "16" : tmpData = "3"
            Case Else : tmpData = "99"
        End Select
        Return tmpData
    End Function
    Public Function ubKwamokSeek(Kwamok As String) As String
        Dim tmpData As String
        ' Case ranges on Strings compare as text, so "01" To "25" matches two-character codes
        ' lexically. Matched codes go through Val, so "07" returns "7" once the number is
        ' converted back to a String.
        Select Case Trim(Kwamok)
            Case "01" To "25" : tmpData = Val(Kwamok)
            ' Codes "26" and "27" both fold into 25, while the 50 and 80 ranges become 26 and 27.
            ' Anything else gives "99".
            Case "26", "27" : tmpData = 25
            Case "50" To "59" : tmpData = "26"
            Case "80" To "88" : tmpData = "27"
            Case Else : tmpData = "99"
        End Select
        Return tmpData
    End Function

    Public Function ubGuSeek(Gu As String) As String
        Dim tmpData As String
        ' Gu is uppercased but not trimmed, so "a" maps to "5". Unknown codes fall back to "1",
        ' the same result as "0".
        Select Case UCase(Gu)
            Case "0" : tmpData = "1"
            Case "1", "2", "5", "6", "8", "9" : tmpData = "2"
            Case "3" : tmpData = "3"
            Case "B" : tmpData = "4"
            Case "A" : tmpData = "5"
            Case "7" : tmpData = "6"
            Case "E" : tmpData = "7"
            Case "D" : tmpData = "8"
            Case Else : tmpData = "1"
        End Select
        Return tmpData
    End Function

End Module
