-- Sample data for ./start.sh: main database belte, treatment databases jinryo01, jinryo02 (business 01, 02),
-- Korean-medicine database mis01. Load with `mysql < db/sample.sql` after make_db of each.
-- Dates follow today: @t today, @m this month, @p last month (days 01..today of this month, fixed days of last month).
SET @t := DATE_FORMAT(CURDATE(), '%Y%m%d'), @m := DATE_FORMAT(CURDATE(), '%Y%m'), @p := DATE_FORMAT(CURDATE() - INTERVAL 1 MONTH, '%Y%m'),
    @pe := DATE_FORMAT(LAST_DAY(CURDATE() - INTERVAL 1 MONTH), '%Y%m%d'), @m1 := DATE_FORMAT(CURDATE(), '%Y%m01'),
    @mh := DATE_FORMAT(LEAST(CURDATE(), CURDATE() - INTERVAL DAY(CURDATE()) - 5 DAY), '%Y%m%d'), @y := DATE_FORMAT(CURDATE() - INTERVAL 1 YEAR, '%Y%m%d');

USE belte;
-- rows put in <family>_template go to the monthly tables <family>yyyyMM of last and this month
DELIMITER ;;
CREATE OR REPLACE PROCEDURE sample_month(db VARCHAR(20), fam VARCHAR(5), col VARCHAR(30))
BEGIN
  DECLARE ym VARCHAR(6);
  FOR i IN 0..1 DO
    SET ym = IF(i = 0, @p, @m);
    EXECUTE IMMEDIATE CONCAT('CREATE TABLE IF NOT EXISTS `', db, '`.', fam, ym, ' LIKE `', db, '`.', fam, '_template');
    EXECUTE IMMEDIATE CONCAT('INSERT INTO `', db, '`.', fam, ym, ' SELECT * FROM `', db, '`.', fam, '_template WHERE LEFT(', col, ', 6) = ?') USING ym;
  END FOR;
  EXECUTE IMMEDIATE CONCAT('DELETE FROM `', db, '`.', fam, '_template');
END;;
DELIMITER ;

INSERT INTO setup (su_saup, su_name, su_value) VALUES
 ('', 'JinryoDir', 'jinryo'), ('', 'MisDir', 'mis'), ('', 'HanbangYn', 'Y'), ('', 'HanLocalYn', 'N'),
 ('', 'Setup153', 'Y'), ('', 'Setup169', 'Y'), ('', 'Setup170', '1'), ('', 'Setup204', 'N'), ('', 'Setup22', 'N'), ('', 'SanjaeYn', 'Y'),
 ('01', 'SangHo', '예시병원'), ('01', 'TelNo', '02-123-4567'), ('01', 'SaupNo', '123-45-67890'), ('01', 'Daepyo', '김대표'), ('01', 'kSetup11', 'N'),
 ('02', 'SangHo', '예시정형외과'), ('02', 'TelNo', '02-765-4321'), ('02', 'SaupNo', '234-56-78901'), ('02', 'Daepyo', '박대표'), ('02', 'kSetup11', 'N'),
 ('USER', 'admin', '김원무'), ('USER', 'guest', '손님');
INSERT INTO userauth (ua_id, ua_program, ua_level) VALUES ('admin', '진료내역출력', 1), ('admin', '의무기록출력', 1);
INSERT INTO baselist (bl_group, bl_item) VALUES ('공통항목', '프로그램권한체크'), ('진료비세부내역서직인출력', '사용');
INSERT INTO sealimage (si_saup, si_image) VALUES
 ('01', 0x89504E470D0A1A0A0000000D49484452000000010000000108000000003A7E9B550000000A49444154789C63F80F0001010100B138F6140000000049454E44AE426082),
 ('02', 0x89504E470D0A1A0A0000000D49484452000000010000000108000000003A7E9B550000000A49444154789C63F80F0001010100B138F6140000000049454E44AE426082);
INSERT INTO codemyung (cm_kind, cm_code, cm_name) VALUES ('종별', '1', '본인'), ('종별', '2', '가족'), ('초재진', '1', '초진'), ('초재진', '2', '재진'),
 ('유형', '01', '건강보험'), ('유형', '07', '자동차보험'), ('공상', '0', '해당없음');
