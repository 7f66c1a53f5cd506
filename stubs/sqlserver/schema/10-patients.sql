-- Stand-in schema (PostgreSQL) of the patients and medical-records area, for the SQL Server stand-in: the tables and
-- procedures of Pasien, RekamMedis, TrackingMR, BerkasRM, AnalisaRM, AnalisaBerkasRMHd, datars, Sensus, InterfaceToLIS,
-- FieldReport and saveerror, written from their callers. Re-runnable; tables that other areas create too get their
-- columns through ADD COLUMN IF NOT EXISTS.

SET client_min_messages = warning;

-- T-SQL in RekamMedis's text: LEN, and bit compared with 0/1
CREATE OR REPLACE FUNCTION len(s text) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT length(rtrim(s))';
CREATE OR REPLACE FUNCTION tsql_booleq(a boolean, b integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT a = (b <> 0)';
DO $$ BEGIN CREATE OPERATOR = (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = tsql_booleq);
EXCEPTION WHEN duplicate_function THEN NULL; END $$;

-- table(s), key (used only when the table is new), further columns (lb_test, with nmtest, comes from 50-tariffs.sql)
DO $$ DECLARE r record; t text; BEGIN
  FOR r IN SELECT * FROM (VALUES
    ('pasien', 'norm varchar(15) PRIMARY KEY', '
      title text, nama text, marga text, kdseks text, tmplahir text, tgllahir timestamp, umurtahun integer,
      umurbulan integer, umurhari integer, jalan text, gang text, rt text, rw text, notelepon text, nohp text,
      kota text, kdpos text, kdpropinsi text, kdagama text, kdstkawin text, kdpendidikan text, kdpekerjaan text,
      kdwarganegara text, alergi text, catatan text, noktpsim text, nopasport text, tglexpired timestamp,
      aktif boolean, nomember text, blacklist boolean, usrupdate text, member boolean, namakantor text,
      kantoralamat1 text, kantoralamat2 text, kantorkota text, kantornotelp text, bloodtype text, email text,
      pasien boolean, statfilerj boolean, kdinstansi text, kdrakstatusrj text, kdsuku text, kunjunganrjke integer,
      namaayah text, namaibu text, nofoto text, tglakhirkunjunganrj timestamp, statfileri boolean, kdrakstatusri text,
      photo text'),
    ('rj_reg', 'noreg varchar(15) PRIMARY KEY', 'norm text, tglregistrasi timestamp, jamreg text, kdinstansi text, batal boolean'),
    ('rd_reg', 'noreg varchar(15) PRIMARY KEY', 'norm text, tgldatang timestamp, jamdatang text, kddokter text,
      kdperusahaan text, batal boolean'),
    ('ri_reg', 'noreg varchar(15) PRIMARY KEY', 'norm text, tglmasuk timestamp, jammasuk text, tglkeluar timestamp,
      jamkeluar text, kdruang text, kdkelas text, kddokter text, kdsmf text, batal boolean'),
    ('mcu_reg', 'noreg varchar(15) PRIMARY KEY', 'norm text, tgltrans timestamp, jamtrans text, kddokter text,
      kdinstansi text, batal boolean'),
    ('md_reg', 'noreg varchar(15) PRIMARY KEY', 'norm text, tgltrans timestamp, jamtrans text, kdpenunjangmedis text,
      dokterluar text, kdpengirim text, nopengirim text, kdinstansi text, batal boolean'),
    ('rj_transhd', 'noreg varchar(15), nobukti varchar(15), PRIMARY KEY (noreg, nobukti)', 'kdpoli text, kddokter text'),
    ('md_hdtransaksird', 'noreg varchar(15), nobukti varchar(15), PRIMARY KEY (noreg, nobukti)', 'kdpenunjangmedis text'),
    ('rj_poliklinik', 'kdpoli text PRIMARY KEY', 'nmpoli text'),
    ('medis', 'kode text PRIMARY KEY', 'nama text, dokkdsmf text'),
    ('smf', 'kdsmf text PRIMARY KEY', 'nmsmf text'),
    ('instansi', 'kdinstansi text PRIMARY KEY', 'nminstansi text'),
    ('ruang', 'kdruang text PRIMARY KEY', 'nmruang text'),
    ('ri_kelas', 'kdkelas text PRIMARY KEY', 'nmkelas text'),
    ('md_pnjmedis', 'kdpmedis text PRIMARY KEY', 'nmpmedis text'),
    ('diagnosa', 'kddiagnosa varchar(10) PRIMARY KEY', 'nmdiagnosa text'),
    ('rs_tarifpelayanan', 'kdlayan text PRIMARY KEY', 'nmlayan text'),
    ('fm_item', 'kdbarang text PRIMARY KEY', 'nmdesc1 text, satuankc text, kadar numeric, kdsatuan text'),
    ('lg_item', 'kdbarang text PRIMARY KEY', 'nmbarang1 text, satuankc text'),
    ('stdfielddt', 'kdfield varchar(50), kduser varchar(50), PRIMARY KEY (kdfield, kduser)',
      'nmkduser text, aktif boolean, keterangan text'),
    ('ri_penjaminbayar', 'noreg varchar(15), counter numeric, PRIMARY KEY (noreg, counter)', 'kdinstansi text'),
    ('pembayaran', 'nobayar varchar(15) PRIMARY KEY', 'noreg text, tglbayar timestamp, jumlah numeric, piutang numeric'),
    ('rj_diagpasien', 'counter bigserial PRIMARY KEY', 'noreg text, nobukti text, kdjnsdiagnosa text, kddiagnosa text,
      kddokter text'),
    ('rd_diagpasien', 'counter bigserial PRIMARY KEY', 'noreg text, kdjnsdiagnosa text, kddiagnosa text, kddokter text'),
    ('ri_diagnosa', 'counter bigserial PRIMARY KEY', 'noreg text, jndiagnosa text, kddiagnosa text, kddokter text'),
    ('md_diagnosa', 'noreg varchar(15)', 'kdjnsdiagnosa text, kddiagnosa text'),
    ('lb_trnshdpnj', 'nolab text PRIMARY KEY', 'norm text, tgltrans timestamp, jamtrans text, dokterluar text,
      kdpengirim text, nopengirim text, kdinstansi text, batal boolean, posting boolean, issemua boolean,
      validasi boolean, usrupdate text'),
    ('lb_trnshd lb_trnshdugd lb_trnshdri', 'nolab text PRIMARY KEY', 'noreg text, tgldaftar timestamp, jamdaftar text,
      kddokter text, issemua boolean, validasi boolean, usrvalidasi text, posting boolean'),
    ('lb_trnsdt lb_trnsdtugd lb_trnsdtri lb_trnsdtpnj', 'nolab text', 'noreg text, kdtest text, qty numeric'),
    ('fm_hdbebas', 'noresep text PRIMARY KEY', 'norm text, tglresep timestamp, jamresep text, kdinstansi text,
      batal boolean, posting boolean'),
    ('fm_hdresep fm_hdreseprd fm_hdresepri', 'noresep text PRIMARY KEY', 'noreg text, tglresep timestamp,
      jamresep text, dokter text, tipepenjualanresep text, posting boolean'),
    ('fm_dtresep fm_dtreseprd fm_dtresepri', 'noresep text', 'kdbarang text, qtysatuan numeric, qtyresep numeric,
      hasil numeric, satobat text, jenis boolean, updater text, lupdate timestamp, tglinsert timestamp, ikutobat integer'),
    ('rj_transdt', 'noreg varchar(15)', 'nobukti text, kdlayan text, kddokter text, qtylayan numeric'),
    ('rd_dttransaksi ri_dttransaksi', 'noreg varchar(15)', 'kdlayan text, kddokter text, qty numeric'),
    ('md_dttransaksirj md_dttransaksi', 'noreg varchar(15)', 'kdlayan text, kddokter text, qty numeric,
      kdruanglayan text'),
    ('md_dttransaksird', 'noreg varchar(15)', 'nobukti text, kdlayan text, kddokter text, qty numeric'),
    ('rj_transrjalanobatdt', 'noreg varchar(15)', 'kdbarang text, qtybayar numeric, satuan text'),
    ('rj_transrjalanlogistikdt', 'noreg varchar(15)', 'kdbarang text, qtypakai numeric'),
    ('rd_dttrobat ri_dttrobat md_dttrobatrj md_dttrobatrd md_dttrobat rd_dttrlogistik ri_dttrlogistik md_dttrlogistikrj
      md_dttrlogistikrd md_dttrlogistik', 'noreg varchar(15)', 'kdbarang text, qty numeric'),
    ('medrekloghd', 'notrrmhd text PRIMARY KEY', 'status text, tglkembali timestamp, jamkembali text,
      tglkeluar timestamp, jamkeluar text, pembawa text, norm text, noreg text, kdtype text, tujuan text, petugas text'),
    ('medreklogdt', 'notrrmdt text PRIMARY KEY', 'notrrmhd text, tglmutasi timestamp, jammutasi text, norm text,
      noreg text, kdtype text, tujuan text, notes text, pembawa text, petugas text'),
    ('ri_berkas', 'kdlayan text PRIMARY KEY', 'nmlayan text, tglinsert timestamp, usrinsert text'),
    ('ri_analisarm', 'kdanalisa text, kddetil text, PRIMARY KEY (kdanalisa, kddetil)', ''),
    ('ri_hdanalisarm', 'noreg text PRIMARY KEY', 'kdanalisa text, tglterima timestamp, usrupdate text, tglupdate timestamp'),
    ('ri_dtanalisarm', 'noreg text, kddetil text, PRIMARY KEY (noreg, kddetil)', 'ada boolean, terisi boolean,
      keterangan text, usrupdate text, tglupdate timestamp'),
    ('datars', 'kdrs text PRIMARY KEY', 'nmrs text, almrs1 text, almrs2 text, almrs3 text, noteleponrs1 text,
      noteleponrs2 text, noteleponrs3 text, nofaxrs text, kdposrs text, kotars text, kdpropinsi text, website text,
      email text, sandi text, nosuratizin text, nonpwp text, tglsuratizin timestamp, izinoleh text, sifatizin text,
      yayasan text, statusrs text, jnsrs text, klsrs text, direkturrs text'),
    ('ri_sensus', 'tgl date, kdruang text, PRIMARY KEY (tgl, kdruang)', 'awal integer, masuk integer, keluar integer,
      akhir integer, manual boolean, tglproses timestamp'),
    ('stdfieldhd', 'kdfield text PRIMARY KEY', 'nmfield text, aktif boolean, keterangan text, tglcreate timestamp'),
    ('ex', 'modul text', 'ndate timestamp, keterangan text')
  ) v(tables, k, c) LOOP
    FOREACH t IN ARRAY regexp_split_to_array(trim(r.tables), '\s+') LOOP
      EXECUTE format('CREATE TABLE IF NOT EXISTS %I (%s)', t, r.k);
      IF r.c <> '' THEN
        EXECUTE format('ALTER TABLE %I ADD COLUMN IF NOT EXISTS %s', t,
          regexp_replace(trim(r.c), ',\s*', ', ADD COLUMN IF NOT EXISTS ', 'g'));
      END IF;
    END LOOP;
  END LOOP;
END $$;

-- Settings the text of RekamMedis reads: the code of the main diagnosis and of the referring-doctor kind
INSERT INTO setvar (app, kode, nama, nilai) VALUES ('RS_', 'kdjnsdiagutama', 'Jenis diagnosa utama', '01'),
  ('RS_', 'kdPDokPrak', 'Pengirim dokter praktek', '01') ON CONFLICT DO NOTHING;

-- Pasien: the whole record (InsertUpdate and Update both call this, so it inserts a new NoRM)
CREATE OR REPLACE FUNCTION sprj_pasien_update(
  norm text = NULL, title text = NULL, nama text = NULL, marga text = NULL, kdseks text = NULL, tmplahir text = NULL,
  tgllahir timestamp = NULL, umurtahun integer = NULL, umurbulan integer = NULL, umurhari integer = NULL,
  jalan text = NULL, gang text = NULL, rt text = NULL, rw text = NULL, notelepon text = NULL, nohp text = NULL,
  kota text = NULL, kdpos text = NULL, kdpropinsi text = NULL, kdagama text = NULL, kdstkawin text = NULL,
  kdpendidikan text = NULL, kdpekerjaan text = NULL, kdwarganegara text = NULL, alergi text = NULL,
  catatan text = NULL, noktpsim text = NULL, nopasport text = NULL, tglexpired timestamp = NULL, aktif boolean = NULL,
  nomember text = NULL, blacklist boolean = NULL, updater text = NULL, member boolean = NULL, namakantor text = NULL,
  kantoralamat1 text = NULL, kantoralamat2 text = NULL, kantorkota text = NULL, kantornotelp text = NULL,
  bloodtype text = NULL, email text = NULL, pasien boolean = NULL, statfilerj boolean = NULL, kdinstansi text = NULL,
  kdrakstatusrj text = NULL, kdsuku text = NULL, kunjunganrjke integer = NULL, namaayah text = NULL,
  namaibu text = NULL, nofoto text = NULL)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO pasien (norm) SELECT $1 WHERE NOT EXISTS (SELECT 1 FROM pasien WHERE norm = $1);
  UPDATE pasien SET (
    title, nama, marga, kdseks, tmplahir, tgllahir, umurtahun, umurbulan, umurhari, jalan, gang, rt, rw, notelepon,
    nohp, kota, kdpos, kdpropinsi, kdagama, kdstkawin, kdpendidikan, kdpekerjaan, kdwarganegara, alergi, catatan,
    noktpsim, nopasport, tglexpired, aktif, nomember, blacklist, usrupdate, member, namakantor, kantoralamat1,
    kantoralamat2, kantorkota, kantornotelp, bloodtype, email, pasien, statfilerj, kdinstansi, kdrakstatusrj, kdsuku,
    kunjunganrjke, namaayah, namaibu, nofoto) = (
    $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20, $21, $22, $23, $24, $25,
    $26, $27, $28, $29, $30, $31, $32, $33, $34, $35, $36, $37, $38, $39, $40, $41, $42, $43, $44, $45, $46, $47, $48,
    $49, $50) WHERE norm = $1 $$;
CREATE OR REPLACE FUNCTION sprj_pasien_delete(norm text = NULL) RETURNS void LANGUAGE sql AS
  'DELETE FROM pasien WHERE norm = $1';
CREATE OR REPLACE FUNCTION sprj_pasien_update_fromreg(norm text = NULL, nama text = NULL, marga text = NULL,
  kdseks text = NULL, tgllahir timestamp = NULL, aktif boolean = NULL, blacklist boolean = NULL, pasien boolean = NULL,
  kdinstansi text = NULL, notelepon text = NULL, namakantor text = NULL, umurtahun integer = NULL)
RETURNS void LANGUAGE sql AS $$ UPDATE pasien SET (nama, marga, kdseks, tgllahir, aktif, blacklist, pasien, kdinstansi,
  notelepon, namakantor, umurtahun) = ($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12) WHERE norm = $1 $$;
CREATE OR REPLACE FUNCTION sprj_pasien_update_fromreg2(norm text = NULL, nama text = NULL, marga text = NULL,
  kdseks text = NULL, tgllahir timestamp = NULL, aktif boolean = NULL, pasien boolean = NULL, notelepon text = NULL,
  umurtahun integer = NULL, nomember text = NULL)
RETURNS void LANGUAGE sql AS $$ UPDATE pasien SET (nama, marga, kdseks, tgllahir, aktif, pasien, notelepon, umurtahun,
  nomember) = ($2, $3, $4, $5, $6, $7, $8, $9, $10) WHERE norm = $1 $$;
CREATE OR REPLACE FUNCTION sprj_pasien_update_kdinstansi(norm text = NULL, kdinstansi text = NULL) RETURNS void
  LANGUAGE sql AS 'UPDATE pasien SET kdinstansi = $2 WHERE norm = $1';
CREATE OR REPLACE FUNCTION sprj_pasien_update_umur(norm text = NULL, umurtahun integer = NULL, umurbulan integer = NULL,
  umurhari integer = NULL) RETURNS void LANGUAGE sql AS
  'UPDATE pasien SET (umurtahun, umurbulan, umurhari) = ($2, $3, $4) WHERE norm = $1';
CREATE OR REPLACE FUNCTION sprj_pasien_update_kdinstansidanumur(norm text = NULL, kdinstansi text = NULL,
  umurtahun integer = NULL, umurbulan integer = NULL, umurhari integer = NULL) RETURNS void LANGUAGE sql AS
  'UPDATE pasien SET kdinstansi = $2 WHERE norm = $1; SELECT sprj_pasien_update_umur($1, $3, $4, $5)';
CREATE OR REPLACE FUNCTION sprj_pasien_update_member(norm text = NULL, nomember text = NULL, member boolean = NULL)
  RETURNS void LANGUAGE sql AS 'UPDATE pasien SET (nomember, member) = ($2, $3) WHERE norm = $1';
CREATE OR REPLACE FUNCTION sprj_pasien_update_blacklist(norm text = NULL, blacklist boolean = NULL) RETURNS void
  LANGUAGE sql AS 'UPDATE pasien SET blacklist = $2 WHERE norm = $1';
-- visit count only; the _Tgl form also stamps the last visit date
CREATE OR REPLACE FUNCTION sprj_pasien_update_kunjunganrj(norm text = NULL, kunjunganrjke integer = NULL,
  tglakhirkunjunganrj timestamp = NULL) RETURNS void LANGUAGE sql AS
  'UPDATE pasien SET kunjunganrjke = $2 WHERE norm = $1';
CREATE OR REPLACE FUNCTION sprj_pasien_update_kunjunganrj_tgl(norm text = NULL, kunjunganrjke integer = NULL,
  tglakhirkunjunganrj timestamp = NULL) RETURNS void LANGUAGE sql AS
  'UPDATE pasien SET (kunjunganrjke, tglakhirkunjunganrj) = ($2, $3) WHERE norm = $1';
CREATE OR REPLACE FUNCTION sprj_pasien_update_rakstatus(norm text = NULL, kdrakstatusrj text = NULL) RETURNS void
  LANGUAGE sql AS 'UPDATE pasien SET kdrakstatusrj = $2 WHERE norm = $1';
CREATE OR REPLACE FUNCTION sprj_pasien_update_statfile(norm text = NULL, statfilerj boolean = NULL) RETURNS void
  LANGUAGE sql AS 'UPDATE pasien SET statfilerj = $2 WHERE norm = $1';
CREATE OR REPLACE FUNCTION spri_pasien_update_rakstatus(norm text = NULL, kdrakstatusri text = NULL) RETURNS void
  LANGUAGE sql AS 'UPDATE pasien SET kdrakstatusri = $2 WHERE norm = $1';
CREATE OR REPLACE FUNCTION spri_pasien_update_statfile(norm text = NULL, statfileri boolean = NULL) RETURNS void
  LANGUAGE sql AS 'UPDATE pasien SET statfileri = $2 WHERE norm = $1';
CREATE OR REPLACE FUNCTION sprj_pasien_updatefornofoto(norm text = NULL, nofoto text = NULL) RETURNS void
  LANGUAGE sql AS 'UPDATE pasien SET nofoto = $2 WHERE norm = $1';
CREATE OR REPLACE FUNCTION sprs_photo_pasien_update(norm text = NULL, photo text = NULL) RETURNS void
  LANGUAGE sql AS 'UPDATE pasien SET photo = $2 WHERE norm = $1';
-- the highest record number (eight digits) so far
CREATE OR REPLACE FUNCTION sprj_pasien_selectmaxnorm() RETURNS TABLE(norm text) LANGUAGE sql AS
  $$ SELECT max(p.norm) FROM pasien p WHERE p.norm ~ '^[0-9]{8}$' $$;
-- duplicates: same name (and marga) and birth date, compared as SQL Server's case-insensitive collation does
CREATE OR REPLACE FUNCTION sprs_isnameexist(nama text = NULL, marga text = NULL, tgllahir text = NULL)
RETURNS SETOF pasien LANGUAGE sql AS $$ SELECT * FROM pasien p WHERE upper(trim(p.nama)) = upper(trim($1))
  AND upper(trim(coalesce(p.marga, ''))) = upper(trim(coalesce($2, ''))) AND p.tgllahir::date = $3::date $$;
CREATE OR REPLACE FUNCTION sprs_isnameexist2(nama text = NULL, tgllahir timestamp = NULL) RETURNS SETOF pasien
  LANGUAGE sql AS 'SELECT * FROM pasien p WHERE upper(trim(p.nama)) = upper(trim($1)) AND p.tgllahir::date = $2::date';
-- payments made on the patient's registrations; settled ones have no receivable left
CREATE OR REPLACE FUNCTION sprs_pasien_selectsudahprosespembayaran(norm text = NULL) RETURNS SETOF pembayaran
LANGUAGE sql AS $$ SELECT b.* FROM pembayaran b WHERE b.noreg IN (SELECT noreg FROM rj_reg WHERE norm = $1
  UNION SELECT noreg FROM rd_reg WHERE norm = $1 UNION SELECT noreg FROM ri_reg WHERE norm = $1) $$;
CREATE OR REPLACE FUNCTION sprs_pasien_selectsudahlunaspiutang(norm text = NULL) RETURNS SETOF pembayaran
  LANGUAGE sql AS 'SELECT * FROM sprs_pasien_selectsudahprosespembayaran($1) WHERE coalesce(piutang, 0) = 0';
CREATE OR REPLACE FUNCTION sprm_get_dynamicpasien(norm text = NULL, kdfield text = NULL) RETURNS TABLE(value text)
  LANGUAGE plpgsql AS $$ BEGIN
  RETURN QUERY EXECUTE format('SELECT %I::text FROM pasien WHERE norm = $1', kdfield) USING norm; END $$;

-- RekamMedis: a patient's visits over all services, newest first (app RJ, RD, RI, MD or MCU; empty: all)
CREATE OR REPLACE FUNCTION sprm_datakunjunganpasien(norm text = NULL, app text = NULL)
RETURNS TABLE(unit text, noreg text, tgldatang timestamp) LANGUAGE sql AS $$
  SELECT v.unit, v.noreg, v.tgl FROM (
    SELECT 'RJ' AS unit, noreg::text AS noreg, tglregistrasi AS tgl, norm, batal FROM rj_reg
    UNION ALL SELECT 'RD', noreg, tgldatang, norm, batal FROM rd_reg
    UNION ALL SELECT 'RI', noreg, tglmasuk, norm, batal FROM ri_reg
    UNION ALL SELECT 'MD', noreg, tgltrans, norm, batal FROM md_reg
    UNION ALL SELECT 'MCU', noreg, tgltrans, norm, batal FROM mcu_reg) v
  WHERE v.norm = $1 AND NOT coalesce(v.batal, false) AND coalesce($2, '') IN ('', v.unit) ORDER BY v.tgl DESC $$;
CREATE OR REPLACE FUNCTION sprs_rekammedishistory(norm text = NULL) RETURNS TABLE(unit text, noreg text,
  tgldatang timestamp) LANGUAGE sql AS 'SELECT * FROM sprm_datakunjunganpasien($1, NULL)';

-- TrackingMR: record-folder lending (header: out and return; detail: each move)
CREATE OR REPLACE FUNCTION sprsmr_inserthd(notrrmhd text = NULL, status text = NULL, tglkembali timestamp = NULL,
  jamkembali text = NULL, tglkeluar timestamp = NULL, jamkeluar text = NULL, pembawa text = NULL, norm text = NULL,
  noreg text = NULL, kdtype text = NULL, tujuan text = NULL, petugas text = NULL) RETURNS void LANGUAGE sql AS $$
  INSERT INTO medrekloghd (notrrmhd, status, tglkembali, jamkembali, tglkeluar, jamkeluar, pembawa, norm, noreg,
    kdtype, tujuan, petugas) VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12) $$;
CREATE OR REPLACE FUNCTION sprsmr_updatehd(notrrmhd text = NULL, status text = NULL, tglkembali timestamp = NULL,
  jamkembali text = NULL, tglkeluar timestamp = NULL, jamkeluar text = NULL, pembawa text = NULL) RETURNS void
  LANGUAGE sql AS $$ UPDATE medrekloghd SET (status, tglkembali, jamkembali, tglkeluar, jamkeluar, pembawa) =
  ($2, $3, $4, $5, $6, $7) WHERE notrrmhd = $1 $$;
CREATE OR REPLACE FUNCTION sprsmr_updatehdrequest(notrrmhd text = NULL, status text = NULL, tglkembali timestamp = NULL,
  jamkembali text = NULL, petugas text = NULL) RETURNS void LANGUAGE sql AS
  'UPDATE medrekloghd SET (status, tglkembali, jamkembali, petugas) = ($2, $3, $4, $5) WHERE notrrmhd = $1';
CREATE OR REPLACE FUNCTION sprsmr_insertdt(notrrmhd text = NULL, notrrmdt text = NULL, tglmutasi timestamp = NULL,
  jammutasi text = NULL, norm text = NULL, noreg text = NULL, kdtype text = NULL, tujuan text = NULL, notes text = NULL,
  pembawa text = NULL, petugas text = NULL) RETURNS void LANGUAGE sql AS $$
  INSERT INTO medreklogdt (notrrmhd, notrrmdt, tglmutasi, jammutasi, norm, noreg, kdtype, tujuan, notes, pembawa,
    petugas) VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11) $$;
-- the last number of a day (one row, NULL before the first)
CREATE OR REPLACE FUNCTION sprsmr_selecthdbytglkeluar(tglkeluar timestamp = NULL) RETURNS TABLE(notrrmhd text)
  LANGUAGE sql AS 'SELECT max(h.notrrmhd) FROM medrekloghd h WHERE h.tglkeluar::date = $1::date';
CREATE OR REPLACE FUNCTION sprsmr_selectdtbytglmutasi(tglmutasi timestamp = NULL) RETURNS TABLE(notrrmdt text)
  LANGUAGE sql AS 'SELECT max(d.notrrmdt) FROM medreklogdt d WHERE d.tglmutasi::date = $1::date';
CREATE OR REPLACE FUNCTION sprs_mr_view_pasien(norm text = NULL) RETURNS SETOF pasien LANGUAGE sql AS
  'SELECT * FROM pasien WHERE norm = $1';
-- headers with the given status, narrowed by whichever of number, registration and NoRM is given
CREATE OR REPLACE FUNCTION sprsmr_selectbystatushd(notrrmhd text = NULL, noreg text = NULL, norm text = NULL,
  status text = NULL) RETURNS SETOF medrekloghd LANGUAGE sql AS $$ SELECT * FROM medrekloghd h WHERE h.status = $4
  AND ($1 IS NULL OR h.notrrmhd = $1) AND ($2 IS NULL OR h.noreg = $2) AND ($3 IS NULL OR h.norm = $3) $$;

-- BerkasRM: the record files (also the items AnalisaRM links to an analysis)
CREATE OR REPLACE FUNCTION spri_berkas_insert(kdlayan text = NULL, nmlayan text = NULL, tglinsert timestamp = NULL,
  usrinsert text = NULL) RETURNS void LANGUAGE sql AS 'INSERT INTO ri_berkas VALUES ($1, $2, $3, $4)';
CREATE OR REPLACE FUNCTION spri_berkas_update(kdlayan text = NULL, nmlayan text = NULL) RETURNS void LANGUAGE sql AS
  'UPDATE ri_berkas SET nmlayan = $2 WHERE kdlayan = $1';
CREATE OR REPLACE FUNCTION spri_berkas_delete(kdlayan text = NULL) RETURNS void LANGUAGE sql AS
  'DELETE FROM ri_berkas WHERE kdlayan = $1';
CREATE OR REPLACE FUNCTION spri_berkas_selectall() RETURNS SETOF ri_berkas LANGUAGE sql AS
  'SELECT * FROM ri_berkas ORDER BY kdlayan';

-- AnalisaRM: the files an analysis checks
CREATE OR REPLACE FUNCTION spri_analisarm_insert(kdanalisa text = NULL, kddetil text = NULL) RETURNS void
  LANGUAGE sql AS 'INSERT INTO ri_analisarm VALUES ($1, $2)';
CREATE OR REPLACE FUNCTION spri_analisarm_deletebykdanalisarmkddetil(kdanalisa text = NULL, kddetil text = NULL)
  RETURNS void LANGUAGE sql AS 'DELETE FROM ri_analisarm WHERE kdanalisa = $1 AND kddetil = $2';
CREATE OR REPLACE FUNCTION spri_analisarm_deletebykdanalisa(kdanalisa text = NULL) RETURNS void LANGUAGE sql AS
  'DELETE FROM ri_analisarm WHERE kdanalisa = $1';
CREATE OR REPLACE FUNCTION spri_analisarm_selectbykdanalisa(kdanalisa text = NULL)
RETURNS TABLE(kdanalisa text, kddetil text, nmdetil text) LANGUAGE sql AS $$ SELECT a.kdanalisa, a.kddetil, b.nmlayan
  FROM ri_analisarm a LEFT JOIN ri_berkas b ON b.kdlayan = a.kddetil WHERE a.kdanalisa = $1 ORDER BY a.kddetil $$;
CREATE OR REPLACE FUNCTION spri_analisarm_selectnotinanalisarm(kdanalisa text = NULL)
RETURNS TABLE(kddetil text, nmdetil text) LANGUAGE sql AS $$ SELECT b.kdlayan, b.nmlayan FROM ri_berkas b
  WHERE NOT EXISTS (SELECT 1 FROM ri_analisarm a WHERE a.kdanalisa = $1 AND a.kddetil = b.kdlayan) ORDER BY b.kdlayan $$;

-- AnalisaBerkasRMHd: a registration's analysis; a detail row saved again replaces the earlier one
CREATE OR REPLACE FUNCTION spri_hdanalisarm_insert(noreg text = NULL, kdanalisa text = NULL, tglterima timestamp = NULL,
  usrupdate text = NULL) RETURNS void LANGUAGE sql AS
  'INSERT INTO ri_hdanalisarm VALUES ($1, $2, $3, $4, localtimestamp)';
CREATE OR REPLACE FUNCTION spri_hdanalisarm_update(noreg text = NULL, kdanalisa text = NULL, tglterima timestamp = NULL,
  usrupdate text = NULL) RETURNS void LANGUAGE sql AS $$ UPDATE ri_hdanalisarm SET kdanalisa = $2,
  tglterima = coalesce($3, tglterima), usrupdate = $4, tglupdate = localtimestamp WHERE noreg = $1 $$;
CREATE OR REPLACE FUNCTION spri_hdanalisarm_delete(noreg text = NULL) RETURNS void LANGUAGE sql AS
  'DELETE FROM ri_hdanalisarm WHERE noreg = $1';
CREATE OR REPLACE FUNCTION spri_hdanalisarm_selectall() RETURNS SETOF ri_hdanalisarm LANGUAGE sql AS
  'SELECT * FROM ri_hdanalisarm ORDER BY noreg';
CREATE OR REPLACE FUNCTION spri_dtanalisarm_deletebynoreg(noreg text = NULL) RETURNS void LANGUAGE sql AS
  'DELETE FROM ri_dtanalisarm WHERE noreg = $1';
CREATE OR REPLACE FUNCTION spri_dtanalisarm_insert(noreg text = NULL, kddetil text = NULL, ada boolean = NULL,
  terisi boolean = NULL, keterangan text = NULL, usrupdate text = NULL) RETURNS void LANGUAGE sql AS $$
  INSERT INTO ri_dtanalisarm VALUES ($1, $2, $3, $4, $5, $6, localtimestamp) ON CONFLICT (noreg, kddetil) DO UPDATE
  SET (ada, terisi, keterangan, usrupdate, tglupdate) = ($3, $4, $5, $6, localtimestamp) $$;

-- datars: the hospital profile
CREATE OR REPLACE FUNCTION sprs_datars_update(kdrs text = NULL, nmrs text = NULL, almrs1 text = NULL, almrs2 text = NULL,
  almrs3 text = NULL, noteleponrs1 text = NULL, noteleponrs2 text = NULL, noteleponrs3 text = NULL, nofaxrs text = NULL,
  kdposrs text = NULL, kotars text = NULL, kdpropinsi text = NULL, website text = NULL, email text = NULL,
  sandi text = NULL, nosuratizin text = NULL, nonpwp text = NULL, tglsuratizin timestamp = NULL, izinoleh text = NULL,
  sifatizin text = NULL, yayasan text = NULL, statusrs text = NULL, jnsrs text = NULL, klsrs text = NULL,
  direkturrs text = NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM datars WHERE kdrs = $1;
  INSERT INTO datars VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20,
    $21, $22, $23, $24, $25) $$;

-- Sensus: per room, the inpatients at the start of the day, admitted, discharged, and at its end
CREATE OR REPLACE FUNCTION spri_insertsensus(tgl timestamp = NULL, manual boolean = NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM ri_sensus WHERE tgl = $1::date;
  INSERT INTO ri_sensus SELECT $1::date, coalesce(r.kdruang, ''), count(*) FILTER (WHERE r.tglmasuk::date < $1::date),
    count(*) FILTER (WHERE r.tglmasuk::date = $1::date), count(*) FILTER (WHERE r.tglkeluar::date = $1::date),
    count(*) FILTER (WHERE r.tglkeluar IS NULL OR r.tglkeluar::date > $1::date), $2, localtimestamp
  FROM ri_reg r WHERE NOT coalesce(r.batal, false) AND r.tglmasuk::date <= $1::date
    AND (r.tglkeluar IS NULL OR r.tglkeluar::date >= $1::date) GROUP BY 2 $$;

-- InterfaceToLIS: a lab order (header and tests) with its patient, per service
DO $$ BEGIN CREATE TYPE lnk_labtest AS (nolab text, noreg text, norm text, nama text, kdseks text, tgllahir timestamp,
  kddokter text, nmdokter text, kdtest text, nmtest text, qty numeric);
EXCEPTION WHEN duplicate_object THEN NULL; END $$;
CREATE OR REPLACE FUNCTION lnk_labtestdetail(hd text, dt text, noreg text, norm text, dokter text, testno text)
RETURNS SETOF lnk_labtest LANGUAGE plpgsql AS $$ BEGIN RETURN QUERY EXECUTE format(
  'SELECT h.nolab, %s::text, p.norm::text, p.nama, p.kdseks, p.tgllahir, %s, m.nama, d.kdtest, t.nmtest, d.qty
   FROM %I h JOIN %I d ON d.nolab = h.nolab LEFT JOIN pasien p ON p.norm = %s LEFT JOIN medis m ON m.kode = %2$s
   LEFT JOIN lb_test t ON t.kdtest = d.kdtest WHERE h.nolab = $1 ORDER BY d.kdtest', noreg, dokter, hd, dt, norm)
  USING testno; END $$;
CREATE OR REPLACE FUNCTION lnk_getoutpatientlabtestdetail(testno text = NULL) RETURNS SETOF lnk_labtest LANGUAGE sql AS
  $$ SELECT * FROM lnk_labtestdetail('lb_trnshd', 'lb_trnsdt', 'h.noreg', '(SELECT norm FROM rj_reg WHERE noreg = h.noreg)', 'h.kddokter', $1) $$;
CREATE OR REPLACE FUNCTION lnk_getemergencylabtestdetail(testno text = NULL) RETURNS SETOF lnk_labtest LANGUAGE sql AS
  $$ SELECT * FROM lnk_labtestdetail('lb_trnshdugd', 'lb_trnsdtugd', 'h.noreg', '(SELECT norm FROM rd_reg WHERE noreg = h.noreg)', 'h.kddokter', $1) $$;
CREATE OR REPLACE FUNCTION lnk_getinpatientlabtestdetail(testno text = NULL) RETURNS SETOF lnk_labtest LANGUAGE sql AS
  $$ SELECT * FROM lnk_labtestdetail('lb_trnshdri', 'lb_trnsdtri', 'h.noreg', '(SELECT norm FROM ri_reg WHERE noreg = h.noreg)', 'h.kddokter', $1) $$;
CREATE OR REPLACE FUNCTION lnk_getapslabtestdetail(testno text = NULL) RETURNS SETOF lnk_labtest LANGUAGE sql AS
  $$ SELECT * FROM lnk_labtestdetail('lb_trnshdpnj', 'lb_trnsdtpnj', 'h.nolab', 'h.norm', 'h.nopengirim', $1) $$;

-- FieldReport: report headers (stdfieldhd) and their detail codes (stdfielddt)
CREATE OR REPLACE FUNCTION sprs_standardfield_header_selectall() RETURNS SETOF stdfieldhd LANGUAGE sql AS
  'SELECT * FROM stdfieldhd ORDER BY kdfield';
CREATE OR REPLACE FUNCTION sprs_standardreport_header_update(kdreport text = NULL, nmreport text = NULL,
  aktif boolean = NULL, keterangan text = NULL) RETURNS void LANGUAGE sql AS
  'UPDATE stdfieldhd SET (nmfield, aktif, keterangan) = ($2, $3, $4) WHERE kdfield = $1';
CREATE OR REPLACE FUNCTION sprs_standardreport_header_delete(kdreport text = NULL) RETURNS void LANGUAGE sql AS
  'DELETE FROM stdfieldhd WHERE kdfield = $1';
CREATE OR REPLACE FUNCTION sprs_standardreport_detil_insert(kdreport text = NULL, kode text = NULL, nama text = NULL,
  aktif boolean = NULL, keterangan text = NULL) RETURNS void LANGUAGE sql AS
  'INSERT INTO stdfielddt (kdfield, kduser, nmkduser, aktif, keterangan) VALUES ($1, $2, $3, $4, $5)';
CREATE OR REPLACE FUNCTION sprs_standardreport_detil_update(kdreport text = NULL, kode text = NULL, nama text = NULL,
  aktif boolean = NULL, keterangan text = NULL) RETURNS void LANGUAGE sql AS
  'UPDATE stdfielddt SET (nmkduser, aktif, keterangan) = ($3, $4, $5) WHERE kdfield = $1 AND kduser = $2';
CREATE OR REPLACE FUNCTION sprs_standardreport_detil_delete(kdreport text = NULL, kode text = NULL) RETURNS void
  LANGUAGE sql AS 'DELETE FROM stdfielddt WHERE kdfield = $1 AND kduser = $2';
CREATE OR REPLACE FUNCTION sprs_standardreport_detil_selectall() RETURNS SETOF stdfielddt LANGUAGE sql AS
  'SELECT * FROM stdfielddt ORDER BY kdfield, kduser';
CREATE OR REPLACE FUNCTION sprs_standardreport_detil_selectbykdfield(kdreport text = NULL) RETURNS SETOF stdfielddt
  LANGUAGE sql AS 'SELECT * FROM stdfielddt WHERE kdfield = $1 ORDER BY kduser';

-- saveerror: the error log per module; purging removes a module's messages up to a date
CREATE OR REPLACE FUNCTION spgl_saveexception(modul text = NULL, ndate timestamp = NULL, keterangan text = NULL)
  RETURNS void LANGUAGE sql AS 'INSERT INTO ex VALUES ($1, $2, $3)';
CREATE OR REPLACE FUNCTION spgl_deleteexception(modul text = NULL, ndate timestamp = NULL) RETURNS void LANGUAGE sql AS
  'DELETE FROM ex WHERE modul = $1 AND ndate <= $2';
