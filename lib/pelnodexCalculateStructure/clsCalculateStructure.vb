Namespace pelnodexCalculateStructure
    Public Class clsCalculateStructure

        ''' <summary>
        ''' Every field is a String or Double, so a fresh value has Nothing strings until Initialize
        ''' runs.
        ''' </summary>
        Public Structure calculateListRecord
            Public itAuto, chAuto, prevBonKumak As Double
            Public Saup, Weibgu, Chart, Yuhyung, Jinchal, FIbymd, Ibymd, Teymd, Jabo, Kwamok, Symd, Eymd As String
            Public itVCode, itSanghae, coronaIndex, Startymd, sangGubun, dataIndex As String
            ''' <summary>
            ''' Initialize must run before use: afterwards the strings are "" and the three Doubles
            ''' are 0, so Trim, Length or Substring on a field never meets Nothing.
            ''' </summary>
            Public Sub Initialize()
                itAuto = 0 : chAuto = 0 : prevBonKumak = 0
                Saup = "" : Weibgu = "" : Chart = "" : Yuhyung = "" : Jinchal = "" : FIbymd = "" : Ibymd = "" : Teymd = ""
                Jabo = "" : Kwamok = "" : Symd = "" : Eymd = "" : itVCode = "" : itSanghae = "" : coronaIndex = ""
                Startymd = "" : sangGubun = "" : dataIndex = ""
            End Sub
        End Structure

        Public Structure wjtRecord
            ''' <summary>
            ''' All six fields are strings; Initialize sets each to "".
            ''' </summary>
            Public Suname, Sex, Jumin, BirthDay, Jongbl, SaupKiho As String
            Public Sub Initialize()
                Suname = "" : Sex = "" : Jumin = "" : BirthDay = "" : Jongbl = "" : SaupKiho = ""
            End Sub
        End Structure

        Public Structure accountPatientInfoRecord
            Public Saup, Weibgu, Chart, Yuhyung, Jinchal, Suname, Sex, birthDay, Jumin, Symd, Eymd As String
            Public Jongbl, saupKiho, bsCode, Gongsang As String
            ''' <summary>
            ''' Age is an Integer here, while detailListRecord keeps Age as a String; copying
            ''' between them needs a conversion.
            ''' </summary>
            Public Age As Integer
            Public Sub Initialize()
                Saup = "" : Weibgu = "" : Chart = "" : Yuhyung = "" : Jinchal = "" : Suname = "" : Sex = "" : birthDay = ""
                ' Initialize resets every field, including Age to 0.
                Jumin = "" : Symd = "" : Eymd = "" : Jongbl = "" : saupKiho = "" : bsCode = "" : Gongsang = "" : Age = 0
            End Sub
        End Structure

        ''' <summary>accountCalculateRecord.itR</summary>
        Public Structure itRecord
            ''' <summary>
            ''' Both fields are strings and start as "" after Initialize.
            ''' </summary>
            Public Jaboyn, Ibymd As String
            Public Sub Initialize()
                Jaboyn = "" : Ibymd = ""
            End Sub
        End Structure

        ''' <summary>totR of accountCalculateRecord and calculateDateRecord</summary>
        Public Structure totalRecord
            ''' <summary>
            ''' The five text fields come first; all the remaining fields are Doubles.
            ''' </summary>
            Public Gonghyu, Night, drgCode, Duty, vCode As String
            Public chongKumak, chungKumak, bonKumak, bigupKumak, jangKumak, jiwonKumak, pregKumak, pregBigup, daebulKumak As Double
            Public sangKumak, Kumak3, allChongKumak, bChungKumak, aChongKumak, bChongKumak, drugMargin, sChong As Double
            Public bBonKumak, boBonKumak, sBonKumak, pChongKumak, pBonKumak, pChungKumak, pBChungKumak As Double
            Public coronaBigupKumak, coronaBigupJiwonKumak, pCoronaJiwonKumak As Double
            ''' <summary>
            ''' Initialize sets every string to "" and every Double to 0, so sums can be accumulated
            ''' straight after it.
            ''' </summary>
            Public Sub Initialize()
                Gonghyu = "" : Night = "" : drgCode = "" : Duty = "" : vCode = ""
                chongKumak = 0 : chungKumak = 0 : bonKumak = 0 : bigupKumak = 0 : jangKumak = 0 : jiwonKumak = 0
                pregKumak = 0 : pregBigup = 0 : daebulKumak = 0 : sangKumak = 0 : Kumak3 = 0 : allChongKumak = 0
                bChungKumak = 0 : aChongKumak = 0 : bChongKumak = 0 : drugMargin = 0 : sChong = 0 : bBonKumak = 0
                boBonKumak = 0 : sBonKumak = 0 : pChongKumak = 0 : pBonKumak = 0 : pChungKumak = 0 : pBChungKumak = 0
                coronaBigupKumak = 0 : coronaBigupJiwonKumak = 0 : pCoronaJiwonKumak = 0
            End Sub
        End Structure

        ''' <summary>
        ''' Every field is a Double, so the Structure default already equals Initialize.
        ''' detailItemListReadFromAuto builds these with New and fills five fields, leaving
        ''' chongKumak at 0.
        ''' </summary>
        Public Structure snTotalSubRecord
            Public chongKumak, bonKumak, chungKumak, allKumak, bigupKumak, selectKumak As Double
            Public Sub Initialize()
                chongKumak = 0 : bonKumak = 0 : chungKumak = 0 : allKumak = 0 : bigupKumak = 0 : selectKumak = 0
            End Sub
        End Structure

        ''' <summary>
        ''' This is a whole record of snTotalSubRecord fields plus plain totals. Copying it copies
        ''' every nested sub-record, since they are value types.
        ''' </summary>
        Public Structure snTotalRecord
            Public Jin, Ib1, Ib2, Ib, Diet, Toyak1, Toyak2, Jusa1, Jusa2, Machi, Susul, Lab, Xray, XrayChiryo, Jaeryo As snTotalSubRecord
            Public Ihak, Jong, Blood, CT, MRI, PET, Sono, Bo, Kita, hSisul, hMulri, hChupyak As snTotalSubRecord
            Public ldrgKumak, belowKumak, npKumak, drgKumak, ldrgChongKum, wdrgKumak, Total As snTotalSubRecord
            Public bonIndex As String
            Public sChong, chongKumak, bonKumak, chungKumak, bigupKumak, JangKumak, jiwonKumak, allKumak, AllChongKumak As Double
            Public AChongKumak, BChongKumak, bChungKumak, pregKumak, pregBigup, DaebulKumak, sangKumak, drugMargin As Double
            Public boBonKumak, pChongKumak, pChungKumak, pBonKumak, pBChungKumak As Double
            Public Sub Initialize()
                ' Each nested Initialize is called explicitly. A new sub-record field added here
                ' still starts at zero even if its call is forgotten, because snTotalSubRecord
                ' holds only Doubles.
                Jin.Initialize() : Ib1.Initialize() : Ib2.Initialize() : Ib.Initialize() : Diet.Initialize()
                Toyak1.Initialize() : Toyak2.Initialize() : Jusa1.Initialize() : Jusa2.Initialize() : Machi.Initialize()
                Susul.Initialize() : Lab.Initialize() : Xray.Initialize() : XrayChiryo.Initialize() : Jaeryo.Initialize()
                Ihak.Initialize() : Jong.Initialize() : Blood.Initialize() : CT.Initialize() : MRI.Initialize()
                PET.Initialize() : Sono.Initialize() : Bo.Initialize() : Kita.Initialize() : hSisul.Initialize()
                hMulri.Initialize() : hChupyak.Initialize() : ldrgKumak.Initialize() : belowKumak.Initialize()
                npKumak.Initialize() : drgKumak.Initialize() : ldrgChongKum.Initialize() : wdrgKumak.Initialize() : Total.Initialize()
                ' bonIndex is the only string and becomes "".
                bonIndex = ""
                sChong = 0 : chongKumak = 0 : bonKumak = 0 : chungKumak = 0 : bigupKumak = 0 : JangKumak = 0 : jiwonKumak = 0
                allKumak = 0 : AllChongKumak = 0 : AChongKumak = 0 : BChongKumak = 0 : bChungKumak = 0 : pregKumak = 0
                pregBigup = 0 : DaebulKumak = 0 : sangKumak = 0 : drugMargin = 0 : boBonKumak = 0 : pChongKumak = 0
                pChungKumak = 0 : pBonKumak = 0 : pBChungKumak = 0
            End Sub
        End Structure

        ''' <summary>
        ''' The fields match detailCodeListRecord except that this has jkGu where that has ysGu, and
        ''' it has no dlAuto or Seq. Copying by field name therefore skips that one code.
        ''' </summary>
        Public Structure treatmentRecord
            Public Key, ysCode, yCode, ysMyung, Yakgu, hCode, mCode, Gasan, jkGu, Gu, Wecode, addCode As String
            Public Fymd, Lymd, dpGubun, dpCode, dpYoyangkiho, ohCode, omCode, Saup, Hanbang, Ymd As String
            Public Ilto, hToyak, Danga, Kumak, mDanga, cDanga, drugMargin As Double
            Public bonKumak, chungKumak, allKumak, selectKumak, bigupKumak As Double
            Public Haesu, Chongto As Integer
            ''' <summary>
            ''' A Boolean that Initialize sets to False.
            ''' </summary>
            Public isTrust As Boolean
            Public Sub Initialize()
                Key = "" : ysCode = "" : yCode = "" : ysMyung = "" : Yakgu = "" : hCode = "" : mCode = "" : Gasan = ""
                jkGu = "" : Gu = "" : Wecode = "" : addCode = "" : Fymd = "" : Lymd = "" : dpGubun = "" : dpCode = ""
                dpYoyangkiho = "" : ohCode = "" : omCode = "" : Saup = "" : Hanbang = "" : Ymd = ""
                Ilto = 0 : hToyak = 0 : Danga = 0 : Kumak = 0 : mDanga = 0 : cDanga = 0 : drugMargin = 0
                bonKumak = 0 : chungKumak = 0 : allKumak = 0 : selectKumak = 0 : bigupKumak = 0
                Haesu = 0 : Chongto = 0 : isTrust = False
            End Sub
        End Structure

        ''' <summary>
        ''' The fields are exactly those of detailDiseaseListRecord minus dlAuto and Seq, so values
        ''' can be copied one to one by name.
        ''' </summary>
        Public Structure diseaseRecord
            Public skCode, skMyung, Part, Kwamok, Symd, Result, Sanghae, specialCode, docKind, docMeonheo As String
            Public Sub Initialize()
                skCode = "" : skMyung = "" : Part = "" : Kwamok = "" : Symd = "" : Result = "" : Sanghae = ""
                specialCode = "" : docKind = "" : docMeonheo = ""
            End Sub
        End Structure

        ''' <summary>calculateDateRecord.jrR</summary>
        Public Structure jrRecord
            ''' <summary>
            ''' Age is an Integer reset to 0, while all other fields are strings reset to "".
            ''' </summary>
            Public Saup, Weibgu, Chart, Yuhyung, Jinchal, Ymd, Suname, Sex, Jongbl, SaupKiho, Gongsang As String
            Public Age As Integer
            Public Sub Initialize()
                Saup = "" : Weibgu = "" : Chart = "" : Yuhyung = "" : Jinchal = "" : Ymd = "" : Suname = "" : Sex = ""
                Jongbl = "" : SaupKiho = "" : Gongsang = "" : Age = 0
            End Sub
        End Structure

        ''' <summary>
        ''' Copying this structure copies jrR, totR and sntR, but trR and dsR are arrays, so both
        ''' copies share the same array elements.
        ''' </summary>
        Public Structure calculateDateRecord
            Public jrR As jrRecord
            Public totR As totalRecord
            Public sntR As snTotalRecord
            Public trR() As treatmentRecord
            Public dsR() As diseaseRecord
            Public Sub Initialize()
                jrR.Initialize() : totR.Initialize() : sntR.Initialize()
                ' ReDim gives one slot at index 0, holding a Structure default value (strings
                ' Nothing), not an initialized record.
                ReDim trR(0) : ReDim dsR(0)
            End Sub
        End Structure

        ''' <summary>
        ''' This record groups header, patient, totals, line arrays and an array of
        ''' calculateDateRecord. Initialize resets the nested records but not the elements of the
        ''' arrays.
        ''' </summary>
        Public Structure accountCalculateRecord
            Public clR As calculateListRecord
            Public itR As itRecord
            Public apiR As accountPatientInfoRecord
            Public totR As totalRecord
            Public sntR As snTotalRecord
            Public trR() As treatmentRecord
            Public dsR() As diseaseRecord
            Public adsR() As calculateDateRecord
            Public jinryoIlsu As Integer
            Public Meonheo As String
            Public Sub Initialize()
                clR.Initialize() : itR.Initialize() : apiR.Initialize() : totR.Initialize() : sntR.Initialize()
                ' Each array gets a single default element at index 0. adsR(0) has Nothing strings
                ' and Nothing arrays, because its Initialize is not called.
                ReDim trR(0) : ReDim dsR(0) : ReDim adsR(0)
                jinryoIlsu = 0 : Meonheo = ""
            End Sub
        End Structure

        ''' <summary>
        ''' clsCalculate.Fill reads this record with the prefix dl_, case-insensitively; for
        ''' example, Auto comes from dl_auto and Chart from dl_chart. Fields without a column keep
        ''' Initialize values.
        ''' </summary>
        Public Structure detailListRecord
            Public Auto As Double
            ''' <summary>
            ''' Age is text here, so a numeric column arrives through CStr.
            ''' </summary>
            Public Saup, Weibgu, Chart, Yuhyung, Jinchal, Ymd, Ibymd, Fymd, Lymd, dataIndex, Suname, Sex, Age, bsCode As String
            ''' <summary>
            ''' Meonheo and the two corona Doubles are overwritten by dlMap from Etc1 to Etc3 after
            ''' the column fill.
            ''' </summary>
            Public Gonghyu, Kwamok, Meonheo, drgCode, Jongbl, saupKiho, saupMyung, Gongsang, Duty, vCode As String
            Public guadianName, guadianRelation, Chamgo, Pymd, inDate, Etc1, Etc2, Etc3, Etc4, Etc5 As String
            ''' <summary>
            ''' Ilsu is filled through Convert.ChangeType, which rounds half to even: "3.5" becomes
            ''' 4 and "2.5" becomes 2.
            ''' </summary>
            Public Ilsu As Integer
            Public chongKumak, chungKumak, bonKumak, bigupKumak, jangKumak, jiwonKumak, pregKumak, pregBigup, daebulKumak As Double
            Public sangKumak, all100, Chong, bChung, aChong, bChong, drugMargin, sChong, bbonKumak, bobonKumak, sbonKumak As Double
            Public pchongKumak, pchungKumak, pbonKumak, pbchungKumak, coronaBigupKumak, coronaBigupJiwonKumak, pCoronaJiwonKumak As Double
            ''' <summary>
            ''' Initialize resets all fields, including the Etc slots that dlMap reads.
            ''' </summary>
            Public Sub Initialize()
                Auto = 0 : Ilsu = 0
                Saup = "" : Weibgu = "" : Chart = "" : Yuhyung = "" : Jinchal = "" : Ymd = "" : Ibymd = "" : Fymd = "" : Lymd = ""
                dataIndex = "" : Suname = "" : Sex = "" : Age = "" : bsCode = "" : Gonghyu = "" : Kwamok = "" : Meonheo = ""
                drgCode = "" : Jongbl = "" : saupKiho = "" : saupMyung = "" : Gongsang = "" : Duty = "" : vCode = ""
                guadianName = "" : guadianRelation = "" : Chamgo = "" : Pymd = "" : inDate = ""
                Etc1 = "" : Etc2 = "" : Etc3 = "" : Etc4 = "" : Etc5 = ""
                chongKumak = 0 : chungKumak = 0 : bonKumak = 0 : bigupKumak = 0 : jangKumak = 0 : jiwonKumak = 0
                pregKumak = 0 : pregBigup = 0 : daebulKumak = 0 : sangKumak = 0 : all100 = 0 : Chong = 0 : bChung = 0
                aChong = 0 : bChong = 0 : drugMargin = 0 : sChong = 0 : bbonKumak = 0 : bobonKumak = 0 : sbonKumak = 0
                pchongKumak = 0 : pchungKumak = 0 : pbonKumak = 0 : pbchungKumak = 0
                coronaBigupKumak = 0 : coronaBigupJiwonKumak = 0 : pCoronaJiwonKumak = 0
            End Sub
        End Structure

        ''' <summary>
        ''' Fields ending in R must keep that suffix. detailItemListReadFromAuto drops the last
        ''' character to build the dil_ column names, so renaming one changes the columns read.
        ''' </summary>
        Public Structure detailItemListRecord
            Public dlAuto As Double
            Public jinR, ib1R, ib2R, ibR, dietR, toyak1R, toyak2R, jusa1R, jusa2R, machiR, susulR, labR, xrayR, xraychiryoR As snTotalSubRecord
            Public jaeryoR, ihakR, jongR, bloodR, ctR, mriR, petR, sonoR, boR, kitaR, ldrgR, hsisulR, hmulriR As snTotalSubRecord
            ''' <summary>
            ''' hchupyakR reads the hanchupyak columns and totalR reads the chong columns, through
            ''' the special cases in the reader.
            ''' </summary>
            Public hchupyakR, belowR, npR, ldrgchongR, wdrgR, drgR, totalR As snTotalSubRecord
            Public bonIndex As String
            ''' <summary>
            ''' These plain fields are set by Fill from dil_ plus the name; for example, Schong
            ''' comes from dil_schong and dlAuto from dil_dlauto.
            ''' </summary>
            Public Ilsu As Integer
            Public Schong, ChongKumak, bonKumak, chungKumak, bigupKumak, jangKumak, jiwonKumak, allKumak, allChongKumak As Double
            Public aChongKumak, bChongKumak, bChungKumak, pregKumak, pregBigup, daebulKumak, sangKumak, drugMargin As Double
            Public bbonKumak, pchongKumak, pchungKumak, pbonKumak, pbchungKumak As Double
            ''' <summary>
            ''' Initialize calls the nested resets one by one and then zeroes the plain totals.
            ''' </summary>
            Public Sub Initialize()
                dlAuto = 0
                jinR.Initialize() : ib1R.Initialize() : ib2R.Initialize() : ibR.Initialize() : dietR.Initialize()
                toyak1R.Initialize() : toyak2R.Initialize() : jusa1R.Initialize() : jusa2R.Initialize() : machiR.Initialize()
                susulR.Initialize() : labR.Initialize() : xrayR.Initialize() : xraychiryoR.Initialize() : jaeryoR.Initialize()
                ihakR.Initialize() : jongR.Initialize() : bloodR.Initialize() : ctR.Initialize() : mriR.Initialize()
                petR.Initialize() : sonoR.Initialize() : boR.Initialize() : kitaR.Initialize() : ldrgR.Initialize()
                hsisulR.Initialize() : hmulriR.Initialize() : hchupyakR.Initialize() : belowR.Initialize() : npR.Initialize()
                ldrgchongR.Initialize() : wdrgR.Initialize() : drgR.Initialize() : totalR.Initialize()
                bonIndex = "" : Ilsu = 0
                Schong = 0 : ChongKumak = 0 : bonKumak = 0 : chungKumak = 0 : bigupKumak = 0 : jangKumak = 0 : jiwonKumak = 0
                allKumak = 0 : allChongKumak = 0 : aChongKumak = 0 : bChongKumak = 0 : bChungKumak = 0 : pregKumak = 0
                pregBigup = 0 : daebulKumak = 0 : sangKumak = 0 : drugMargin = 0 : bbonKumak = 0 : pchongKumak = 0
                pchungKumak = 0 : pbonKumak = 0 : pbchungKumak = 0
            End Sub
        End Structure

        ''' <summary>
        ''' Lines fills these in dcl_seq order starting at index 1, leaving index 0 as an
        ''' initialized empty record.
        ''' </summary>
        Public Structure detailCodeListRecord
            Public dlAuto As Double
            Public Seq As Integer
            Public Key, ysCode, yCode, ysMyung, Yakgu, hCode, mCode, Gasan, ysGu, Gu, Wecode, addCode As String
            Public Fymd, Lymd, dpGubun, dpCode, dpYoyangkiho, ohCode, omCode, Saup, Hanbang, Ymd As String
            Public Ilto, hToyak, Danga, Kumak, mDanga, cDanga, drugMargin As Double
            Public bonKumak, chungKumak, allKumak, selectKumak, bigupKumak As Double
            Public Haesu, Chongto As Integer
            ''' <summary>
            ''' A numeric column converts to True when it is nonzero. A string goes through Val
            ''' first, so "1" gives True and "Y" gives False.
            ''' </summary>
            Public isTrust As Boolean
            Public Sub Initialize()
                dlAuto = 0 : Seq = 0
                Key = "" : ysCode = "" : yCode = "" : ysMyung = "" : Yakgu = "" : hCode = "" : mCode = "" : Gasan = ""
                ysGu = "" : Gu = "" : Wecode = "" : addCode = "" : Fymd = "" : Lymd = "" : dpGubun = "" : dpCode = ""
                dpYoyangkiho = "" : ohCode = "" : omCode = "" : Saup = "" : Hanbang = "" : Ymd = ""
                Ilto = 0 : hToyak = 0 : Danga = 0 : Kumak = 0 : mDanga = 0 : cDanga = 0 : drugMargin = 0
                bonKumak = 0 : chungKumak = 0 : allKumak = 0 : selectKumak = 0 : bigupKumak = 0
                Haesu = 0 : Chongto = 0 : isTrust = False
            End Sub
        End Structure

        ''' <summary>
        ''' Read by Lines with the prefix ddl_, ordered by ddl_seq, with an empty record at index 0.
        ''' </summary>
        Public Structure detailDiseaseListRecord
            Public dlAuto As Double
            Public Seq As Integer
            Public skCode, skMyung, Part, Kwamok, Symd, Result, Sanghae, specialCode, docKind, docMeonheo As String
            Public Sub Initialize()
                dlAuto = 0 : Seq = 0
                skCode = "" : skMyung = "" : Part = "" : Kwamok = "" : Symd = "" : Result = "" : Sanghae = ""
                specialCode = "" : docKind = "" : docMeonheo = ""
            End Sub
        End Structure

        ''' <summary>
        ''' This record holds a detaillist record, its item record, and the code and disease lines.
        ''' </summary>
        Public Structure accountDetailRecord
            Public dlR As detailListRecord
            Public dilR As detailItemListRecord
            Public dclR() As detailCodeListRecord
            ''' <summary>
            ''' dclR and ddlR follow the Lines layout, with data from index 1 upwards.
            ''' </summary>
            Public ddlR() As detailDiseaseListRecord
            Public tstsR, rstsR, dstsR As snTotalSubRecord
            Public Sub Initialize()
                dlR.Initialize() : dilR.Initialize()
                ' These arrays get one default element at index 0; copies of this structure share
                ' them.
                ReDim dclR(0) : ReDim ddlR(0)
                tstsR.Initialize() : rstsR.Initialize() : dstsR.Initialize()
            End Sub
        End Structure

        ''' <summary>
        ''' A flat record with an image field.
        ''' </summary>
        Public Structure detailPrintRecord
            Public Saup, Weibgu, Chart, Yuhyung, Jinchal, Symd, Eymd, Suname, Sex, Jongbl, Gongsang, yuhyungMyung As String
            Public hosName, hosTel, hosSaupNO, hosDaepyo, barcodeNumber, barcodeFile, guadianName, guadianRelation As String
            Public Bigo, Pymd, pGigan, bsCode, Meonheo, hanCheck As String
            ''' <summary>
            ''' Image is a reference type, so copies of this structure point to the same image.
            ''' Initialize only sets the field to Nothing.
            ''' </summary>
            Public imgBarcode As System.Drawing.Image
            Public examTitle As Boolean
            Public dclR() As detailCodeListRecord
            Public tstsR, rstsR, dstsR As snTotalSubRecord
            ''' <summary>
            ''' Both Integers start at 0 after Initialize.
            ''' </summary>
            Public Pages, Page As Integer
            Public Sub Initialize()
                Saup = "" : Weibgu = "" : Chart = "" : Yuhyung = "" : Jinchal = "" : Symd = "" : Eymd = "" : Suname = ""
                Sex = "" : Jongbl = "" : Gongsang = "" : yuhyungMyung = "" : hosName = "" : hosTel = "" : hosSaupNO = ""
                hosDaepyo = "" : barcodeNumber = "" : barcodeFile = "" : guadianName = "" : guadianRelation = ""
                Bigo = "" : Pymd = "" : pGigan = "" : bsCode = "" : Meonheo = "" : hanCheck = ""
                imgBarcode = Nothing : examTitle = False
                ReDim dclR(0)
                tstsR.Initialize() : rstsR.Initialize() : dstsR.Initialize()
                Pages = 0 : Page = 0
            End Sub
        End Structure

        ''' <summary>
        ''' This record is read only by its own dataReadFromDr with explicit srl_ column names, not
        ''' through prefix matching.
        ''' </summary>
        Public Structure sjReqListRecord
            Public Auto As Double
            Public Number, Saup, Weibgu, Chart, Yuhyung, Jongbl, Symd, Eymd, Gubun, Suname, birthDay, Sex, sjYuhyung, Kwamok, Dc As String
            Public srclR() As sjReqCodeListRecord
            Public Sub Initialze()
                Auto = 0
                Number = "" : Saup = "" : Weibgu = "" : Chart = "" : Yuhyung = "" : Jongbl = "" : Symd = "" : Eymd = ""
                Gubun = "" : Suname = "" : birthDay = "" : Sex = "" : sjYuhyung = "" : Kwamok = "" : Dc = ""
                ReDim srclR(0)
            End Sub
            ''' <summary>
            ''' The record is reset first, so srclR becomes one empty slot and earlier lines are
            ''' dropped. Every listed column must exist, or the DataRow indexer throws.
            ''' </summary>
            Public Sub dataReadFromDr(r As DataRow)
                Initialze()
                ' DBNull & "" gives "" and Val("") gives 0, so a null srl_auto reads as 0.
                Auto = Val(r("srl_auto") & "")
                ' Text fields are trimmed, so surrounding spaces never reach comparisons.
                Number = Trim(r("srl_number") & "")
                Saup = Trim(r("srl_saup") & "")
                Weibgu = Trim(r("srl_weibgu") & "")
                Chart = Trim(r("srl_chart") & "")
                Yuhyung = Trim(r("srl_yuhyung") & "")
                Jongbl = Trim(r("srl_jongbl") & "")
                Symd = Trim(r("srl_symd") & "")
                Eymd = Trim(r("srl_eymd") & "")
                Gubun = Trim(r("srl_gubun") & "")
                Suname = Trim(r("srl_suname") & "")
                birthDay = Trim(r("srl_birthday") & "")
                Sex = Trim(r("srl_sex") & "")
                sjYuhyung = Trim(r("srl_sjyuhyung") & "")
                Kwamok = Trim(r("srl_kwamok") & "")
                Dc = Trim(r("srl_dc") & "")
            End Sub
        End Structure

        ''' <summary>
        ''' This record is read by column name from srcl_ columns through dataReadFromDr.
        ''' </summary>
        Public Structure sjReqCodeListRecord
            Public srlAuto As Double
            Public Seq, Haesu, Chongto As Integer
            Public hmCode, ysCode, yCode, ysName, Symd, Eymd, Gu, Hanbang As String
            Public Danga, Ilto, Kumak, bonKumak, chungKumak, allKumak, bigupKumak, bonTotal As Double
            Public Sub Initialze()
                srlAuto = 0 : Seq = 0 : Haesu = 0 : Chongto = 0
                hmCode = "" : ysCode = "" : yCode = "" : ysName = "" : Symd = "" : Eymd = "" : Gu = "" : Hanbang = ""
                Danga = 0 : Ilto = 0 : Kumak = 0 : bonKumak = 0 : chungKumak = 0 : allKumak = 0 : bigupKumak = 0 : bonTotal = 0
            End Sub
            ''' <summary>
            ''' Nothing is reset first, but every field is assigned below, so no earlier value
            ''' survives a read.
            ''' </summary>
            Public Sub dataReadFromDr(r As DataRow)
                srlAuto = Val(r("srcl_srlauto") & "")
                ' Val returns a Double. The implicit narrowing to Integer rounds half to even, so
                ' "2.5" becomes 2 and "3.5" becomes 4.
                Seq = Val(r("srcl_seq") & "")
                hmCode = Trim(r("srcl_hmcode") & "")
                ysCode = Trim(r("srcl_yscode") & "")
                yCode = Trim(r("srcl_ycode") & "")
                ysName = Trim(r("srcl_ysname") & "")
                Symd = Trim(r("srcl_symd") & "")
                Eymd = Trim(r("srcl_eymd") & "")
                Gu = Trim(r("srcl_gu") & "")
                Danga = Val(r("srcl_danga") & "")
                Ilto = Val(r("srcl_ilto") & "")
                Haesu = Val(r("srcl_haesu") & "")
                Chongto = Val(r("srcl_chongto") & "")
                Kumak = Val(r("srcl_kumak") & "")
                bonKumak = Val(r("srcl_bonkumak") & "")
                chungKumak = Val(r("srcl_chungkumak") & "")
                allKumak = Val(r("srcl_allkumak") & "")
                bigupKumak = Val(r("srcl_bigupkumak") & "")
                ' A missing srcl_bontotal column makes the indexer throw, like any other listed
                ' column.
                bonTotal = Val(r("srcl_bontotal") & "")
                Hanbang = Trim(r("srcl_hanbang") & "")
            End Sub
        End Structure

        ''' <summary>
        ''' Read by Fill with the prefix jy_, for example ysCode from jy_yscode. jyReadFromRs then
        ''' sets mIlto.
        ''' </summary>
        Public Structure jyRecord
            Public Saup, Weibgu, Chart, Yuhyung, ysCode, Ymd, DC, Gu, Wecode, Yongbup, oGu, oWecode, oYongbup, oChamgo As String
            Public hCode, mCode, Jinchal, yCode, Myung, gsChk, Send, bCode, jCode, Hanbang, Etc18 As String
            Public Auto, jrAuto, Ilto, oIlto, Danga, Htoyak As Double
            ''' <summary>
            ''' mIlto is not filled from a column; jyReadFromRs copies Dup into it after the fill.
            ''' </summary>
            Public Dup, Haesu, Chongto, oHaesu, mIlto As Integer
            Public isTrust As Boolean
            ''' <summary>
            ''' The Initialize values remain for any field whose jy_ column is absent from the row.
            ''' </summary>
            Public Sub Initialize()
                Saup = "" : Weibgu = "" : Chart = "" : Yuhyung = "" : ysCode = "" : Ymd = "" : DC = "" : Gu = "" : Wecode = ""
                Yongbup = "" : oGu = "" : oWecode = "" : oYongbup = "" : oChamgo = "" : hCode = "" : mCode = "" : Jinchal = ""
                yCode = "" : Myung = "" : gsChk = "" : Send = "" : bCode = "" : jCode = "" : Hanbang = "" : Etc18 = ""
                Auto = 0 : jrAuto = 0 : Ilto = 0 : oIlto = 0 : Danga = 0 : Htoyak = 0
                Dup = 0 : Haesu = 0 : Chongto = 0 : oHaesu = 0 : mIlto = 0 : isTrust = False
            End Sub
        End Structure

    End Class
End Namespace