INSERT INTO saupkiho (sk_kiho, sk_name) VALUES ('S0001', '(주)예시상사');
INSERT INTO doctor (doctor_saup, doctor_jinchal, doctor_name, doctor_kwamok, doctor_meonheo, doctor_symd, doctor_eymd) VALUES ('01', '01', '김내과', '01', 'LIC-10101', '20000101', ''), ('01', '02', '이외과', '04', 'LIC-10202', '20000101', ''),
 ('01', '04', '최한의', '80', 'HAN-10404', '20000101', ''), ('02', '03', '박정형', '05', 'LIC-20303', '20000101', '');
INSERT INTO wj (wj_chart, wj_suname, wj_jumin, wj_birthday, wj_sex, wj_jongbl, wj_saupkiho) VALUES ('00000001', '홍길동', '8001011234567', '19800101', '1', '1', 'S0001'), ('00000002', '김한방', '9505052234567', '19950505', '2', '1', ''),
 ('00000003', '박퇴원', '6203031234567', '19620303', '1', '2', ''), ('00000004', '이외래', '0107074234567', '20010707', '2', '1', '');
INSERT INTO bh (bh_chart, bh_yuhyung, bh_chymd) VALUES ('00000001', '01', @y), ('00000002', '01', @y), ('00000003', '01', @y), ('00000004', '07', @y), ('00000004', '01', CONCAT(@p, '05'));
-- 홍길동: admitted last month, discharge planned today (tab 0), insurance periods split at the month (tab 2);
-- 박퇴원 (business 02): discharged today (tab 1); 김한방: Korean-medicine admission this month (tab 2)
INSERT INTO it (it_chart, it_ibymd, it_fymd, it_teymd, it_etc17, it_tedaegi, it_gubun, it_suname, it_sex, it_birthday, it_jinchal, it_chojae, it_bscode, it_incert, it_upcert, it_sangkumak, it_sanggubun) VALUES
 ('00000001', CONCAT(@p, '10'), CONCAT(@p, '10'), '', @t, '2', '2', '홍길동', '1', '19800101', '01', '1', '001030101', 'admin', '', 0, ''),
 ('00000003', CONCAT(@p, '20'), CONCAT(@p, '20'), @t, @t, '3', '2', '박퇴원', '1', '19620303', '03', '1', '002050202', 'admin', 'admin', 0, ''),
 ('00000002', @m1, @m1, '', '', '', '1', '김한방', '2', '19950505', '04', '1', '001070101', '', '', 0, '');
INSERT INTO ich (ch_itauto, ch_chart, ch_ibymd, ch_saup, ch_yuhyung, ch_startymd, ch_endymd, ch_jabo, ch_kwamok, ch_etc2, ch_etc5, ch_etc7, ch_gubun) VALUES
 (1, '00000001', CONCAT(@p, '10'), '01', '01', CONCAT(@p, '10'), @pe, '0', '01', '1', '', '', '1'),
 (1, '00000001', CONCAT(@p, '10'), '01', '01', @m1, '', '0', '01', '1', '', '', '1'),
 (2, '00000003', CONCAT(@p, '20'), '02', '01', CONCAT(@p, '20'), '', '0', '05', '2', '', '', '1'),
 (3, '00000002', @m1, '01', '01', @m1, '', '0', '80', '1', '', '', '1');
INSERT INTO jsd (jsd_ymd, jsd_gubun, jsd_chart, jsd_chk, jsd_etc1) VALUES (@t, '2', '00000001', '0', '0'), (@t, '2', '00000003', '1', '1');
INSERT INTO disease (ds_chart, ds_code, ds_myung, ds_part, ds_kwamok, ds_symd, ds_eymd, ds_result, ds_sanghae, ds_specialcode, ds_dockind, ds_docmeonheo, ds_dc) VALUES
 ('00000001', 'J18', '폐렴', '1', '01', CONCAT(@p, '10'), '', '', '', '', '1', 'LIC-10101', '0'),
 ('00000001', 'K29', '위염', '2', '01', CONCAT(@p, '12'), '', '', '', '', '1', 'LIC-10101', '0'),
 ('00000003', 'S82', '아래다리의 골절', '1', '05', CONCAT(@p, '20'), '', '', 'W01', '', '1', 'LIC-20303', '0'),
 ('00000002', 'M54', '등통증', '1', '80', @m1, '', '', '', '', '1', 'HAN-10404', '0'),
 ('00000004', 'J06', '급성 상기도감염', '1', '01', CONCAT(@p, '05'), '', '', '', '', '1', 'LIC-10101', '0');
