Imports cspCalculateStructure
Imports cspModCommon

Partial Public Class frmAccountDetail
    Inherits DevComponents.DotNetBar.OfficeForm

    ''' <summary>
    ''' Folds one calculation record into the summary at index 0. Amounts are added rather than
    ''' assigned, so repeated calls give totals across records. Patient and visit fields take the
    ''' last record's values.
    ''' </summary>
    Private Sub detailRecordSetting(ByVal acR As clsCalculateStructure.accountCalculateRecord)
        Dim adR As clsCalculateStructure.accountDetailRecord
        adR = New clsCalculateStructure.accountDetailRecord
        Dim j As Integer, i As Integer
        i = 0
        j = 0
        ' All writes go to record 0, so _accountDetailRecords must hold at least one element
        ' before the first call.
        With _accountDetailRecords(0).dlR
            ' The test is a string comparison, so a blank Jaboyn also counts as below "1" and
            ' overwrites Saup.
            If Trim(.Saup) = "" Or Trim(acR.itR.Jaboyn) < "1" Then .Saup = acR.apiR.Saup
            .Weibgu = acR.apiR.Weibgu
            .Chart = acR.apiR.Chart
            .Yuhyung = acR.apiR.Yuhyung
            .Jinchal = acR.apiR.Jinchal
            ' Ymd is the form's date, not a date from the record.
            .Ymd = Format(DateInput.Value, "yyyyMMdd")
            .Ibymd = acR.itR.Ibymd
            ' Fymd keeps the earliest start and Lymd the latest end across calls. The test
            ' compares trimmed text, so it orders dates correctly only while all share one
            ' fixed-width digit format.
            If Trim(.Fymd) = "" Or Trim(.Fymd) > Trim(acR.apiR.Symd) Then .Fymd = acR.apiR.Symd
            If Trim(.Lymd) = "" Or Trim(.Lymd) < Trim(acR.apiR.Eymd) Then .Lymd = acR.apiR.Eymd
            .dataIndex = acR.clR.dataIndex
            .Suname = acR.apiR.Suname
            .Sex = acR.apiR.Sex
            .Age = acR.apiR.Age
            .bsCode = acR.apiR.bsCode
            ' For any other Weibgu, Gonghyu keeps the value from earlier calls.
            If Trim(acR.apiR.Weibgu) = "2" Then
                .Gonghyu = acR.totR.Gonghyu
                ' A Gonghyu of "1" wins over the night flag; any other value becomes "2" when
                ' Night is "1".
                If Trim(.Gonghyu) <> "1" And Trim(acR.totR.Night) = "1" Then .Gonghyu = "2"
            End If
            ' Meonheo is assigned further down, so this lookup sees the value left by the previous
            ' call, or the starting value on the first call.
            If Trim(.Kwamok) = "" Or Trim(acR.itR.Jaboyn) < "1" Then .Kwamok = doctorKwamokSeek(.Jinchal, .Fymd, .Meonheo)
            .drgCode = acR.totR.drgCode
            .saupKiho = acR.apiR.saupKiho
            ' The name is looked up through myCon on every call.
            .saupMyung = SaupkihoNameSeek(myCon, .saupKiho, "")
            ' Gongsang is copied only for Yuhyung 04 and 05 and Jongbl only for 05; for other
            ' types both keep earlier values.
            Select Case Trim(.Yuhyung)
                Case "04" : .Gongsang = acR.apiR.Gongsang
                Case "05" : .Gongsang = acR.apiR.Gongsang : .Jongbl = acR.apiR.Jongbl
            End Select
            ' From here the amounts accumulate: records with chongKumak 12000 and 8000 leave the
            ' summary at 20000.
            .Ilsu = .Ilsu + acR.jinryoIlsu
            .chongKumak = .chongKumak + acR.totR.chongKumak
            .chungKumak = .chungKumak + acR.totR.chungKumak
            .bonKumak = .bonKumak + acR.totR.bonKumak
            .bigupKumak = .bigupKumak + acR.totR.bigupKumak
            .jangKumak = .jangKumak + acR.totR.jangKumak
            .jiwonKumak = .jiwonKumak + acR.totR.jiwonKumak
            .pregKumak = .pregKumak + acR.totR.pregKumak
            .pregBigup = .pregBigup + acR.totR.pregBigup
            .daebulKumak = .daebulKumak + acR.totR.daebulKumak
            ' sangKumak accumulates here and later appears last in the receipt's total line.
            .sangKumak = .sangKumak + acR.totR.sangKumak
            ' Some summary fields take differently named sources: all100 sums Kumak3 and Chong
            ' sums allChongKumak.
            .all100 = .all100 + acR.totR.Kumak3
            .Chong = .Chong + acR.totR.allChongKumak
            .bChung = .bChung + acR.totR.bChungKumak
            .aChong = .aChong + acR.totR.aChongKumak
            .bChong = .bChong + acR.totR.bChongKumak
            .drugMargin = .drugMargin + acR.totR.drugMargin
            .sChong = .sChong + acR.totR.sChong
            .bbonKumak = .bbonKumak + acR.totR.bBonKumak
            .bobonKumak = .bobonKumak + acR.totR.boBonKumak
            .sbonKumak = .sbonKumak + acR.totR.sBonKumak
            .pchongKumak = .pchongKumak + acR.totR.pChongKumak
            .pbonKumak = .pbonKumak + acR.totR.pBonKumak
            .pchungKumak = .pchungKumak + acR.totR.pChungKumak
            .pbchungKumak = .pbchungKumak + acR.totR.pBChungKumak

            ' Duty and vCode are assigned, so the last record decides them.
            .Duty = acR.totR.Duty
            .vCode = acR.totR.vCode
            ' Meonheo is taken only when the summary's Weibgu is "2", which by now is this
            ' record's Weibgu.
            If Trim(.Weibgu) = "2" Then .Meonheo = acR.Meonheo
            ' The corona amounts accumulate like the others, written with += instead of the longer
            ' form.
            .coronaBigupKumak += acR.totR.coronaBigupKumak
            .coronaBigupJiwonKumak += acR.totR.coronaBigupJiwonKumak

            .pCoronaJiwonKumak += acR.totR.pCoronaJiwonKumak

            ' The summary's item, code and disease lists also grow with each record, so they end
            ' up covering every record folded in.
            detailItemAdd(_accountDetailRecords(0).dilR, acR.sntR, acR.jinryoIlsu)

            detailCodeAdd(_accountDetailRecords(0).dclR, acR.trR)
            detailDiseaseAdd(_accountDetailRecords(0).ddlR, acR.dsR)
            i = UBound(_accountDetailRecords)
            ' Per-day records are built only for Weibgu "2" with the day-print box checked, and
            ' are appended after any that are already there.
            If Trim(acR.apiR.Weibgu) = "2" And chkDaysPrint.Checked Then
                ' The loop starts at 1, so adsR(0) never becomes a per-day record.
                For j = 1 To UBound(acR.adsR)
                    ' Each day's record is built on its own by adtRecordSettingFromAdr, with its
                    ' own lists and check totals; these records carry Ilsu 1 and dataIndex "0" and
                    ' are not folded into record 0's amounts.
                    adR = adtRecordSettingFromAdr(acR.adsR(j))
                    i = i + 1
                    ' Each day grows the array by one element and copies it, so the cost rises
                    ' with the square of the day count.
                    ReDim Preserve _accountDetailRecords(i)
                    _accountDetailRecords(i) = adR
                Next
            End If
        End With
    End Sub
    ''' <summary>
    ''' When dclR has no elements past index 0, the three totals are left untouched, not reset.
    ''' </summary>
    Private Sub totalRecordSetting(ByVal dclR() As clsCalculateStructure.detailCodeListRecord,
                                   ByVal dlR As clsCalculateStructure.detailListRecord,
                                   ByRef tstR As clsCalculateStructure.snTotalSubRecord,
                                   ByRef rstR As clsCalculateStructure.snTotalSubRecord,
                                   ByRef dstR As clsCalculateStructure.snTotalSubRecord)

        Dim i As Integer, n As Integer
        n = UBound(dclR)
        i = 0
        If n >= 1 Then
            ' The three totals are cleared first, so each call rebuilds them from the list rather
            ' than adding to old values.
            tstR.Initialize() : rstR.Initialize() : dstR.Initialize()
            For i = 1 To n
                With dclR(i)
                    ' A line's Kumak is summed into chongKumak.
                    tstR.chongKumak = tstR.chongKumak + .Kumak
                    tstR.bonKumak = tstR.bonKumak + .bonKumak
                    tstR.chungKumak = tstR.chungKumak + .chungKumak
                    tstR.allKumak = tstR.allKumak + .allKumak
                    ' Line totals count selectKumak as non-covered together with bigupKumak.
                    tstR.bigupKumak = tstR.bigupKumak + .selectKumak + .bigupKumak
                End With

            Next
            With dstR
                ' The summary side adds the p-prefixed amounts to the base amounts before
                ' comparing.
                .chongKumak = dlR.Chong + dlR.pchongKumak
                .bonKumak = dlR.bonKumak + dlR.pbonKumak
                .chungKumak = dlR.chungKumak + dlR.pchungKumak
                ' allKumak and bigupKumak use the summary amounts alone; the bigupKumak they are
                ' compared with also holds each line's selectKumak.
                .allKumak = dlR.all100
                .bigupKumak = dlR.bigupKumak
            End With
            With rstR
                ' rstR is line totals minus summary totals. Lines summing 10000 against a summary
                ' of 9800 give 200; zero means they agree.
                .chongKumak = tstR.chongKumak - dstR.chongKumak
                .bonKumak = tstR.bonKumak - dstR.bonKumak
                .chungKumak = tstR.chungKumak - dstR.chungKumak
                .allKumak = tstR.allKumak - dstR.allKumak
                .bigupKumak = tstR.bigupKumak - dstR.bigupKumak
            End With

        End If

    End Sub
    ''' <summary>
    ''' Builds one day's standalone record from a calculateDateRecord: summary fields from jrR and
    ''' totR, then the day's lists, then the check totals.
    ''' </summary>
    Private Function adtRecordSettingFromAdr(ByVal adR As clsCalculateStructure.calculateDateRecord) As clsCalculateStructure.accountDetailRecord
        Dim adtR As clsCalculateStructure.accountDetailRecord
        adtR = New clsCalculateStructure.accountDetailRecord
        adtR.Initialize()
        With adtR.dlR
            ' Every summary field is set from this day's jrR or totR; nothing is carried over from
            ' record 0.
            .Saup = adR.jrR.Saup
            .Weibgu = adR.jrR.Weibgu
            .Chart = adR.jrR.Chart
            .Yuhyung = adR.jrR.Yuhyung
            .Jinchal = adR.jrR.Jinchal
            .Ymd = Format(DateInput.Value, "yyyyMMdd")
            ' Ibymd and bsCode are blank on per-day records.
            .Ibymd = ""
            ' Only this one date is compared, so unless Initialize leaves earlier values, Fymd and
            ' Lymd both become jrR.Ymd.
            If Trim(.Fymd) = "" Or Trim(.Fymd) > Trim(adR.jrR.Ymd) Then .Fymd = adR.jrR.Ymd
            If Trim(.Lymd) = "" Or Trim(.Lymd) < Trim(adR.jrR.Ymd) Then .Lymd = adR.jrR.Ymd
            ' Per-day records carry "0" as their data index.
            .dataIndex = "0"
            .Suname = adR.jrR.Suname
            .Sex = adR.jrR.Sex
            ' Age is stored as text with CStr.
            .Age = CStr(adR.jrR.Age)
            .bsCode = ""
            If Trim(adR.jrR.Weibgu) = "2" Then
                .Gonghyu = adR.totR.Gonghyu
                If Trim(.Gonghyu) <> "1" And Trim(adR.totR.Night) = "1" Then .Gonghyu = "2"
            End If
            ' .Meonheo is never set in this function before this lookup.
            .Kwamok = doctorKwamokSeek(.Jinchal, .Fymd, .Meonheo)
            .drgCode = adR.totR.drgCode
            ' Jongbl and Gongsang are copied for every Yuhyung, without the 04/05 test that
            ' detailRecordSetting applies.
            .Jongbl = adR.jrR.Jongbl
            .saupKiho = adR.jrR.SaupKiho
            .saupMyung = SaupkihoNameSeek(myCon, .saupKiho, "")
            .Gongsang = adR.jrR.Gongsang


            ' A per-day record always counts one day; the same Ilsu is passed to detailItemAdd, so
            ' the item list's Ilsu also grows by 1.
            .Ilsu = 1
            .chongKumak = .chongKumak + adR.totR.chongKumak
            .chungKumak = .chungKumak + adR.totR.chungKumak
            .bonKumak = .bonKumak + adR.totR.bonKumak
            .bigupKumak = .bigupKumak + adR.totR.bigupKumak
            .jangKumak = .jangKumak + adR.totR.jangKumak
            .jiwonKumak = .jiwonKumak + adR.totR.jiwonKumak
            .pregKumak = .pregKumak + adR.totR.pregKumak
            .pregBigup = .pregBigup + adR.totR.pregBigup
            .daebulKumak = .daebulKumak + adR.totR.daebulKumak
            .sangKumak = .sangKumak + adR.totR.sangKumak
            .all100 = .all100 + adR.totR.Kumak3
            .Chong = .Chong + adR.totR.allChongKumak
            .bChung = .bChung + adR.totR.bChungKumak
            .aChong = .aChong + adR.totR.aChongKumak
            .bChong = .bChong + adR.totR.bChongKumak
            .drugMargin = .drugMargin + adR.totR.drugMargin
            .sChong = .sChong + adR.totR.sChong
            .bbonKumak = .bbonKumak + adR.totR.bBonKumak
            .bobonKumak = .bobonKumak + adR.totR.boBonKumak
            .sbonKumak = .sbonKumak + adR.totR.sBonKumak
            .pchongKumak = .pchongKumak + adR.totR.pChongKumak
            .pbonKumak = .pbonKumak + adR.totR.pBonKumak
            .pchungKumak = .pchungKumak + adR.totR.pChungKumak
            .pbchungKumak = .pbchungKumak + adR.totR.pBChungKumak
            .Duty = adR.totR.Duty
            .vCode = adR.totR.vCode
        End With
        detailItemAdd(adtR.dilR, adR.sntR, adtR.dlR.Ilsu)

        detailCodeAdd(adtR.dclR, adR.trR)
        detailDiseaseAdd(adtR.ddlR, adR.dsR)
        ' The lists are filled before this call, which reads dclR and the dlR amounts set above;
        ' calling it earlier would compare against an empty code list and leave the totals unset.
        totalRecordSetting(adtR.dclR, adtR.dlR, adtR.tstsR, adtR.rstsR, adtR.dstsR)
        adtRecordSettingFromAdr = adtR

    End Function
    ''' <summary>
    ''' Only these five fields are summed; other fields of subR keep their values, and osubR is only
    ''' read.
    ''' </summary>
    Private Sub detailSubItemJoin(ByRef subR As clsCalculateStructure.snTotalSubRecord, ByRef osubR As clsCalculateStructure.snTotalSubRecord)
        ' Fields are added in place: a subR.bonKumak of 1000 with an osubR.bonKumak of 500 becomes
        ' 1500.
        With subR
            .bonKumak += osubR.bonKumak
            .chungKumak += osubR.chungKumak
            .bigupKumak += osubR.bigupKumak
            .allKumak += osubR.allKumak
            .selectKumak += osubR.selectKumak
        End With
    End Sub
    ''' <summary>
    ''' Folds one snTotalRecord into an item list: each category's five amounts through
    ''' detailSubItemJoin, then the overall amounts and the day count.
    ''' </summary>
    Private Sub detailItemAdd(ByRef dilR As clsCalculateStructure.detailItemListRecord, ByRef osntR As clsCalculateStructure.snTotalRecord, ByRef Ilsu As Integer)
        ' Categories pair by name, though some differ: ihakR takes Ihak, ldrgchongR takes
        ' ldrgChongKum, and ldrgR, belowR, npR, drgR and wdrgR take the matching ...Kumak fields.
        detailSubItemJoin(dilR.jinR, osntR.Jin)
        ' ib1R and ib2R are summed as well as ibR; the receipt prints only ibR.
        detailSubItemJoin(dilR.ib1R, osntR.Ib1)
        detailSubItemJoin(dilR.ib2R, osntR.Ib2)

        detailSubItemJoin(dilR.ibR, osntR.Ib)
        detailSubItemJoin(dilR.dietR, osntR.Diet)
        detailSubItemJoin(dilR.toyak1R, osntR.Toyak1)
        detailSubItemJoin(dilR.toyak2R, osntR.Toyak2)
        detailSubItemJoin(dilR.jusa1R, osntR.Jusa1)
        detailSubItemJoin(dilR.jusa2R, osntR.Jusa2)
        detailSubItemJoin(dilR.machiR, osntR.Machi)
        detailSubItemJoin(dilR.susulR, osntR.Susul)
        detailSubItemJoin(dilR.labR, osntR.Lab)
        detailSubItemJoin(dilR.xrayR, osntR.Xray)
        detailSubItemJoin(dilR.xraychiryoR, osntR.XrayChiryo)
        detailSubItemJoin(dilR.jaeryoR, osntR.Jaeryo)
        detailSubItemJoin(dilR.ihakR, osntR.Ihak)
        detailSubItemJoin(dilR.jongR, osntR.Jong)
        detailSubItemJoin(dilR.bloodR, osntR.Blood)
        detailSubItemJoin(dilR.ctR, osntR.CT)
        detailSubItemJoin(dilR.mriR, osntR.MRI)
        detailSubItemJoin(dilR.petR, osntR.PET)
        detailSubItemJoin(dilR.sonoR, osntR.Sono)
        ' boR, hsisulR, hmulriR and hchupyakR are summed here but have no row on the receipt.
        detailSubItemJoin(dilR.boR, osntR.Bo)
        detailSubItemJoin(dilR.kitaR, osntR.Kita)
        detailSubItemJoin(dilR.hsisulR, osntR.hSisul)
        detailSubItemJoin(dilR.hmulriR, osntR.hMulri)
        detailSubItemJoin(dilR.hchupyakR, osntR.hChupyak)
        detailSubItemJoin(dilR.ldrgR, osntR.ldrgKumak)
        detailSubItemJoin(dilR.belowR, osntR.belowKumak)
        detailSubItemJoin(dilR.npR, osntR.npKumak)
        detailSubItemJoin(dilR.drgR, osntR.drgKumak)
        detailSubItemJoin(dilR.ldrgchongR, osntR.ldrgChongKum)
        detailSubItemJoin(dilR.wdrgR, osntR.wdrgKumak)
        ' totalR sums osntR.Total; the receipt reads its selectKumak for the total row.
        detailSubItemJoin(dilR.totalR, osntR.Total)
        ' bonIndex is assigned, not summed, so the last record added decides it.
        dilR.bonIndex = osntR.bonIndex

        ' Ilsu is only read; the list's day count grows by the value passed.
        dilR.Ilsu += Ilsu

        dilR.Schong += osntR.sChong
        ' These overall amounts accumulate across calls like the category amounts, so the list
        ' ends with totals over every record it was given.
        dilR.ChongKumak += osntR.chongKumak
        dilR.bonKumak += osntR.bonKumak
        dilR.chungKumak += osntR.chungKumak
        dilR.bigupKumak += osntR.bigupKumak
        dilR.jangKumak += osntR.JangKumak
        dilR.jiwonKumak += osntR.jiwonKumak
        dilR.allKumak += osntR.allKumak
        dilR.allChongKumak += osntR.AllChongKumak
        dilR.aChongKumak += osntR.AChongKumak
        dilR.bChongKumak += osntR.BChongKumak
        dilR.bChungKumak += osntR.bChungKumak
        dilR.pregKumak += osntR.pregKumak
        dilR.pregBigup += osntR.pregBigup
        dilR.daebulKumak += osntR.DaebulKumak
        dilR.sangKumak += osntR.sangKumak
        dilR.drugMargin += osntR.drugMargin
        ' dilR.bbonKumak takes boBonKumak here, while detailRecordSetting adds totR.bBonKumak to
        ' dlR.bbonKumak.
        dilR.bbonKumak += osntR.boBonKumak
        dilR.pchongKumak += osntR.pChongKumak
        dilR.pchungKumak += osntR.pChungKumak
        dilR.pbonKumak += osntR.pBonKumak
        dilR.pbchungKumak += osntR.pBChungKumak

    End Sub

    ''' <summary>
    ''' Public entry that appends every treatment line of otrR to dclR; dclR is ByRef so a resized
    ''' array can reach the caller.
    ''' </summary>
    Public Sub detailCodeAdd(ByRef dclR() As clsCalculateStructure.detailCodeListRecord, ByRef otrR() As clsCalculateStructure.treatmentRecord)

        Dim i As Long
        Dim dcRecord As clsCalculateStructure.detailCodeListRecord
        dcRecord = New clsCalculateStructure.detailCodeListRecord


        ' Treatment lines are read from index 1; index 0 is skipped.
        For i = 1 To UBound(otrR)
            ' Each line is first copied into a fresh list record, then handed to detailCodeInsert
            ' together with the list. When otrR has only index 0, nothing is added.
            dcRecord = detailCodeRecordSetting(otrR(i))
            detailCodeInsert(dclR, dcRecord)
        Next


    End Sub
    Private Function detailCodeRecordSetting(ByVal otrR As clsCalculateStructure.treatmentRecord) As clsCalculateStructure.detailCodeListRecord
        Dim dcR As clsCalculateStructure.detailCodeListRecord
        dcR = New clsCalculateStructure.detailCodeListRecord
        ' Initialize runs before the copy, so fields not set here, such as dlAuto and Seq, keep
        ' their initialized values until detailCodeListSave stamps them.
        dcR.Initialize()

        With dcR
            .Key = otrR.Key
            .ysCode = otrR.ysCode
            .yCode = otrR.yCode
            .ysMyung = otrR.ysMyung
            .Yakgu = otrR.Yakgu
            .hCode = otrR.hCode
            .mCode = otrR.mCode
            .Gasan = otrR.Gasan
            ' ysGu takes jkGu; the two names differ.
            .ysGu = otrR.jkGu
            .Gu = otrR.Gu
            .Wecode = otrR.Wecode
            .Ilto = otrR.Ilto
            .Haesu = otrR.Haesu
            .Chongto = otrR.Chongto
            .hToyak = otrR.hToyak
            .Danga = otrR.Danga
            ' Kumak is the value totalRecordSetting sums into its chongKumak check total.
            .Kumak = otrR.Kumak
            .mDanga = otrR.mDanga
            .cDanga = otrR.cDanga
            .drugMargin = otrR.drugMargin
            .addCode = otrR.addCode
            .bonKumak = otrR.bonKumak
            .chungKumak = otrR.chungKumak
            .allKumak = otrR.allKumak
            ' selectKumak and bigupKumak stay separate here; totalRecordSetting adds them
            ' together.
            .selectKumak = otrR.selectKumak
            .bigupKumak = otrR.bigupKumak
            .Fymd = otrR.Fymd
            .Lymd = otrR.Lymd
            .dpGubun = otrR.dpGubun
            .dpCode = otrR.dpCode
            .dpYoyangkiho = otrR.dpYoyangkiho
            .ohCode = otrR.ohCode
            .omCode = otrR.omCode
            .Saup = otrR.Saup
            .Hanbang = otrR.Hanbang
            .Ymd = otrR.Ymd
            ' Key, Ymd and isTrust are copied here but are not among the columns
            ' detailCodeListSave writes.
            .isTrust = otrR.isTrust
        End With
        Return dcR
    End Function


End Class
