' Saves one detailed cost breakdown as a single row of the MySQL table detailitemlist, linked to
' its parent detail-list record by that record's Auto key. detailItemListSave builds the statement
' as text: 34 groups of five per-category amounts, then 24 totals, all written in one fixed order.
' It then passes the text to My_EXECUTE with the form's myCon connection. The caller must supply a
' filled-in parent record (dlR) and an item record (odilR), because nothing is read back from the
' database here.
Imports cspModCommon.modCommon
Imports cspModComRecord.modRecord
Imports cspDrawPrint
Imports cspModComSpread
Imports cspCalculateStructure
Imports cspCalculateStructure.clsCalculateStructure
Imports MySql.Data.MySqlClient
Partial Public Class frmAccountDetail
    Inherits DevComponents.DotNetBar.OfficeForm

    ''' <summary>
    ''' Returns True as soon as My_EXECUTE returns. This method has no path that returns False, so a
    ''' caller cannot learn from the result alone whether the row was written. odilR.dlAuto is
    ''' overwritten with the parent key before anything else happens.
    ''' </summary>
    Private Function detailItemListSave(ByVal dlR As detailListRecord, ByVal odilR As detailItemListRecord) As Boolean
        Dim mySql As String = ""
        ' This must run before the VALUES part is built, because the first value is read from
        ' odilR.dlAuto, not from dlR.Auto. Whatever dlAuto held before is ignored.
        odilR.dlAuto = dlR.Auto

        ' REPLACE INTO means that if the new row matches an existing row on a primary or unique
        ' key, MySQL deletes the old row and inserts this one. Any column not named below then
        ' gets its default value instead of keeping its old value.
        mySql = " REPLACE INTO detailitemlist "
        ' The column list and the VALUES list are matched only by position, so any column added,
        ' removed or moved here needs the same change in the VALUES part. After dil_dlauto there
        ' are 34 category groups of five columns each.
        mySql = mySql & vbLf & " ( dil_dlauto, "
        ' Each group follows the pattern g, gchung, gall, b, s_. These are filled from the
        ' category record's bonKumak, chungKumak, allKumak, bigupKumak and selectKumak in that
        ' order. For example, dil_gjin takes jinR.bonKumak and dil_bjin takes jinR.bigupKumak.
        mySql = mySql & vbLf & " dil_gjin, dil_gjinchung, dil_gjinall, dil_bjin, dil_s_jin, "
        mySql = mySql & vbLf & " dil_gib1, dil_gib1chung, dil_gib1all, dil_bib1, dil_s_ib1, "
        mySql = mySql & vbLf & " dil_gib2, dil_gib2chung, dil_gib2all, dil_bib2, dil_s_ib2, "
        mySql = mySql & vbLf & " dil_gib, dil_gibchung, dil_giball, dil_bib, dil_s_ib, "
        mySql = mySql & vbLf & " dil_gdiet, dil_gdietchung, dil_gdietall, dil_bdiet, dil_s_diet, "
        mySql = mySql & vbLf & " dil_gtoyak1, dil_gtoyak1chung, dil_gtoyak1all, dil_btoyak1, dil_s_toyak1, "
        mySql = mySql & vbLf & " dil_gtoyak2, dil_gtoyak2chung, dil_gtoyak2all, dil_btoyak2, dil_s_toyak2, "
        mySql = mySql & vbLf & " dil_gjusa1, dil_gjusa1chung, dil_gjusa1all, dil_bjusa1, dil_s_jusa1, "
        mySql = mySql & vbLf & " dil_gjusa2, dil_gjusa2chung, dil_gjusa2all, dil_bjusa2, dil_s_jusa2, "
        mySql = mySql & vbLf & " dil_gmachi, dil_gmachichung, dil_gmachiall, dil_bmachi, dil_s_machi, "
        mySql = mySql & vbLf & " dil_gsusul, dil_gsusulchung, dil_gsusulall, dil_bsusul, dil_s_susul, "
        mySql = mySql & vbLf & " dil_glab, dil_glabchung, dil_glaball, dil_blab, dil_s_lab, "
        mySql = mySql & vbLf & " dil_gxray, dil_gxraychung, dil_gxrayall, dil_bxray, dil_s_xray, "
        mySql = mySql & vbLf & " dil_gxraychiryo, dil_gxraychiryochung, dil_gxraychiryoall, dil_bxraychiryo, dil_s_xraychiryo, "
        mySql = mySql & vbLf & " dil_gjaeryo, dil_gjaeryochung, dil_gjaeryoall, dil_bjaeryo, dil_s_jaeryo, "
        mySql = mySql & vbLf & " dil_gihak, dil_gihakchung, dil_gihakall, dil_bihak, dil_s_ihak, "
        mySql = mySql & vbLf & " dil_gjong, dil_gjongchung, dil_gjongall, dil_bjong, dil_s_jong, "
        mySql = mySql & vbLf & " dil_gblood, dil_gbloodchung, dil_gbloodall, dil_bblood, dil_s_blood, "
        mySql = mySql & vbLf & " dil_gct, dil_gctchung, dil_gctall, dil_bct, dil_s_ct, "
        mySql = mySql & vbLf & " dil_gmri, dil_gmrichung, dil_gmriall, dil_bmri, dil_s_mri, "
        mySql = mySql & vbLf & " dil_gpet, dil_gpetchung, dil_gpetall, dil_bpet, dil_s_pet, "
        mySql = mySql & vbLf & " dil_gsono, dil_gsonochung, dil_gsonoall, dil_bsono, dil_s_sono, "
        mySql = mySql & vbLf & " dil_gbo, dil_gbochung, dil_gboall, dil_bbo, dil_s_bo, "
        mySql = mySql & vbLf & " dil_gkita, dil_gkitachung, dil_gkitaall, dil_bkita, dil_s_kita, "
        mySql = mySql & vbLf & " dil_gldrg, dil_gldrgchung, dil_gldrgall, dil_bldrg, dil_s_ldrg, "
        mySql = mySql & vbLf & " dil_ghansisul, dil_ghansisulchung, dil_ghansisulall, dil_bhansisul, dil_s_hansisul, "
        mySql = mySql & vbLf & " dil_ghanmulri, dil_ghanmulrichung, dil_ghanmulriall, dil_bhanmulri, dil_s_hanmulri, "
        mySql = mySql & vbLf & " dil_ghanchupyak, dil_ghanchupyakchung, dil_ghanchupyakall, dil_bhanchupyak, dil_s_hanchupyak, "
        mySql = mySql & vbLf & " dil_gbelow, dil_gbelowchung, dil_gbelowall, dil_bbelow, dil_s_below, "
        mySql = mySql & vbLf & " dil_gnp, dil_gnpchung, dil_gnpall, dil_bnp, dil_s_np, "
        mySql = mySql & vbLf & " dil_gldrgChong, dil_gldrgChongchung, dil_gldrgChongall, dil_bldrgChong, dil_s_ldrgchong, "
        mySql = mySql & vbLf & " dil_gwdrg, dil_gwdrgchung, dil_gwdrgall, dil_bwdrg, dil_s_wdrg, "
        mySql = mySql & vbLf & " dil_gdrg, dil_gdrgchung, dil_gdrgall, dil_bdrg, dil_s_drg, "
        mySql = mySql & vbLf & " dil_gchong, dil_gchongchung, dil_gchongall, dil_bchong, dil_s_chong, "
        ' After the 170 category columns come 24 record-level columns: 11 here, 10 on the next
        ' line and 3 after that. dil_bonindex is the only one written as a quoted string. All the
        ' others are written as bare literals.
        mySql = mySql & vbLf & " dil_bonindex, dil_ilsu, dil_schong, dil_chongkumak, dil_bonkumak, dil_chungkumak, dil_bigupkumak, dil_jangkumak, dil_jiwonkumak, dil_allkumak, dil_allchongkumak, "
        mySql = mySql & vbLf & " dil_achongkumak, dil_bchongkumak, dil_bchungkumak, dil_pregkumak, dil_pregbigup, dil_daebulkumak, dil_sangkumak, dil_drugmargin, dil_bbonkumak, dil_pchongkumak, "
        mySql = mySql & vbLf & " dil_pchungkumak, dil_pbonkumak, dil_pbchungkumak ) "
        ' The values are built in the same order as the columns: 1 key, then 34 × 5 = 170 category
        ' amounts, then 24 record-level values, for 195 in all. Each value is followed by a comma
        ' except the last one before the closing parenthesis.
        mySql = mySql & vbLf & " VALUES ( "
        ' The parent key goes in unquoted, so it must already have a form that MySQL accepts as a
        ' numeric literal.
        mySql = mySql & vbLf & " " & odilR.dlAuto & ", "
        ' Every category line has the same shape: bonKumak, chungKumak, allKumak, bigupKumak,
        ' selectKumak. Keep that order so each value lands in the g, gchung, gall, b, s_ columns
        ' declared for its group.
        mySql = mySql & vbLf & " " & odilR.jinR.bonKumak & ", " & odilR.jinR.chungKumak & ", " & odilR.jinR.allKumak & ", " & odilR.jinR.bigupKumak & ", " & odilR.jinR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.ib1R.bonKumak & ", " & odilR.ib1R.chungKumak & ", " & odilR.ib1R.allKumak & ", " & odilR.ib1R.bigupKumak & ", " & odilR.ib1R.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.ib2R.bonKumak & ", " & odilR.ib2R.chungKumak & ", " & odilR.ib2R.allKumak & ", " & odilR.ib2R.bigupKumak & ", " & odilR.ib2R.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.ibR.bonKumak & ", " & odilR.ibR.chungKumak & ", " & odilR.ibR.allKumak & ", " & odilR.ibR.bigupKumak & ", " & odilR.ibR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.dietR.bonKumak & ", " & odilR.dietR.chungKumak & ", " & odilR.dietR.allKumak & ", " & odilR.dietR.bigupKumak & ", " & odilR.dietR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.toyak1R.bonKumak & ", " & odilR.toyak1R.chungKumak & ", " & odilR.toyak1R.allKumak & ", " & odilR.toyak1R.bigupKumak & ", " & odilR.toyak1R.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.toyak2R.bonKumak & ", " & odilR.toyak2R.chungKumak & ", " & odilR.toyak2R.allKumak & ", " & odilR.toyak2R.bigupKumak & ", " & odilR.toyak2R.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.jusa1R.bonKumak & ", " & odilR.jusa1R.chungKumak & ", " & odilR.jusa1R.allKumak & ", " & odilR.jusa1R.bigupKumak & ", " & odilR.jusa1R.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.jusa2R.bonKumak & ", " & odilR.jusa2R.chungKumak & ", " & odilR.jusa2R.allKumak & ", " & odilR.jusa2R.bigupKumak & ", " & odilR.jusa2R.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.machiR.bonKumak & ", " & odilR.machiR.chungKumak & ", " & odilR.machiR.allKumak & ", " & odilR.machiR.bigupKumak & ", " & odilR.machiR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.susulR.bonKumak & ", " & odilR.susulR.chungKumak & ", " & odilR.susulR.allKumak & ", " & odilR.susulR.bigupKumak & ", " & odilR.susulR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.labR.bonKumak & ", " & odilR.labR.chungKumak & ", " & odilR.labR.allKumak & ", " & odilR.labR.bigupKumak & ", " & odilR.labR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.xrayR.bonKumak & ", " & odilR.xrayR.chungKumak & ", " & odilR.xrayR.allKumak & ", " & odilR.xrayR.bigupKumak & ", " & odilR.xrayR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.xraychiryoR.bonKumak & ", " & odilR.xraychiryoR.chungKumak & ", " & odilR.xraychiryoR.allKumak & ", " & odilR.xraychiryoR.bigupKumak & ", " & odilR.xraychiryoR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.jaeryoR.bonKumak & ", " & odilR.jaeryoR.chungKumak & ", " & odilR.jaeryoR.allKumak & ", " & odilR.jaeryoR.bigupKumak & ", " & odilR.jaeryoR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.ihakR.bonKumak & ", " & odilR.ihakR.chungKumak & ", " & odilR.ihakR.allKumak & ", " & odilR.ihakR.bigupKumak & ", " & odilR.ihakR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.jongR.bonKumak & ", " & odilR.jongR.chungKumak & ", " & odilR.jongR.allKumak & ", " & odilR.jongR.bigupKumak & ", " & odilR.jongR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.bloodR.bonKumak & ", " & odilR.bloodR.chungKumak & ", " & odilR.bloodR.allKumak & ", " & odilR.bloodR.bigupKumak & ", " & odilR.bloodR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.ctR.bonKumak & ", " & odilR.ctR.chungKumak & ", " & odilR.ctR.allKumak & ", " & odilR.ctR.bigupKumak & ", " & odilR.ctR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.mriR.bonKumak & ", " & odilR.mriR.chungKumak & ", " & odilR.mriR.allKumak & ", " & odilR.mriR.bigupKumak & ", " & odilR.mriR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.petR.bonKumak & ", " & odilR.petR.chungKumak & ", " & odilR.petR.allKumak & ", " & odilR.petR.bigupKumak & ", " & odilR.petR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.sonoR.bonKumak & ", " & odilR.sonoR.chungKumak & ", " & odilR.sonoR.allKumak & ", " & odilR.sonoR.bigupKumak & ", " & odilR.sonoR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.boR.bonKumak & ", " & odilR.boR.chungKumak & ", " & odilR.boR.allKumak & ", " & odilR.boR.bigupKumak & ", " & odilR.boR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.kitaR.bonKumak & ", " & odilR.kitaR.chungKumak & ", " & odilR.kitaR.allKumak & ", " & odilR.kitaR.bigupKumak & ", " & odilR.kitaR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.ldrgR.bonKumak & ", " & odilR.ldrgR.chungKumak & ", " & odilR.ldrgR.allKumak & ", " & odilR.ldrgR.bigupKumak & ", " & odilR.ldrgR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.hsisulR.bonKumak & ", " & odilR.hsisulR.chungKumak & ", " & odilR.hsisulR.allKumak & ", " & odilR.hsisulR.bigupKumak & ", " & odilR.hsisulR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.hmulriR.bonKumak & ", " & odilR.hmulriR.chungKumak & ", " & odilR.hmulriR.allKumak & ", " & odilR.hmulriR.bigupKumak & ", " & odilR.hmulriR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.hchupyakR.bonKumak & ", " & odilR.hchupyakR.chungKumak & ", " & odilR.hchupyakR.allKumak & ", " & odilR.hchupyakR.bigupKumak & ", " & odilR.hchupyakR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.belowR.bonKumak & ", " & odilR.belowR.chungKumak & ", " & odilR.belowR.allKumak & ", " & odilR.belowR.bigupKumak & ", " & odilR.belowR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.npR.bonKumak & ", " & odilR.npR.chungKumak & ", " & odilR.npR.allKumak & ", " & odilR.npR.bigupKumak & ", " & odilR.npR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.ldrgchongR.bonKumak & ", " & odilR.ldrgchongR.chungKumak & ", " & odilR.ldrgchongR.allKumak & ", " & odilR.ldrgchongR.bigupKumak & ", " & odilR.ldrgchongR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.wdrgR.bonKumak & ", " & odilR.wdrgR.chungKumak & ", " & odilR.wdrgR.allKumak & ", " & odilR.wdrgR.bigupKumak & ", " & odilR.wdrgR.selectKumak & ", "
        mySql = mySql & vbLf & " " & odilR.drgR.bonKumak & ", " & odilR.drgR.chungKumak & ", " & odilR.drgR.allKumak & ", " & odilR.drgR.bigupKumak & ", " & odilR.drgR.selectKumak & ", "
        ' totalR supplies the final category group, dil_gchong through dil_s_chong. It is the last
        ' line that ends with a comma before the record-level values begin.
        mySql = mySql & vbLf & " " & odilR.totalR.bonKumak & ", " & odilR.totalR.chungKumak & ", " & odilR.totalR.allKumak & ", " & odilR.totalR.bigupKumak & ", " & odilR.totalR.selectKumak & ", "
        mySql = mySql & vbLf & " '" & MySqlHelper.EscapeString(If(odilR.bonIndex, "")) & "', " & odilR.Ilsu & ", " & odilR.Schong & ", " & odilR.ChongKumak & ", " & odilR.bonKumak & ", " & odilR.chungKumak & ", " & odilR.bigupKumak & ", " & odilR.jangKumak & ", "
        mySql = mySql & vbLf & " " & odilR.jiwonKumak & ", " & odilR.allKumak & ", " & odilR.allChongKumak & ", " & odilR.aChongKumak & ", " & odilR.bChongKumak & ", " & odilR.bChungKumak & ", " & odilR.pregKumak & ", " & odilR.pregBigup & ", "
        ' The last eight values fill dil_daebulkumak through dil_pbchungkumak. The closing
        ' parenthesis ends the VALUES list, so any new value must be inserted before it, together
        ' with a comma.
        mySql = mySql & vbLf & " " & odilR.daebulKumak & ", " & odilR.sangKumak & ", " & odilR.drugMargin & ", " & odilR.bbonKumak & ", " & odilR.pchongKumak & ", " & odilR.pchungKumak & ", " & odilR.pbonKumak & ", " & odilR.pbchungKumak & " ) "
        ' The finished statement is run against the shared form connection myCon, with WSREC.DBDir
        ' passed through unchanged. Nothing after this call checks a result, so how failures are
        ' handled depends entirely on My_EXECUTE.
        My_EXECUTE(myCon, mySql, WSREC.DBDir)
        Return True
    End Function

End Class