INSERT INTO ys (ys_code, ys_etc2) VALUES ('IB1', ''), ('LABA', ''), ('XRE', ''), ('MED1', '1'), ('INJD', ''), ('PT1', ''), ('ALL3', ''),
 ('BI1', ''), ('BI2', ''), ('OPB', ''), ('FREE8', ''), ('AA157', ''), ('AA254', ''), ('JOJE', ''), ('LAB1', ''), ('INJ1', ''),
 ('OP1', ''), ('XR1', ''), ('HIB', ''), ('ACU', ''), ('HPT', ''), ('HMED', '');
INSERT INTO jk (jk_code, jk_ymd, jk_ycode) SELECT ys_code, '20000101', CONCAT('K', ys_code) FROM ys;
INSERT INTO yscolor (yc_jinchal, yc_code, yc_color) VALUES ('00', 'BI1', 'C0FFC0'), ('00', 'BI2', 'C0FFC0'), ('00', 'ALL3', 'FFE0C0');
INSERT INTO hyscolor (yc_jinchal, yc_code, yc_color) VALUES ('00', 'ACU', 'C0E0FF');
-- result tabs of 홍길동: PT, lab (la yyyyMM: chart at 6, date at 21 of la_key), x-ray, reading, ward records, meals
INSERT INTO ptlist (pl_chauto, pl_ymd, pl_dc, pl_chart, pl_name, pl_user) VALUES (1, CONCAT(@p, '15'), '0', '00000001', '온열치료', '정치료'), (2, @mh, '0', '00000001', '간섭전류치료', '정치료');
INSERT INTO ptprogress (pp_chauto, pp_ymd, pp_dc, pp_memo) VALUES (1, CONCAT(@p, '15'), '0', '통증 감소'), (2, @mh, '0', '가동범위 호전');
INSERT INTO la_template (la_jyauto, la_key, la_dc, la_name, la_result, la_unit) VALUES
 (0, CONCAT('L0101', '00000001', '0000001', CONCAT(@p, '11')), '0', 'WBC', '11.2', '10^3/uL'),
 (0, CONCAT('L0101', '00000001', '0000002', @mh), '0', 'CRP', '0.8', 'mg/dL');
CALL sample_month('belte', 'la', 'MID(la_key, 21, 6)');
INSERT INTO xraylist (xl_chart, xl_ymd, xl_name, xl_result) VALUES ('00000001', CONCAT(@p, '12'), '흉부 X-ray PA', '우하엽 침윤');
INSERT INTO breport (bre_jrauto, bre_jyauto, bre_ymd, bre_dc, bre_chart, bre_name, bre_report, bre_doctor) VALUES
 (0, 0, CONCAT(@p, '12'), '0', '00000001', '흉부 X-ray PA', '우하엽 폐렴 소견', '김내과');
INSERT INTO wardns (ns_chart, ns_ymd, ns_time, ns_memo, ns_user) VALUES ('00000001', CONCAT(@p, '10'), '1400', '입원, 활력징후 측정', '간호사1');
INSERT INTO wardvital (vt_chart, vt_ymd, vt_time, vt_bp, vt_pulse, vt_temp, vt_resp) VALUES ('00000001', CONCAT(@p, '10'), '1400', '130/80', '88', '38.2', '20'), ('00000001', @mh, '0900', '120/70', '72', '36.6', '18');
INSERT INTO wardntp (ntp_chart, ntp_ymd, ntp_time, ntp_memo, ntp_user) VALUES ('00000001', CONCAT(@p, '11'), '1000', '경구 섭취 양호', '영양사1');
INSERT INTO wardntpr (ntpr_chart, ntpr_ymd, ntpr_time, ntpr_memo, ntpr_user) VALUES ('00000001', CONCAT(@p, '11'), '1000', '일반식 유지', '영양사1');
INSERT INTO wardacting (wa_chart, wa_ymd, wa_saup, wa_time, wa_name, wa_user) VALUES ('00000001', CONCAT(@p, '15'), '01', '1000', '주사 투여', '간호사1');
INSERT INTO fd (fd_jyauto, fd_chart, fd_ymd, fd_saup, fd_kind, fd_name) VALUES (0, '00000001', CONCAT(@p, '10'), '01', '석식', '일반식'), (0, '00000001', @m1, '01', '조식', '죽');
-- statements saved today (tab 3): 이외래's first visit (outpatient) and 홍길동's last-month period (inpatient)
INSERT INTO detaillist (dl_auto, dl_saup, dl_weibgu, dl_chart, dl_yuhyung, dl_jinchal, dl_ymd, dl_ibymd, dl_fymd, dl_lymd, dl_dataindex, dl_suname, dl_sex,
  dl_age, dl_bscode, dl_kwamok, dl_jongbl, dl_saupkiho, dl_ilsu, dl_chongkumak, dl_chungkumak, dl_bonkumak, dl_bigupkumak, dl_chong, dl_schong, dl_sbonkumak,
  dl_guadianname, dl_guadianrelation, dl_pymd, dl_dc, dl_inuser, dl_indate, dl_etc1) VALUES
 (1, '01', '2', '00000004', '01', '01', @t, '', CONCAT(@p, '05'), CONCAT(@p, '05'), '0', '이외래', '2', '25', '', '01', '1', '', 1,
  20672, 14471, 6201, 20000, 40672, 40672, 26201, '이외래', '본인', @t, '0', 'admin', CONCAT(@t, '090000'), 'LIC-10101'),
 (2, '01', '1', '00000001', '01', '01', @t, CONCAT(@p, '10'), CONCAT(@p, '10'), @pe, '0', '홍길동', '1', '46', '001030101', '01', '1', 'S0001', 1,
  33333, 26666, 6667, 30000, 63333, 63333, 36667, '홍길동', '본인', @t, '0', 'admin', CONCAT(@t, '093000'), 'LIC-10101');
