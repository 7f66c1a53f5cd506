-- Hospital RL reports: the report-form master (LapRL), the monthly inpatient service figures (LapRL1)
-- and the figures of each form per period (LaporanRL, which runs the procedures the master names).

CREATE TABLE IF NOT EXISTS rs_master_rpt_rl (
    kdlaporan text PRIMARY KEY, nomor text, nmlaporan text, kdtyperl text, relatedfield text,
    nmprocedure text, spgenerate text DEFAULT 'sprs_laporanrl_generate',
    spproses text DEFAULT 'sprs_laporanrl_proses', spposting text DEFAULT 'sprs_laporanrl_posting');

CREATE TABLE IF NOT EXISTS rs_rptrlpelayananri (
    bulan text, tahun text, nomor text, kdrptrl text, awal integer, masuk integer, keluarhdp integer,
    keluarmatik48 integer, keluarmatil48 integer, lamarawat integer, kelasutama integer, kelas1 integer,
    kelas2 integer, kelas3 integer, nonkelas integer, PRIMARY KEY (bulan, tahun, kdrptrl));

CREATE TABLE IF NOT EXISTS rs_laporanrl (
    bulan text, bulan2 text, tahun text, kdrptrl text, kdlaporan text, nilai jsonb DEFAULT '{}',
    proses boolean DEFAULT false, posting boolean DEFAULT false, PRIMARY KEY (bulan, bulan2, tahun, kdlaporan));

-- One master line for each form that LaporanRL.Update tells apart, naming the procedure that saves it.
INSERT INTO rs_master_rpt_rl (kdlaporan, nomor, nmlaporan, kdtyperl, nmprocedure)
SELECT f, '1', 'RL ' || f, f, 'sprs_laporanrl_simpan_' || CASE WHEN f IN ('002','006','008','009A','009B','009C','009D','010','013','016','018') THEN 'value' ELSE left(f, 3) END
FROM unnest(ARRAY['001','002','003','004','005','006','007','008','009A','009B','009C','009D','010','011A','011B','011C',
    '012A','012B','013','014','015','016','017','018','019','020A','020B','020C','020D','021','022','023','024']) f
ON CONFLICT DO NOTHING;

-- LapRL
CREATE OR REPLACE FUNCTION sprs_rs_master_rpt_rl_insert(snomor text = NULL, skdlaporan text = NULL, snmlaporan text = NULL, skdtyperl text = NULL, srelatedfield text = NULL)
RETURNS void LANGUAGE sql AS $$
    INSERT INTO rs_master_rpt_rl (nomor, kdlaporan, nmlaporan, kdtyperl, relatedfield) VALUES (snomor, skdlaporan, snmlaporan, skdtyperl, srelatedfield) $$;
CREATE OR REPLACE FUNCTION sprs_rs_master_rpt_rl_update(snomor text = NULL, skdlaporan text = NULL, snmlaporan text = NULL, skdtyperl text = NULL, srelatedfield text = NULL)
RETURNS void LANGUAGE sql AS $$
    UPDATE rs_master_rpt_rl SET nomor = snomor, nmlaporan = snmlaporan, kdtyperl = skdtyperl, relatedfield = srelatedfield WHERE kdlaporan = skdlaporan $$;
