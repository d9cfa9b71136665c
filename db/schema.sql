-- belteMex schema: applied to the main database and to every treatment database.
-- *_template tables are the monthly families: TableExist/TableCreate make jy202612 etc. from them
-- (ji from jy_template, hch from ch_template). TableCreate reads this file: one statement per table, no ";" in comments.

CREATE TABLE IF NOT EXISTS detaillist (
  dl_auto BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  dl_saup VARCHAR(2), dl_weibgu VARCHAR(1), dl_chart VARCHAR(8), dl_yuhyung VARCHAR(2), dl_jinchal VARCHAR(2),
  dl_ymd VARCHAR(8), dl_ibymd VARCHAR(8), dl_fymd VARCHAR(8), dl_lymd VARCHAR(8), dl_dataindex VARCHAR(1),
  dl_suname VARCHAR(50), dl_sex VARCHAR(1), dl_age VARCHAR(10), dl_bscode VARCHAR(9), dl_gonghyu VARCHAR(1), dl_kwamok VARCHAR(2),
  dl_drgcode VARCHAR(20), dl_jongbl VARCHAR(1), dl_saupkiho VARCHAR(20), dl_saupmyung VARCHAR(100), dl_gongsang VARCHAR(1), dl_ilsu INT,
  dl_chongkumak DOUBLE, dl_chungkumak DOUBLE, dl_bonkumak DOUBLE, dl_bigupkumak DOUBLE, dl_jangkumak DOUBLE, dl_jiwonkumak DOUBLE,
  dl_pregkumak DOUBLE, dl_pregbigup DOUBLE, dl_daebulkumak DOUBLE, dl_sangkumak DOUBLE, dl_all100 DOUBLE, dl_chong DOUBLE,
  dl_bchung DOUBLE, dl_achong DOUBLE, dl_bchong DOUBLE, dl_drugmargin DOUBLE, dl_schong DOUBLE, dl_bbonkumak DOUBLE,
  dl_bobonkumak DOUBLE, dl_sbonkumak DOUBLE, dl_pchongkumak DOUBLE, dl_pchungkumak DOUBLE, dl_pbonkumak DOUBLE, dl_pbchungkumak DOUBLE,
  dl_duty VARCHAR(20), dl_vcode VARCHAR(20), dl_guadianname VARCHAR(50), dl_guadianrelation VARCHAR(50), dl_chamgo VARCHAR(255),
  dl_pymd VARCHAR(8), dl_dc VARCHAR(1), dl_inuser VARCHAR(20), dl_upuser VARCHAR(20), dl_dcuser VARCHAR(20),
  dl_indate VARCHAR(14), dl_update VARCHAR(14), dl_dcdate VARCHAR(14),
  dl_etc1 VARCHAR(100), dl_etc2 VARCHAR(100), dl_etc3 VARCHAR(100), dl_etc4 VARCHAR(100), dl_etc5 VARCHAR(100),
  KEY (dl_saup, dl_weibgu, dl_chart, dl_yuhyung, dl_jinchal, dl_fymd, dl_lymd, dl_dataindex), KEY (dl_ymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS detailcodelist (
  dcl_dlauto BIGINT NOT NULL, dcl_seq INT NOT NULL,
  dcl_yscode VARCHAR(20), dcl_ycode VARCHAR(20), dcl_ysmyung VARCHAR(200), dcl_yakgu VARCHAR(20), dcl_hcode VARCHAR(2), dcl_mcode VARCHAR(2),
  dcl_gasan VARCHAR(1), dcl_ysgu VARCHAR(20), dcl_gu VARCHAR(1), dcl_wecode VARCHAR(2), dcl_ilto DOUBLE, dcl_haesu INT, dcl_chongto INT,
  dcl_htoyak DOUBLE, dcl_danga DOUBLE, dcl_kumak DOUBLE, dcl_mdanga DOUBLE, dcl_cdanga DOUBLE, dcl_drugmargin DOUBLE, dcl_addcode VARCHAR(20),
  dcl_bonkumak DOUBLE, dcl_chungkumak DOUBLE, dcl_allkumak DOUBLE, dcl_selectkumak DOUBLE, dcl_bigupkumak DOUBLE,
  dcl_fymd VARCHAR(8), dcl_lymd VARCHAR(8), dcl_dpgubun VARCHAR(2), dcl_dpcode VARCHAR(20), dcl_dpyoyangkiho VARCHAR(20),
  dcl_ohcode VARCHAR(2), dcl_omcode VARCHAR(2), dcl_saup VARCHAR(2), dcl_hanbang VARCHAR(1),
  PRIMARY KEY (dcl_dlauto, dcl_seq)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS detailitemlist (
  dil_dlauto BIGINT NOT NULL PRIMARY KEY,
  dil_gjin DOUBLE, dil_gjinchung DOUBLE, dil_gjinall DOUBLE, dil_bjin DOUBLE, dil_s_jin DOUBLE,
  dil_gib1 DOUBLE, dil_gib1chung DOUBLE, dil_gib1all DOUBLE, dil_bib1 DOUBLE, dil_s_ib1 DOUBLE,
  dil_gib2 DOUBLE, dil_gib2chung DOUBLE, dil_gib2all DOUBLE, dil_bib2 DOUBLE, dil_s_ib2 DOUBLE,
  dil_gib DOUBLE, dil_gibchung DOUBLE, dil_giball DOUBLE, dil_bib DOUBLE, dil_s_ib DOUBLE,
  dil_gdiet DOUBLE, dil_gdietchung DOUBLE, dil_gdietall DOUBLE, dil_bdiet DOUBLE, dil_s_diet DOUBLE,
  dil_gtoyak1 DOUBLE, dil_gtoyak1chung DOUBLE, dil_gtoyak1all DOUBLE, dil_btoyak1 DOUBLE, dil_s_toyak1 DOUBLE,
  dil_gtoyak2 DOUBLE, dil_gtoyak2chung DOUBLE, dil_gtoyak2all DOUBLE, dil_btoyak2 DOUBLE, dil_s_toyak2 DOUBLE,
  dil_gjusa1 DOUBLE, dil_gjusa1chung DOUBLE, dil_gjusa1all DOUBLE, dil_bjusa1 DOUBLE, dil_s_jusa1 DOUBLE,
  dil_gjusa2 DOUBLE, dil_gjusa2chung DOUBLE, dil_gjusa2all DOUBLE, dil_bjusa2 DOUBLE, dil_s_jusa2 DOUBLE,
  dil_gmachi DOUBLE, dil_gmachichung DOUBLE, dil_gmachiall DOUBLE, dil_bmachi DOUBLE, dil_s_machi DOUBLE,
  dil_gsusul DOUBLE, dil_gsusulchung DOUBLE, dil_gsusulall DOUBLE, dil_bsusul DOUBLE, dil_s_susul DOUBLE,
  dil_glab DOUBLE, dil_glabchung DOUBLE, dil_glaball DOUBLE, dil_blab DOUBLE, dil_s_lab DOUBLE,
  dil_gxray DOUBLE, dil_gxraychung DOUBLE, dil_gxrayall DOUBLE, dil_bxray DOUBLE, dil_s_xray DOUBLE,
  dil_gxraychiryo DOUBLE, dil_gxraychiryochung DOUBLE, dil_gxraychiryoall DOUBLE, dil_bxraychiryo DOUBLE, dil_s_xraychiryo DOUBLE,
  dil_gjaeryo DOUBLE, dil_gjaeryochung DOUBLE, dil_gjaeryoall DOUBLE, dil_bjaeryo DOUBLE, dil_s_jaeryo DOUBLE,
  dil_gihak DOUBLE, dil_gihakchung DOUBLE, dil_gihakall DOUBLE, dil_bihak DOUBLE, dil_s_ihak DOUBLE,
  dil_gjong DOUBLE, dil_gjongchung DOUBLE, dil_gjongall DOUBLE, dil_bjong DOUBLE, dil_s_jong DOUBLE,
  dil_gblood DOUBLE, dil_gbloodchung DOUBLE, dil_gbloodall DOUBLE, dil_bblood DOUBLE, dil_s_blood DOUBLE,
  dil_gct DOUBLE, dil_gctchung DOUBLE, dil_gctall DOUBLE, dil_bct DOUBLE, dil_s_ct DOUBLE,
  dil_gmri DOUBLE, dil_gmrichung DOUBLE, dil_gmriall DOUBLE, dil_bmri DOUBLE, dil_s_mri DOUBLE,
  dil_gpet DOUBLE, dil_gpetchung DOUBLE, dil_gpetall DOUBLE, dil_bpet DOUBLE, dil_s_pet DOUBLE,
  dil_gsono DOUBLE, dil_gsonochung DOUBLE, dil_gsonoall DOUBLE, dil_bsono DOUBLE, dil_s_sono DOUBLE,
  dil_gbo DOUBLE, dil_gbochung DOUBLE, dil_gboall DOUBLE, dil_bbo DOUBLE, dil_s_bo DOUBLE,
  dil_gkita DOUBLE, dil_gkitachung DOUBLE, dil_gkitaall DOUBLE, dil_bkita DOUBLE, dil_s_kita DOUBLE,
  dil_gldrg DOUBLE, dil_gldrgchung DOUBLE, dil_gldrgall DOUBLE, dil_bldrg DOUBLE, dil_s_ldrg DOUBLE,
  dil_ghansisul DOUBLE, dil_ghansisulchung DOUBLE, dil_ghansisulall DOUBLE, dil_bhansisul DOUBLE, dil_s_hansisul DOUBLE,
  dil_ghanmulri DOUBLE, dil_ghanmulrichung DOUBLE, dil_ghanmulriall DOUBLE, dil_bhanmulri DOUBLE, dil_s_hanmulri DOUBLE,
  dil_ghanchupyak DOUBLE, dil_ghanchupyakchung DOUBLE, dil_ghanchupyakall DOUBLE, dil_bhanchupyak DOUBLE, dil_s_hanchupyak DOUBLE,
  dil_gbelow DOUBLE, dil_gbelowchung DOUBLE, dil_gbelowall DOUBLE, dil_bbelow DOUBLE, dil_s_below DOUBLE,
  dil_gnp DOUBLE, dil_gnpchung DOUBLE, dil_gnpall DOUBLE, dil_bnp DOUBLE, dil_s_np DOUBLE,
  dil_gldrgchong DOUBLE, dil_gldrgchongchung DOUBLE, dil_gldrgchongall DOUBLE, dil_bldrgchong DOUBLE, dil_s_ldrgchong DOUBLE,
  dil_gwdrg DOUBLE, dil_gwdrgchung DOUBLE, dil_gwdrgall DOUBLE, dil_bwdrg DOUBLE, dil_s_wdrg DOUBLE,
  dil_gdrg DOUBLE, dil_gdrgchung DOUBLE, dil_gdrgall DOUBLE, dil_bdrg DOUBLE, dil_s_drg DOUBLE,
  dil_gchong DOUBLE, dil_gchongchung DOUBLE, dil_gchongall DOUBLE, dil_bchong DOUBLE, dil_s_chong DOUBLE,
  dil_bonindex VARCHAR(20), dil_ilsu INT,
  dil_schong DOUBLE, dil_chongkumak DOUBLE, dil_bonkumak DOUBLE, dil_chungkumak DOUBLE, dil_bigupkumak DOUBLE, dil_jangkumak DOUBLE, dil_jiwonkumak DOUBLE, dil_allkumak DOUBLE,
  dil_allchongkumak DOUBLE, dil_achongkumak DOUBLE, dil_bchongkumak DOUBLE, dil_bchungkumak DOUBLE, dil_pregkumak DOUBLE, dil_pregbigup DOUBLE, dil_daebulkumak DOUBLE, dil_sangkumak DOUBLE,
  dil_drugmargin DOUBLE, dil_bbonkumak DOUBLE, dil_pchongkumak DOUBLE, dil_pchungkumak DOUBLE, dil_pbonkumak DOUBLE, dil_pbchungkumak DOUBLE
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS detaildiseaselist (
  ddl_dlauto BIGINT NOT NULL, ddl_seq INT NOT NULL,
  ddl_skcode VARCHAR(20), ddl_skmyung VARCHAR(200), ddl_part VARCHAR(20), ddl_kwamok VARCHAR(2), ddl_symd VARCHAR(8),
  ddl_result VARCHAR(20), ddl_sanghae VARCHAR(20), ddl_specialcode VARCHAR(20), ddl_dockind VARCHAR(20), ddl_docmeonheo VARCHAR(20),
  PRIMARY KEY (ddl_dlauto, ddl_seq)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS sjreqlist (
  srl_auto BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  srl_number VARCHAR(12), srl_saup VARCHAR(2), srl_weibgu VARCHAR(1), srl_chart VARCHAR(8), srl_yuhyung VARCHAR(2), srl_jongbl VARCHAR(1),
  srl_symd VARCHAR(8), srl_eymd VARCHAR(8), srl_gubun VARCHAR(1), srl_suname VARCHAR(50), srl_birthday VARCHAR(8), srl_sex VARCHAR(1),
  srl_sjyuhyung VARCHAR(1), srl_kwamok VARCHAR(2), srl_dc VARCHAR(1), srl_inuser VARCHAR(20), srl_dcuser VARCHAR(20),
  srl_indate VARCHAR(14), srl_dcdate VARCHAR(14),
  srl_etc1 VARCHAR(100), srl_etc2 VARCHAR(100), srl_etc3 VARCHAR(100), srl_etc4 VARCHAR(100), srl_etc5 VARCHAR(100),
  KEY (srl_saup, srl_number)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS sjreqcodelist (
  srcl_srlauto BIGINT NOT NULL, srcl_seq INT NOT NULL,
  srcl_hmcode VARCHAR(4), srcl_yscode VARCHAR(20), srcl_ycode VARCHAR(20), srcl_ysname VARCHAR(200), srcl_symd VARCHAR(8), srcl_eymd VARCHAR(8),
  srcl_gu VARCHAR(1), srcl_danga DOUBLE, srcl_ilto DOUBLE, srcl_haesu INT, srcl_chongto INT,
  srcl_kumak DOUBLE, srcl_bonkumak DOUBLE, srcl_chungkumak DOUBLE, srcl_allkumak DOUBLE, srcl_bigupkumak DOUBLE, srcl_bontotal DOUBLE,
  srcl_hanbang VARCHAR(1), srcl_dc VARCHAR(1), srcl_inuser VARCHAR(20), srcl_dcuser VARCHAR(20), srcl_indate VARCHAR(14), srcl_dcdate VARCHAR(14),
  srcl_etc1 VARCHAR(100), srcl_etc2 VARCHAR(100), srcl_etc3 VARCHAR(100), srcl_etc4 VARCHAR(100), srcl_etc5 VARCHAR(100),
  PRIMARY KEY (srcl_srlauto, srcl_seq)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS civilasslist (
  cal_site VARCHAR(10) NOT NULL, cal_ymd VARCHAR(8), cal_form VARCHAR(2) NOT NULL, cal_number VARCHAR(19) NOT NULL,
  cal_saup VARCHAR(2), cal_weibgu VARCHAR(1), cal_chart VARCHAR(8), cal_yuhyung VARCHAR(2), cal_jinchal VARCHAR(2),
  cal_symd VARCHAR(8), cal_eymd VARCHAR(8), cal_pages INT, cal_page INT, cal_suname VARCHAR(50), cal_inuser VARCHAR(20),
  cal_indate VARCHAR(14), cal_etc1 VARCHAR(100), cal_etc2 VARCHAR(100), cal_etc3 VARCHAR(100),
  PRIMARY KEY (cal_site, cal_form, cal_number)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS it (
  it_chart VARCHAR(8) NOT NULL, it_ibymd VARCHAR(8) NOT NULL, it_fymd VARCHAR(8), it_teymd VARCHAR(8), it_etc17 VARCHAR(8),
  it_tedaegi VARCHAR(1), it_gubun VARCHAR(1), it_suname VARCHAR(50), it_sex VARCHAR(1), it_birthday VARCHAR(8), it_jinchal VARCHAR(2),
  it_chojae VARCHAR(10), it_bscode VARCHAR(9), it_incert VARCHAR(20), it_upcert VARCHAR(20), it_sangkumak DOUBLE, it_sanggubun VARCHAR(10),
  PRIMARY KEY (it_chart, it_ibymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS ich (
  ch_auto BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, ch_itauto BIGINT NOT NULL DEFAULT 0,
  ch_chart VARCHAR(8), ch_ibymd VARCHAR(8), ch_saup VARCHAR(2), ch_yuhyung VARCHAR(2),
  ch_startymd VARCHAR(8) NOT NULL DEFAULT '', ch_endymd VARCHAR(8) NOT NULL DEFAULT '',
  ch_jabo VARCHAR(1), ch_kwamok VARCHAR(2), ch_etc2 VARCHAR(1), ch_etc5 VARCHAR(20), ch_etc7 VARCHAR(20), ch_gubun VARCHAR(10),
  KEY (ch_chart, ch_ibymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS jsd (
  jsd_ymd VARCHAR(8), jsd_gubun VARCHAR(1), jsd_chart VARCHAR(8), jsd_chk VARCHAR(2), jsd_etc1 VARCHAR(1),
  KEY (jsd_ymd, jsd_gubun, jsd_chart)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS bh (
  bh_chart VARCHAR(8), bh_yuhyung VARCHAR(2), bh_chymd VARCHAR(8), KEY (bh_chart)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS ys (
  ys_code VARCHAR(20) NOT NULL PRIMARY KEY, ys_etc2 VARCHAR(1)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS jk (
  jk_code VARCHAR(20) NOT NULL, jk_ymd VARCHAR(8) NOT NULL, jk_ycode VARCHAR(20), PRIMARY KEY (jk_code, jk_ymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS trustlist (
  tl_auto BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  tl_ymd VARCHAR(8), tl_saup VARCHAR(2), tl_chart VARCHAR(8), tl_yuhyung VARCHAR(2), tl_jinchal VARCHAR(2), tl_dc VARCHAR(1)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS trusttreatment (
  tt_auto BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, tt_tlauto BIGINT, tt_ymd VARCHAR(8), tt_yscode VARCHAR(20),
  tt_dup INT NOT NULL DEFAULT 0, tt_gu VARCHAR(1), tt_danga DOUBLE NOT NULL DEFAULT 0, tt_ilto DOUBLE NOT NULL DEFAULT 0,
  tt_haesu INT NOT NULL DEFAULT 0, tt_htoyak DOUBLE NOT NULL DEFAULT 0, tt_chongto INT NOT NULL DEFAULT 0,
  tt_hcode VARCHAR(2), tt_mcode VARCHAR(2), tt_dc VARCHAR(1), tt_dcdate VARCHAR(14), tt_dcuser VARCHAR(20),
  KEY (tt_tlauto), KEY (tt_ymd, tt_yscode)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS md (
  md_jyauto BIGINT, md_chart VARCHAR(8), md_ymd VARCHAR(8), md_yscode VARCHAR(20), md_ilto DOUBLE, md_haesu INT,
  md_dc VARCHAR(1), md_saup VARCHAR(2), KEY (md_jyauto)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS hmd (
  md_jyauto BIGINT, md_chart VARCHAR(8), md_ymd VARCHAR(8), md_yscode VARCHAR(20), md_ilto DOUBLE, md_haesu INT,
  md_dc VARCHAR(1), md_saup VARCHAR(2), KEY (md_jyauto)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS ptlist (
  pl_chauto BIGINT, pl_ymd VARCHAR(8), pl_dc VARCHAR(1), pl_chart VARCHAR(8), pl_name VARCHAR(100), pl_user VARCHAR(20),
  KEY (pl_chauto), KEY (pl_chart, pl_ymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS ptprogress (
  pp_chauto BIGINT, pp_ymd VARCHAR(8), pp_dc VARCHAR(1), pp_dcdate VARCHAR(14), pp_dcuser VARCHAR(20), pp_memo VARCHAR(255), KEY (pp_chauto)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS breport (
  bre_jrauto BIGINT, bre_jyauto BIGINT, bre_ymd VARCHAR(8), bre_dc VARCHAR(1), bre_chart VARCHAR(8), bre_name VARCHAR(100),
  bre_report TEXT, bre_doctor VARCHAR(20), KEY (bre_jrauto, bre_jyauto), KEY (bre_chart, bre_ymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS fd (
  fd_jyauto BIGINT, fd_chart VARCHAR(8), fd_ymd VARCHAR(8), fd_saup VARCHAR(2), fd_kind VARCHAR(10), fd_name VARCHAR(100),
  KEY (fd_jyauto), KEY (fd_chart, fd_ymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS xraylist (
  xl_chart VARCHAR(8), xl_ymd VARCHAR(8), xl_name VARCHAR(100), xl_result VARCHAR(255), KEY (xl_chart, xl_ymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS wardns (
  ns_chart VARCHAR(8), ns_ymd VARCHAR(8), ns_time VARCHAR(4), ns_memo VARCHAR(255), ns_user VARCHAR(20), KEY (ns_chart, ns_ymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS wardvital (
  vt_chart VARCHAR(8), vt_ymd VARCHAR(8), vt_time VARCHAR(4), vt_bp VARCHAR(10), vt_pulse VARCHAR(10), vt_temp VARCHAR(10),
  vt_resp VARCHAR(10), KEY (vt_chart, vt_ymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS wardntp (
  ntp_chart VARCHAR(8), ntp_ymd VARCHAR(8), ntp_time VARCHAR(4), ntp_memo VARCHAR(255), ntp_user VARCHAR(20), KEY (ntp_chart, ntp_ymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS wardntpr (
  ntpr_chart VARCHAR(8), ntpr_ymd VARCHAR(8), ntpr_time VARCHAR(4), ntpr_memo VARCHAR(255), ntpr_user VARCHAR(20),
  KEY (ntpr_chart, ntpr_ymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS wardacting (
  wa_chart VARCHAR(8), wa_ymd VARCHAR(8), wa_saup VARCHAR(2), wa_time VARCHAR(4), wa_name VARCHAR(100), wa_user VARCHAR(20),
  KEY (wa_chart, wa_ymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS bloodout (
  bo_jrauto BIGINT, bo_jyauto BIGINT, bo_key VARCHAR(40), bo_dc VARCHAR(1), KEY (bo_jrauto, bo_jyauto)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS yscolor (
  yc_jinchal VARCHAR(2) NOT NULL, yc_code VARCHAR(20) NOT NULL DEFAULT '', yc_color VARCHAR(6) NOT NULL DEFAULT '',
  PRIMARY KEY (yc_jinchal, yc_code)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS hyscolor (
  yc_jinchal VARCHAR(2) NOT NULL, yc_code VARCHAR(20) NOT NULL DEFAULT '', yc_color VARCHAR(6) NOT NULL DEFAULT '',
  PRIMARY KEY (yc_jinchal, yc_code)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS jyreduce (
  jyr_auto BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, jyr_jrauto BIGINT, jyr_jyauto BIGINT, jyr_ymd VARCHAR(8),
  jyr_ilto DOUBLE, jyr_haesu INT, jyr_yongbup VARCHAR(100), jyr_oilto DOUBLE, jyr_ohaesu INT, jyr_oyongbup VARCHAR(100),
  jyr_user VARCHAR(20), jyr_date VARCHAR(14), UNIQUE KEY (jyr_jrauto, jyr_jyauto)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS jy_template (
  jy_auto BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, jy_jrauto BIGINT, jy_saup VARCHAR(2), jy_weibgu VARCHAR(1), jy_chart VARCHAR(8),
  jy_yuhyung VARCHAR(2), jy_jinchal VARCHAR(2), jy_yscode VARCHAR(20), jy_ymd VARCHAR(8), jy_dc VARCHAR(1), jy_dd VARCHAR(2), jy_dup INT,
  jy_hcode VARCHAR(2), jy_mcode VARCHAR(2), jy_bcode VARCHAR(2), jy_jcode VARCHAR(20), jy_send VARCHAR(1), jy_gschk VARCHAR(1),
  jy_hanbang VARCHAR(1), jy_etc18 VARCHAR(1), jy_gu VARCHAR(1), jy_wecode VARCHAR(2), jy_ilto DOUBLE, jy_haesu INT, jy_chongto INT,
  jy_yongbup VARCHAR(100), jy_ogu VARCHAR(1), jy_oilto DOUBLE, jy_ohaesu INT, jy_oyongbup VARCHAR(100), jy_ochamgo VARCHAR(255),
  jy_upuser VARCHAR(20), jy_docuser VARCHAR(20), jy_dcdate VARCHAR(14), jy_dcuser VARCHAR(20),
  jy_ycode VARCHAR(20), jy_myung VARCHAR(200), jy_danga DOUBLE, jy_htoyak DOUBLE,
  KEY (jy_jrauto), KEY (jy_saup, jy_chart, jy_ymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS sy_template (
  sy_jyauto BIGINT, sy_deletetime VARCHAR(14), sy_deleteuser VARCHAR(20), KEY (sy_jyauto)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS jr_template (
  jr_auto BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, jr_etc3 VARCHAR(1), jr_etc4 VARCHAR(1), jr_ymd VARCHAR(8), jr_kwamok VARCHAR(2),
  jr_jycnt INT, jr_dcpickup VARCHAR(14),
  jr_weibgu VARCHAR(1), jr_chart VARCHAR(8), jr_yuhyung VARCHAR(2), jr_jinchal VARCHAR(2), jr_dc VARCHAR(1)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS ch_template (
  ch_auto BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, ch_jrauto BIGINT, ch_jyauto BIGINT, ch_gubun VARCHAR(2), ch_ymd VARCHAR(8),
  ch_saup VARCHAR(2), ch_weibgu VARCHAR(1), ch_chart VARCHAR(8), ch_yuhyung VARCHAR(2), ch_jinchal VARCHAR(2), ch_yscode VARCHAR(20),
  ch_dc VARCHAR(1), ch_chk VARCHAR(1), ch_sutakchk VARCHAR(1), ch_submyung VARCHAR(100), ch_outage INT, ch_yongbup VARCHAR(100),
  ch_ilto DOUBLE, ch_haesu INT, ch_chongto INT, KEY (ch_jrauto), KEY (ch_jyauto)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS la_template (
  la_jyauto BIGINT, la_key VARCHAR(40), la_dc VARCHAR(1), la_name VARCHAR(100), la_result VARCHAR(100), la_unit VARCHAR(20),
  KEY (la_jyauto)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS doctor (
  doctor_saup VARCHAR(2), doctor_jinchal VARCHAR(2), doctor_name VARCHAR(50), doctor_kwamok VARCHAR(2), doctor_meonheo VARCHAR(20),
  doctor_symd VARCHAR(8) NOT NULL DEFAULT '', doctor_eymd VARCHAR(8) NOT NULL DEFAULT '', KEY (doctor_jinchal)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS wj (
  wj_chart VARCHAR(8) NOT NULL PRIMARY KEY, wj_suname VARCHAR(50), wj_jumin VARCHAR(13), wj_birthday VARCHAR(8), wj_sex VARCHAR(1),
  wj_jongbl VARCHAR(1), wj_saupkiho VARCHAR(20)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS disease (
  ds_chart VARCHAR(8), ds_code VARCHAR(20), ds_myung VARCHAR(200), ds_part VARCHAR(20), ds_kwamok VARCHAR(2),
  ds_symd VARCHAR(8) NOT NULL DEFAULT '', ds_eymd VARCHAR(8) NOT NULL DEFAULT '', ds_result VARCHAR(20), ds_sanghae VARCHAR(20),
  ds_specialcode VARCHAR(20), ds_dockind VARCHAR(20), ds_docmeonheo VARCHAR(20), ds_dc VARCHAR(1), KEY (ds_chart)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS codemyung (
  cm_kind VARCHAR(20) NOT NULL, cm_code VARCHAR(10) NOT NULL, cm_name VARCHAR(100), PRIMARY KEY (cm_kind, cm_code)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS saupkiho (
  sk_kiho VARCHAR(20) NOT NULL PRIMARY KEY, sk_name VARCHAR(100)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS bsh (
  bsh_chart VARCHAR(8), bsh_ibymd VARCHAR(8), bsh_ymd VARCHAR(8), bsh_bscode VARCHAR(9), KEY (bsh_chart, bsh_ibymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS dd (
  dd_saup VARCHAR(2), dd_weibgu VARCHAR(1), dd_chart VARCHAR(8), dd_yuhyung VARCHAR(2), dd_jinchal VARCHAR(2), dd_ymd VARCHAR(8),
  dd_gubun VARCHAR(1), dd_code VARCHAR(20), dd_seq INT, dd_gupyeo VARCHAR(1), dd_yewe VARCHAR(2), dd_ilto DOUBLE, dd_haesu INT,
  dd_chongto INT, dd_yongbup VARCHAR(100), KEY (dd_saup, dd_weibgu, dd_chart, dd_ymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS hdd (
  dd_saup VARCHAR(2), dd_weibgu VARCHAR(1), dd_chart VARCHAR(8), dd_yuhyung VARCHAR(2), dd_jinchal VARCHAR(2), dd_ymd VARCHAR(8),
  dd_gubun VARCHAR(1), dd_code VARCHAR(20), dd_seq INT, dd_gupyeo VARCHAR(1), dd_yewe VARCHAR(2), dd_ilto DOUBLE, dd_haesu INT,
  dd_chongto INT, dd_yongbup VARCHAR(100), KEY (dd_saup, dd_weibgu, dd_chart, dd_ymd)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS loginlog (
  ll_auto BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, ll_id VARCHAR(20), ll_name VARCHAR(50), ll_program VARCHAR(100),
  ll_indate VARCHAR(14), ll_outdate VARCHAR(14)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS programlog (
  prg_auto BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, prg_kind VARCHAR(20), prg_userid VARCHAR(20), prg_username VARCHAR(50),
  prg_title VARCHAR(100), prg_chart VARCHAR(8), prg_notes TEXT, prg_date VARCHAR(14)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS userauth (
  ua_id VARCHAR(20) NOT NULL, ua_program VARCHAR(100) NOT NULL, ua_level INT, PRIMARY KEY (ua_id, ua_program)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS clientsetup (
  cs_pc VARCHAR(50) NOT NULL, cs_section VARCHAR(10) NOT NULL, cs_item VARCHAR(10) NOT NULL, cs_value VARCHAR(255),
  PRIMARY KEY (cs_pc, cs_section, cs_item)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS sealimage (
  si_saup VARCHAR(2) NOT NULL PRIMARY KEY, si_image LONGBLOB
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS baselist (
  bl_group VARCHAR(100) NOT NULL, bl_item VARCHAR(100) NOT NULL, PRIMARY KEY (bl_group, bl_item)
) DEFAULT CHARSET=utf8mb4;

-- host settings (example/): su_saup '' = WSREC fields, '01'..'99' = WKSREC(n) fields, 'USER' = login users (su_name id, su_value name)
CREATE TABLE IF NOT EXISTS setup (
  su_saup VARCHAR(4) NOT NULL DEFAULT '', su_name VARCHAR(50) NOT NULL, su_value VARCHAR(255), PRIMARY KEY (su_saup, su_name)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS dcoutage (
  do_auto BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, do_chtable VARCHAR(10), do_chauto BIGINT, do_kind VARCHAR(10),
  do_ilto DOUBLE, do_haesu INT, do_chongto INT, do_oilto DOUBLE, do_ohaesu INT, do_ochongto INT, do_user VARCHAR(20), do_date VARCHAR(14)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS nimsreport (
  nr_jyauto BIGINT, nr_ymd VARCHAR(8), KEY (nr_jyauto)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS chunalist (
  cl_jrauto BIGINT, cl_jyauto BIGINT, cl_ymd VARCHAR(8), cl_submit VARCHAR(1), KEY (cl_jrauto, cl_jyauto)
) DEFAULT CHARSET=utf8mb4;