INSERT INTO detailcodelist (dcl_dlauto, dcl_seq, dcl_yscode, dcl_ycode, dcl_ysmyung, dcl_hcode, dcl_mcode, dcl_gu, dcl_ilto, dcl_haesu, dcl_chongto, dcl_danga,
  dcl_kumak, dcl_bonkumak, dcl_chungkumak, dcl_allkumak, dcl_selectkumak, dcl_bigupkumak, dcl_fymd, dcl_lymd, dcl_ohcode, dcl_omcode, dcl_saup, dcl_hanbang) VALUES
 (1, 1, 'AA157', 'KAA157', '초진진찰료', '01', '01', '', 1, 0, 1, 16970, 16970, 5091, 11879, 0, 0, 0, CONCAT(@p, '05'), CONCAT(@p, '05'), '01', '01', '01', ''),
 (1, 2, 'JOJE', 'KJOJE', '조제료', '03', '01', '', 1, 0, 3, 1234, 3702, 1110, 2592, 0, 0, 0, CONCAT(@p, '05'), CONCAT(@p, '05'), '03', '01', '01', ''),
 (1, 3, 'BI2', 'KBI2', '비급여 2', '18', '01', '2', 1, 0, 1, 20000, 20000, 0, 0, 0, 0, 20000, CONCAT(@p, '05'), CONCAT(@p, '05'), '18', '01', '01', ''),
 (2, 1, 'IB1', 'KIB1', '입원료', '02', '01', '', 1, 0, 1, 33333, 33333, 6667, 26666, 0, 0, 0, CONCAT(@p, '10'), CONCAT(@p, '10'), '02', '01', '01', ''),
 (2, 2, 'BI1', 'KBI1', '비급여 1', '18', '01', '1', 1, 0, 1, 30000, 30000, 0, 0, 0, 0, 30000, CONCAT(@p, '25'), CONCAT(@p, '25'), '18', '01', '01', '');
INSERT INTO detailitemlist (dil_dlauto, dil_gjin, dil_gjinchung, dil_gtoyak1, dil_gtoyak1chung, dil_gib, dil_gibchung, dil_bkita, dil_gchong, dil_gchongchung,
  dil_bchong, dil_ilsu, dil_chongkumak, dil_bonkumak, dil_chungkumak, dil_bigupkumak) VALUES
 (1, 5091, 11879, 1110, 2592, 0, 0, 20000, 6201, 14471, 20000, 1, 20672, 6201, 14471, 20000),
 (2, 0, 0, 0, 0, 6667, 26666, 30000, 6667, 26666, 30000, 1, 33333, 6667, 26666, 30000);
INSERT INTO detaildiseaselist (ddl_dlauto, ddl_seq, ddl_skcode, ddl_skmyung, ddl_part, ddl_kwamok, ddl_symd, ddl_dockind, ddl_docmeonheo) VALUES
 (1, 1, 'J06', '급성 상기도감염', '1', '01', CONCAT(@p, '05'), '1', 'LIC-10101'), (2, 1, 'J18', '폐렴', '1', '01', CONCAT(@p, '10'), '1', 'LIC-10101');