CREATE OR REPLACE FUNCTION sprs_rs_master_rpt_rl_delete(skdlaporan text = NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM rs_master_rpt_rl WHERE kdlaporan = skdlaporan $$;
CREATE OR REPLACE FUNCTION sprs_rs_master_rpt_rl_bytype(skdtyperl text = NULL)
RETURNS SETOF rs_master_rpt_rl LANGUAGE sql AS $$ SELECT * FROM rs_master_rpt_rl WHERE kdtyperl = skdtyperl ORDER BY nomor, kdlaporan $$;

-- LapRL1
CREATE OR REPLACE FUNCTION sprs_rptrlpelayananri_insert(spri_bulan text = NULL, spri_tahun text = NULL, spri_nomor text = NULL, spri_kdrptrl text = NULL,
    spri_awal integer = NULL, spri_masuk integer = NULL, spri_keluarhdp integer = NULL, spri_keluarmatik48 integer = NULL, spri_keluarmatil48 integer = NULL,
    spri_lamarawat integer = NULL, spri_kelasutama integer = NULL, spri_kelas1 integer = NULL, spri_kelas2 integer = NULL, spri_kelas3 integer = NULL, spri_nonkelas integer = NULL)
RETURNS void LANGUAGE sql AS $$
    INSERT INTO rs_rptrlpelayananri VALUES (spri_bulan, spri_tahun, spri_nomor, spri_kdrptrl, spri_awal, spri_masuk, spri_keluarhdp, spri_keluarmatik48,
        spri_keluarmatil48, spri_lamarawat, spri_kelasutama, spri_kelas1, spri_kelas2, spri_kelas3, spri_nonkelas) $$;
CREATE OR REPLACE FUNCTION rs_rptrlpelayananri_update(spri_bulan text = NULL, spri_tahun text = NULL, spri_nomor text = NULL, spri_kdrptrl text = NULL,
    spri_awal integer = NULL, spri_masuk integer = NULL, spri_keluarhdp integer = NULL, spri_keluarmatik48 integer = NULL, spri_keluarmatil48 integer = NULL,
    spri_lamarawat integer = NULL, spri_kelasutama integer = NULL, spri_kelas1 integer = NULL, spri_kelas2 integer = NULL, spri_kelas3 integer = NULL, spri_nonkelas integer = NULL)
RETURNS void LANGUAGE sql AS $$
    UPDATE rs_rptrlpelayananri SET nomor = spri_nomor, awal = spri_awal, masuk = spri_masuk, keluarhdp = spri_keluarhdp, keluarmatik48 = spri_keluarmatik48,
        keluarmatil48 = spri_keluarmatil48, lamarawat = spri_lamarawat, kelasutama = spri_kelasutama, kelas1 = spri_kelas1, kelas2 = spri_kelas2,
        kelas3 = spri_kelas3, nonkelas = spri_nonkelas
    WHERE bulan = spri_bulan AND tahun = spri_tahun AND kdrptrl = spri_kdrptrl $$;
CREATE OR REPLACE FUNCTION rs_rptrlpelayananri_delete(spri_bulan text = NULL, spri_tahun text = NULL, spri_kdrptrl text = NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM rs_rptrlpelayananri WHERE bulan = spri_bulan AND tahun = spri_tahun AND kdrptrl = spri_kdrptrl $$;
CREATE OR REPLACE FUNCTION sprs_rptrlpelayananri_selectall(bulan text = NULL, syear text = NULL)
RETURNS SETOF rs_rptrlpelayananri LANGUAGE sql AS $$
    SELECT * FROM rs_rptrlpelayananri r WHERE r.bulan = $1 AND r.tahun = $2 ORDER BY r.nomor $$;
-- The month's figures with the name of their master line.
CREATE OR REPLACE FUNCTION sprs_rptrlpalayananri_selectallbymonth(bulan text = NULL, syear text = NULL)
RETURNS TABLE (nomor text, kdrptrl text, nmlaporan text, awal integer, masuk integer, keluarhdp integer, keluarmatik48 integer, keluarmatil48 integer,
    lamarawat integer, kelasutama integer, kelas1 integer, kelas2 integer, kelas3 integer, nonkelas integer) LANGUAGE sql AS $$
    SELECT r.nomor, r.kdrptrl, m.nmlaporan, r.awal, r.masuk, r.keluarhdp, r.keluarmatik48, r.keluarmatil48, r.lamarawat, r.kelasutama, r.kelas1,
        r.kelas2, r.kelas3, r.nonkelas
    FROM rs_rptrlpelayananri r LEFT JOIN rs_master_rpt_rl m ON m.kdlaporan = r.kdrptrl WHERE r.bulan = $1 AND r.tahun = $2 ORDER BY r.nomor $$;
-- The master lines whose codes have figures in the month.
CREATE OR REPLACE FUNCTION sprs_rptmasterrl_selectbykode(bulan text = NULL, syear text = NULL)
RETURNS SETOF rs_master_rpt_rl LANGUAGE sql AS $$
    SELECT m.* FROM rs_master_rpt_rl m WHERE m.kdlaporan IN (SELECT r.kdrptrl FROM rs_rptrlpelayananri r WHERE r.bulan = $1 AND r.tahun = $2) ORDER BY m.nomor $$;

-- LaporanRL: generate, process and post a form's period; one save procedure per form (group of forms with the same figures).
CREATE OR REPLACE FUNCTION sprs_laporanrl_generate(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdrptrl text = NULL)
RETURNS void LANGUAGE sql AS $$
    INSERT INTO rs_laporanrl (bulan, bulan2, tahun, kdrptrl, kdlaporan)
    SELECT $1, $2, $3, $4, m.kdlaporan FROM rs_master_rpt_rl m WHERE m.kdtyperl = $4 ON CONFLICT DO NOTHING $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_proses(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdrptrl text = NULL, kdlaporan text = NULL)
RETURNS void LANGUAGE sql AS $$
    UPDATE rs_laporanrl l SET proses = true WHERE l.bulan = $1 AND l.bulan2 = $2 AND l.tahun = $3 AND l.kdrptrl = $4 AND l.kdlaporan = $5 $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_posting(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdrptrl text = NULL, posting boolean = NULL)
RETURNS void LANGUAGE sql AS $$
    UPDATE rs_laporanrl l SET posting = $5 WHERE l.bulan = $1 AND l.bulan2 = $2 AND l.tahun = $3 AND l.kdrptrl = $4 $$;
CREATE OR REPLACE FUNCTION rl_simpan(p_bulan text, p_bulan2 text, p_tahun text, p_kdlaporan text, p_nilai jsonb)
RETURNS void LANGUAGE sql AS $$
    UPDATE rs_laporanrl SET nilai = p_nilai WHERE bulan = p_bulan AND bulan2 = p_bulan2 AND tahun = p_tahun AND kdlaporan = p_kdlaporan $$;

CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_001(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL,
    awaltri numeric = NULL, masuk numeric = NULL, keluarhdp numeric = NULL, keluarmatik48 numeric = NULL, keluarmatil48 numeric = NULL, jmllamadirawat numeric = NULL,
    akhirtri numeric = NULL, jmlhariperawatan numeric = NULL, kelasutama numeric = NULL, kelas1 numeric = NULL, kelas2 numeric = NULL, kelas3 numeric = NULL, nonkelas numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('awaltri', awaltri, 'masuk', masuk, 'keluarhdp', keluarhdp,
    'keluarmatik48', keluarmatik48, 'keluarmatil48', keluarmatil48, 'jmllamadirawat', jmllamadirawat, 'akhirtri', akhirtri, 'jmlhariperawatan', jmlhariperawatan,
    'kelasutama', kelasutama, 'kelas1', kelas1, 'kelas2', kelas2, 'kelas3', kelas3, 'nonkelas', nonkelas)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_value(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL, value numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('value', value)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_003(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL, baru numeric = NULL, ulang numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('baru', baru, 'ulang', ulang)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_004(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL, beratbayil numeric = NULL,
    beratbayik numeric = NULL, rujukanjml numeric = NULL, rujukanmati numeric = NULL, nonrujukanjml numeric = NULL, nonrujukanmati numeric = NULL, dirujukkeatas numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('beratbayil', beratbayil, 'beratbayik', beratbayik, 'rujukanjml', rujukanjml,
    'rujukanmati', rujukanmati, 'nonrujukanjml', nonrujukanjml, 'nonrujukanmati', nonrujukanmati, 'dirujukkeatas', dirujukkeatas)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_005(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL, khususkb numeric = NULL,
    khususud numeric = NULL, besarkb numeric = NULL, besarud numeric = NULL, sedangkb numeric = NULL, sedangud numeric = NULL, kecilkb numeric = NULL, kecilud numeric = NULL,
    poliklinik numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('khususkb', khususkb, 'khususud', khususud, 'besarkb', besarkb, 'besarud', besarud,
    'sedangkb', sedangkb, 'sedangud', sedangud, 'kecilkb', kecilkb, 'kecilud', kecilud, 'poliklinik', poliklinik)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_007(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL, rujukan numeric = NULL,
    nonrujukan numeric = NULL, rawat numeric = NULL, rujuk numeric = NULL, pulang numeric = NULL, matisblmrawat numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('rujukan', rujukan, 'nonrujukan', nonrujukan, 'rawat', rawat, 'rujuk', rujuk,
    'pulang', pulang, 'matisblmrawat', matisblmrawat)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_011(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL, sederhana numeric = NULL,
    sedang numeric = NULL, canggih numeric = NULL, skrining numeric = NULL, konfirmasi numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('sederhana', sederhana, 'sedang', sedang, 'canggih', canggih,
    'skrining', skrining, 'konfirmasi', konfirmasi)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_012(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL, stokobat numeric = NULL,
    stokformularium numeric = NULL, rj numeric = NULL, ugd numeric = NULL, ri numeric = NULL, totallayanr numeric = NULL, jmlobat numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('stokobat', stokobat, 'stokformularium', stokformularium, 'rj', rj, 'ugd', ugd,
    'ri', ri, 'totallayanr', totallayanr, 'jmlobat', jmlobat)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_014(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL, nonrujukan numeric = NULL,
    rujukanri numeric = NULL, rujukanrj numeric = NULL, kunjunganulang numeric = NULL, jmlkeluhan numeric = NULL, rujukatas numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('nonrujukan', nonrujukan, 'rujukanri', rujukanri, 'rujukanrj', rujukanrj,
    'kunjunganulang', kunjunganulang, 'jmlkeluhan', jmlkeluhan, 'rujukatas', rujukatas)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_015(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL, pemasangan text = NULL,
    pemutaran numeric = NULL, ceramah numeric = NULL, demonstrasi numeric = NULL, pameran numeric = NULL, pelatihan numeric = NULL, lain numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('pemasangan', pemasangan, 'pemutaran', pemutaran, 'ceramah', ceramah,
    'demonstrasi', demonstrasi, 'pameran', pameran, 'pelatihan', pelatihan, 'lain', lain)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_017(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL, asalnegara text = NULL,
    statuspegawai text = NULL, lamadomisili numeric = NULL, jenispelayanan text = NULL, jumlah numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('asalnegara', asalnegara, 'statuspegawai', statuspegawai,
    'lamadomisili', lamadomisili, 'jenispelayanan', jenispelayanan, 'jumlah', jumlah)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_019(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL, dokterrs numeric = NULL,
    tenagakeslainrs numeric = NULL, nonkesrs numeric = NULL, dokterinstan numeric = NULL, tenagakeslaininstan numeric = NULL, nonkesinstan numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('dokterrs', dokterrs, 'tenagakeslainrs', tenagakeslainrs, 'nonkesrs', nonkesrs,
    'dokterinstan', dokterinstan, 'tenagakeslaininstan', tenagakeslaininstan, 'nonkesinstan', nonkesinstan)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_020(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL, baik numeric = NULL,
    sedang numeric = NULL, buruk numeric = NULL, turunobatp numeric = NULL, turunobatn numeric = NULL, tetap numeric = NULL, perbaikananatromik numeric = NULL,
    perbaikanvisus numeric = NULL, perbaikanp numeric = NULL, perbaikann numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('baik', baik, 'sedang', sedang, 'buruk', buruk, 'turunobatp', turunobatp,
    'turunobatn', turunobatn, 'tetap', tetap, 'perbaikananatromik', perbaikananatromik, 'perbaikanvisus', perbaikanvisus, 'perbaikanp', perbaikanp,
    'perbaikann', perbaikann)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_021(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL, kuratif numeric = NULL,
    rehabilitatif numeric = NULL, aftercare numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('kuratif', kuratif, 'rehabilitatif', rehabilitatif, 'aftercare', aftercare)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_022(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL,
    sikluspengobatan numeric = NULL, kehamilan numeric = NULL, thb numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('sikluspengobatan', sikluspengobatan, 'kehamilan', kehamilan, 'thb', thb)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_023(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL, keluarri numeric = NULL,
    lamarawatri numeric = NULL, jmlrj numeric = NULL, jmllab numeric = NULL, jmlradiologi numeric = NULL, lain numeric = NULL, seharusnya numeric = NULL, diterima numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('keluarri', keluarri, 'lamarawatri', lamarawatri, 'jmlrj', jmlrj,
    'jmllab', jmllab, 'jmlradiologi', jmlradiologi, 'lain', lain, 'seharusnya', seharusnya, 'diterima', diterima)) $$;
CREATE OR REPLACE FUNCTION sprs_laporanrl_simpan_024(bulan text = NULL, bulan2 text = NULL, tahun text = NULL, kdlaporan text = NULL, rstkali numeric = NULL,
    rstrs numeric = NULL, puskestkali numeric = NULL, puskestpuskes numeric = NULL, drahli numeric = NULL, drahliasing numeric = NULL, tpasien numeric = NULL,
    rujukbawahpuskes numeric = NULL, rujukbawahfasillain numeric = NULL, rujukbawahrslain numeric = NULL, kembalikepuskes numeric = NULL,
    kembalikefasillain numeric = NULL, kembalikers numeric = NULL, rujukataspasien numeric = NULL, rujukatassendiri numeric = NULL, rujukataskembali numeric = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT rl_simpan($1, $2, $3, $4, jsonb_build_object('rstkali', rstkali, 'rstrs', rstrs, 'puskestkali', puskestkali,
    'puskestpuskes', puskestpuskes, 'drahli', drahli, 'drahliasing', drahliasing, 'tpasien', tpasien, 'rujukbawahpuskes', rujukbawahpuskes,
    'rujukbawahfasillain', rujukbawahfasillain, 'rujukbawahrslain', rujukbawahrslain, 'kembalikepuskes', kembalikepuskes, 'kembalikefasillain', kembalikefasillain,
    'kembalikers', kembalikers, 'rujukataspasien', rujukataspasien, 'rujukatassendiri', rujukatassendiri, 'rujukataskembali', rujukataskembali)) $$;