-- treatment lines (jy): jy_jrauto 0 = inpatient line, else the outpatient visit (jr)
USE jinryo01;
INSERT INTO jr_template (jr_auto, jr_weibgu, jr_chart, jr_yuhyung, jr_jinchal, jr_ymd, jr_kwamok, jr_dc, jr_jycnt) VALUES
 (1, '2', '00000004', '01', '01', CONCAT(@p, '05'), '01', '0', 3), (2, '2', '00000004', '01', '01', CONCAT(@p, '15'), '01', '0', 2),
 (3, '2', '00000004', '01', '01', @mh, '01', '0', 3), (4, '2', '00000004', '01', '01', @mh, '01', '1', 0);
CALL belte.sample_month('jinryo01', 'jr', 'jr_ymd');
INSERT INTO jy_template (jy_jrauto, jy_saup, jy_weibgu, jy_chart, jy_yuhyung, jy_jinchal, jy_ymd, jy_dc, jy_dup, jy_yscode, jy_ycode, jy_myung, jy_hcode, jy_mcode, jy_gu, jy_danga, jy_ilto, jy_haesu, jy_chongto, jy_htoyak) VALUES
 (0, '01', '1', '00000001', '01', '01', CONCAT(@p, '10'), '0', 0, 'IB1', 'KIB1', '입원료', '02', '01', '', 33333, 1, 0, 1, 0),
 (0, '01', '1', '00000001', '01', '01', CONCAT(@p, '11'), '0', 0, 'LABA', 'KLABA', '선별급여 검사 A', '09', '01', 'A', 10001, 1, 0, 1, 0),
 (0, '01', '1', '00000001', '01', '01', CONCAT(@p, '12'), '0', 0, 'XRE', 'KXRE', '흉부 방사선', '10', '01', 'E', 3333, 1, 0, 1, 0),
 (0, '01', '1', '00000001', '01', '01', CONCAT(@p, '12'), '0', 0, 'MED1', 'KMED1', '내복약', '03', '02', '0', 1234, 3, 0, 3, 0),
 (0, '01', '1', '00000001', '01', '01', CONCAT(@p, '15'), '0', 0, 'INJD', 'KINJD', '주사 행위 D', '04', '01', 'D', 5555, 1, 0, 2, 0),
 (0, '01', '1', '00000001', '01', '01', CONCAT(@p, '15'), '0', 0, 'PT1', 'KPT1', '온열치료', '06', '01', '', 1500, 1, 0, 1, 0),
 (0, '01', '1', '00000001', '01', '01', CONCAT(@p, '20'), '0', 0, 'ALL3', 'KALL3', '100/100 항목', '17', '01', '3', 20000, 1, 0, 1, 0),
 (0, '01', '1', '00000001', '01', '01', CONCAT(@p, '25'), '0', 0, 'BI1', 'KBI1', '비급여 1', '18', '01', '1', 30000, 1, 0, 1, 0),
 (0, '01', '1', '00000001', '01', '01', @m1, '0', 0, 'IB1', 'KIB1', '입원료', '02', '01', '', 33333, 1, 0, 1, 0),
 (0, '01', '1', '00000001', '01', '01', @mh, '0', 0, 'OPB', 'KOPB', '선별급여 처치 B', '08', '01', 'B', 7777, 1, 0, 1, 0),
 (0, '01', '1', '00000001', '01', '01', @mh, '0', 0, 'FREE8', 'KFREE8', '무료 8', '09', '01', '8', 8000, 1, 0, 1, 0),
 (0, '01', '1', '00000001', '01', '01', @t, '0', 0, 'BI2', 'KBI2', '비급여 2', '18', '01', '2', 45000, 0.5, 2, 3, 0),
 (0, '01', '1', '00000001', '01', '01', @t, '1', 0, 'IB1', 'KIB1', '입원료 (취소)', '02', '01', '', 33333, 1, 0, 1, 0),
 (1, '01', '2', '00000004', '01', '01', CONCAT(@p, '05'), '0', 0, 'AA157', 'KAA157', '초진진찰료', '01', '01', '', 16970, 1, 0, 1, 0),
 (1, '01', '2', '00000004', '01', '01', CONCAT(@p, '05'), '0', 0, 'JOJE', 'KJOJE', '조제료', '03', '01', '', 1234, 1, 0, 3, 0),
 (1, '01', '2', '00000004', '01', '01', CONCAT(@p, '05'), '0', 0, 'BI2', 'KBI2', '비급여 2', '18', '01', '2', 20000, 1, 0, 1, 0),
 (2, '01', '2', '00000004', '01', '01', CONCAT(@p, '15'), '0', 0, 'AA254', 'KAA254', '재진진찰료', '01', '01', '', 12000, 1, 0, 1, 0),
 (2, '01', '2', '00000004', '01', '01', CONCAT(@p, '15'), '0', 0, 'LAB1', 'KLAB1', '일반혈액검사', '09', '01', '', 3000, 1, 0, 1, 0),
 (3, '01', '2', '00000004', '01', '01', @mh, '0', 0, 'AA254', 'KAA254', '재진진찰료', '01', '01', '', 12000, 1, 0, 1, 0),
 (3, '01', '2', '00000004', '01', '01', @mh, '0', 0, 'INJ1', 'KINJ1', '근육주사', '04', '01', '', 2500, 1, 0, 1, 0),
 (3, '01', '2', '00000004', '01', '01', @mh, '0', 0, 'FREE8', 'KFREE8', '무료 8', '09', '01', '8', 8000, 1, 0, 1, 0),
 (4, '01', '2', '00000004', '01', '01', @mh, '0', 0, 'AA254', 'KAA254', '재진진찰료', '01', '01', '', 12000, 1, 0, 1, 0);
CALL belte.sample_month('jinryo01', 'jy', 'jy_ymd');

USE jinryo02;
INSERT INTO jy_template (jy_jrauto, jy_saup, jy_weibgu, jy_chart, jy_yuhyung, jy_jinchal, jy_ymd, jy_dc, jy_dup, jy_yscode, jy_ycode, jy_myung, jy_hcode, jy_mcode, jy_gu, jy_danga, jy_ilto, jy_haesu, jy_chongto, jy_htoyak) VALUES
 (0, '02', '1', '00000003', '01', '03', CONCAT(@p, '20'), '0', 0, 'IB1', 'KIB1', '입원료', '02', '01', '', 33333, 1, 0, 1, 0),
 (0, '02', '1', '00000003', '01', '03', CONCAT(@p, '21'), '0', 0, 'OP1', 'KOP1', '골절 정복술', '08', '01', '', 150000, 1, 0, 1, 0),
 (0, '02', '1', '00000003', '01', '03', CONCAT(@p, '22'), '0', 0, 'XR1', 'KXR1', '하지 방사선', '10', '01', '', 9000, 1, 0, 1, 0),
 (0, '02', '1', '00000003', '01', '03', @m1, '0', 0, 'IB1', 'KIB1', '입원료', '02', '01', '', 33333, 1, 0, 1, 0),
 (0, '02', '1', '00000003', '01', '03', @mh, '0', 0, 'BI1', 'KBI1', '비급여 1', '18', '01', '1', 30000, 1, 0, 1, 0);
CALL belte.sample_month('jinryo02', 'jy', 'jy_ymd');

USE mis01;
INSERT INTO jy_template (jy_jrauto, jy_saup, jy_weibgu, jy_chart, jy_yuhyung, jy_jinchal, jy_ymd, jy_dc, jy_dup, jy_yscode, jy_ycode, jy_myung, jy_hcode, jy_mcode, jy_gu, jy_danga, jy_ilto, jy_haesu, jy_chongto, jy_htoyak, jy_hanbang) VALUES
 (0, '01', '1', '00000002', '01', '04', @m1, '0', 0, 'HIB', 'KHIB', '한방 입원료', '02', '01', '', 25000, 1, 0, 1, 0, 'Y'),
 (0, '01', '1', '00000002', '01', '04', @mh, '0', 0, 'ACU', 'KACU', '침술', '04', '01', '', 3456, 1, 0, 1, 0, 'Y'),
 (0, '01', '1', '00000002', '01', '04', @mh, '0', 0, 'HPT', 'KHPT', '한방 물리', '06', '01', '', 2345, 1, 0, 1, 0, 'Y'),
 (0, '01', '1', '00000002', '01', '04', @t, '0', 0, 'HMED', 'KHMED', '한약제제', '03', '02', '', 789, 1, 0, 3, 0, 'Y');
CALL belte.sample_month('mis01', 'jy', 'jy_ymd');

DROP PROCEDURE belte.sample_month;
