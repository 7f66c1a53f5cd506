-- Stand-in schema (PostgreSQL) of the registration and appointment area, for the SQL Server stand-in: the tables
-- and procedures of Registrasi, RegistrasiRi, PenjaminBayarRi, Appointment, AppointmentMCU, Transaksi,
-- TransactionType and Helper.GenerateTransactionNo, written from their callers. Re-runnable; tables that other
-- areas create too get their columns through ADD COLUMN IF NOT EXISTS.

SET client_min_messages = warning;

CREATE TABLE IF NOT EXISTS rj_reg (noreg varchar(15) PRIMARY KEY);
CREATE TABLE IF NOT EXISTS ri_reg (noreg varchar(15) PRIMARY KEY);
CREATE TABLE IF NOT EXISTS rd_reg (noreg varchar(15) PRIMARY KEY);
CREATE TABLE IF NOT EXISTS md_reg (noreg varchar(15) PRIMARY KEY);
CREATE TABLE IF NOT EXISTS mcu_reg (noreg varchar(15) PRIMARY KEY);
CREATE TABLE IF NOT EXISTS pasien (norm varchar(15) PRIMARY KEY);
CREATE TABLE IF NOT EXISTS stdfielddt (kdfield varchar(50), kduser varchar(50), PRIMARY KEY (kdfield, kduser));
CREATE TABLE IF NOT EXISTS rj_transhd (noreg varchar(15), nobukti varchar(15), PRIMARY KEY (noreg, nobukti));
CREATE TABLE IF NOT EXISTS rj_diagpasien (counter bigserial PRIMARY KEY);
CREATE TABLE IF NOT EXISTS rd_diagpasien (counter bigserial PRIMARY KEY);
CREATE TABLE IF NOT EXISTS ri_diagnosa (counter bigserial PRIMARY KEY);
CREATE TABLE IF NOT EXISTS diagnosa (kddiagnosa varchar(10) PRIMARY KEY);
CREATE TABLE IF NOT EXISTS ri_ttidur (nott varchar(10) PRIMARY KEY);
CREATE TABLE IF NOT EXISTS ri_historytempattidur (counter bigserial PRIMARY KEY);
CREATE TABLE IF NOT EXISTS ri_penjaminbayar (noreg varchar(15), counter numeric, PRIMARY KEY (noreg, counter));
CREATE TABLE IF NOT EXISTS pembayaran (nobayar varchar(15) PRIMARY KEY);
CREATE TABLE IF NOT EXISTS rj_appointment (noapp varchar(15) PRIMARY KEY);
CREATE TABLE IF NOT EXISTS mcu_appointment (noapp varchar(15) PRIMARY KEY);
CREATE TABLE IF NOT EXISTS mcu_appointmentdt (noapp varchar(15), kdlayan varchar(10), PRIMARY KEY (noapp, kdlayan));
CREATE TABLE IF NOT EXISTS transactiontype (transactioncode varchar(10) PRIMARY KEY);
CREATE TABLE IF NOT EXISTS transactioncounter (transactioncode varchar(10), transactiondate date, lastno integer,
  PRIMARY KEY (transactioncode, transactiondate));

DO $$ DECLARE r record; BEGIN
  FOR r IN SELECT * FROM (VALUES
    ('rj_reg', 'norm text, kdpoli text, tglregistrasi timestamp, batal boolean, keluar boolean, tglkeluar timestamp,
      jamkeluar text, kdkdnkeluar text, kdcarakeluar text, kdtdklanjut text, catatan text, statuskia text,
      usrupdate text, tglupdate timestamp'),
    ('ri_reg', 'tglrawatri timestamp, rawatrike smallint, tglmasuk timestamp, kdinstansi text, nminstansi text, kdplafon text,
      noregrj text, noregrd text, norm text, oldnorm text, nores text, kdmasukrs text, kdpengirim text, nopengirim
      text, jammasuk text, rawatke numeric, kdcharge text, kdruang text, kdkelas text, nott text, kdsmf text,
      kdruangasal text, kdkelasasal text, nottasal text, kdsmfasal text, kdjmbayar text, partus boolean, keluar
      boolean, tglmutasi timestamp, tglkeluar timestamp, jamkeluar text, kdkeadaankeluar text, kdcarakeluar text,
      kdstatuspsn text, tutup boolean, tgltutup timestamp, member boolean, nomember text, bayi boolean,
      kdkelaspermintaan text, batal boolean, tglbatal timestamp, usrbatal text, petugas text, petugaskeluar text,
      pilihby boolean, meterai numeric, tglcetak timestamp, kddokter text, jmlumuka numeric, notagih text,
      biayakartu boolean, pasienkhusus boolean, nobayaradm text, nobayarkartu text, nobayarservice text, tglupdate
      timestamp, tglinsert timestamp, usrupdate text, usrinsert text, keterangan text, jmharirawat smallint,
      validasi boolean, mutasi boolean, rencanapulang boolean, tglrencanapulang text, statusklinis text, tpasien
      numeric, tinstansi numeric, admpasien numeric, adminstansi numeric, servicepasien numeric, serviceinstansi
      numeric, resumeketerangan text, resumetindakanterapi text, resumesaran text, resumeobat text'),
    ('rd_reg', 'norm text, tgldisposisi timestamp, jamdisposisi text, dokterrawat text, kdnkeluar text, crkeluar text,
      tdklanjut text, catatan text'),
    ('md_reg', 'norm text'),
    ('mcu_reg', 'norm text, noapp text, tgltrans timestamp, batal boolean'),
    ('pasien', 'nama text'),
    ('stdfielddt', 'nmkduser text'),
    ('rj_transhd', 'kdpoli text, kddokter text'),
    ('rj_diagpasien', 'noreg text, nobukti text, kddiagnosa text, kddokter text'),
    ('rd_diagpasien', 'noreg text, kddiagnosa text, kddokter text'),
    ('ri_diagnosa', 'noreg text, kddiagnosa text, kddokter text'),
    ('diagnosa', 'nmdiagnosa text'),
    ('ri_ttidur', 'kdruang text, kdkelas text, statustt text, noreg text, usrupdate text, tglupdate timestamp'),
    ('ri_historytempattidur', 'tgl timestamp, jam text, noreg text, kdruang text NOT NULL, kdkelas text, nott text,
      kdsmf text, usrupdate text, tipetr text, matik48 smallint, matil48 smallint'),
    ('ri_penjaminbayar', 'kdinstansi text, kdplafon text, kdhubinst text, kdkelas text, nip text, usrupdate text, usrinsert text,
      tglakhir timestamp, tglupdate timestamp, tglinsert timestamp, tglmulai timestamp, plafon numeric, sisaplafon
      numeric, fplafonperhari boolean, keterangan text, nmpeserta text, norm text, nomorkartu text, ketinstansi
      text, kdjmbayar text'),
    ('pembayaran', 'noreg text, appid text, tglbayar timestamp, jumlah numeric'),
    ('rj_appointment', 'tglapp timestamp, jamapp text, shift text, kdtipevisit text, norm text, nama text, marga text,
      kdseks text, tgllahir timestamp, umurtahun integer, umurbulan integer, umurhari integer, notelepon text,
      nohp text, kddokter text, kdpoli text, batal boolean, keterangan text, lamaapp text, registrasi boolean,
      updater text, kdjmbayar text, kdinstansi text, tglupdate timestamp'),
    ('mcu_appointment', 'tglapp timestamp, norm text, nama text, marga text, kdseks text, notelepon text, nohp text,
      tgllahir timestamp, umurtahun integer, umurbulan integer, umurhari integer, kdjmbayar text, kdinstansi text,
      batal boolean, isregistrasi boolean, usrinsert text, usrupdate text, tglinsert timestamp, tglupdate timestamp'),
    ('mcu_appointmentdt', 'qty integer, usrinsert text, usrupdate text, tglinsert timestamp, tglupdate timestamp'),
    ('transactiontype', 'transactioninitial text')) v(t, cols)
  LOOP
    EXECUTE 'ALTER TABLE ' || r.t || ' ' ||
      (SELECT string_agg('ADD COLUMN IF NOT EXISTS ' || trim(c), ', ') FROM unnest(string_to_array(r.cols, ',')) c);
  END LOOP;
END $$;

-- The code 601 numbers the check-up appointments (AppointmentMCU.NewNoApp).
INSERT INTO transactiontype (transactioncode, transactioninitial) VALUES ('601', 'MCU') ON CONFLICT DO NOTHING;

-- One field (named by the caller) of the row a query finds: the Get_Dynamic* procedures.
CREATE OR REPLACE FUNCTION reg_field(query text, fld text, k1 text, k2 text DEFAULT NULL)
RETURNS TABLE(value text) LANGUAGE plpgsql AS $$
BEGIN RETURN QUERY EXECUTE format(query, lower(fld)) USING k1, k2; END $$;

-- A registration's field, or with pilih = 2 the field of the registration's patient.
CREATE OR REPLACE FUNCTION reg_regfield(tbl text, noreg text, fld text, pilih integer)
RETURNS TABLE(value text) LANGUAGE sql AS $$
  SELECT * FROM reg_field(CASE WHEN pilih = 2
    THEN 'SELECT p.%I::text FROM ' || tbl || ' r JOIN pasien p ON p.norm = r.norm WHERE r.noreg = $1'
    ELSE 'SELECT %I::text FROM ' || tbl || ' WHERE noreg = $1' END, fld, noreg) $$;

CREATE OR REPLACE FUNCTION sprj_dynamic_registrasi_selectone(noreg text DEFAULT NULL, strparameter text DEFAULT NULL,
  pilih integer DEFAULT NULL) RETURNS TABLE(value text) LANGUAGE sql AS $$ SELECT * FROM reg_regfield('rj_reg', $1, $2, $3) $$;
CREATE OR REPLACE FUNCTION spri_dynamic_registrasi_selectone(noreg text DEFAULT NULL, strparameter text DEFAULT NULL,
  pilih integer DEFAULT NULL) RETURNS TABLE(value text) LANGUAGE sql AS $$ SELECT * FROM reg_regfield('ri_reg', $1, $2, $3) $$;
CREATE OR REPLACE FUNCTION sprd_dynamic_registrasi_selectone(noreg text DEFAULT NULL, strparameter text DEFAULT NULL,
  pilih integer DEFAULT NULL) RETURNS TABLE(value text) LANGUAGE sql AS $$ SELECT * FROM reg_regfield('rd_reg', $1, $2, $3) $$;
CREATE OR REPLACE FUNCTION spmd_dynamic_registrasi_selectone(noreg text DEFAULT NULL, strparameter text DEFAULT NULL,
  pilih integer DEFAULT NULL) RETURNS TABLE(value text) LANGUAGE sql AS $$ SELECT * FROM reg_regfield('md_reg', $1, $2, $3) $$;

CREATE OR REPLACE FUNCTION sprm_get_dynamicstdfield(kduser text DEFAULT NULL, kdfield text DEFAULT NULL,
  nmfield text DEFAULT NULL) RETURNS TABLE(value text) LANGUAGE sql AS $$
  SELECT * FROM reg_field('SELECT %I::text FROM stdfielddt WHERE kduser = $1 AND kdfield = $2', $3, $1, $2) $$;
CREATE OR REPLACE FUNCTION sprm_getdynamic_rj_transhd_with_two_parameter(noreg text DEFAULT NULL,
  nobukti text DEFAULT NULL, nmfield text DEFAULT NULL) RETURNS TABLE(value text) LANGUAGE sql AS $$
  SELECT * FROM reg_field('SELECT %I::text FROM rj_transhd WHERE noreg = $1 AND nobukti = $2', $3, $1, $2) $$;

CREATE OR REPLACE FUNCTION sprj_transaksi_header_selectbynoregpoli(noreg text DEFAULT NULL, kdpoli text DEFAULT NULL)
RETURNS SETOF rj_transhd LANGUAGE sql AS $$ SELECT * FROM rj_transhd WHERE noreg = $1 AND kdpoli = $2 ORDER BY nobukti $$;

CREATE OR REPLACE FUNCTION getpaymentbynoreg(noreg text DEFAULT NULL, appid text DEFAULT NULL)
RETURNS SETOF pembayaran LANGUAGE sql AS $$ SELECT * FROM pembayaran WHERE noreg = $1 AND appid = $2 ORDER BY tglbayar $$;

-- The first diagnosis recorded for a registration in a unit (app RJ: at clinic kdpoli; RD; RI).
CREATE OR REPLACE FUNCTION sprm_diagpasien_selectdiagawalbynoreg(noreg text DEFAULT NULL, kdpoli text DEFAULT NULL,
  app text DEFAULT NULL) RETURNS TABLE(kddiagnosa text, nmdiagnosa text, kddokter text) LANGUAGE sql AS $$
  SELECT d.kddiagnosa, g.nmdiagnosa, d.kddokter FROM (
    SELECT 'RJ' AS app, d.counter::numeric AS counter, d.noreg, d.kddiagnosa, d.kddokter FROM rj_diagpasien d
      JOIN rj_transhd h ON h.noreg = d.noreg AND h.nobukti = d.nobukti WHERE h.kdpoli = $2
    UNION ALL SELECT 'RD', counter, noreg, kddiagnosa, kddokter FROM rd_diagpasien
    UNION ALL SELECT 'RI', counter, noreg, kddiagnosa, kddokter FROM ri_diagnosa) d
  LEFT JOIN diagnosa g ON g.kddiagnosa = d.kddiagnosa WHERE d.noreg = $1 AND d.app = $3 ORDER BY d.counter LIMIT 1 $$;

-- Discharges and dispositions
CREATE OR REPLACE FUNCTION sprj_pasien_update_statuskia(noreg text DEFAULT NULL, kdsts text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ UPDATE rj_reg SET statuskia = $2, tglupdate = localtimestamp WHERE noreg = $1 $$;

CREATE OR REPLACE FUNCTION sprj_registrasi_update_pasienkeluar(noreg text DEFAULT NULL, tglkeluar timestamp DEFAULT NULL,
  jamkeluar text DEFAULT NULL, kdkdnkeluar text DEFAULT NULL, kdcarakeluar text DEFAULT NULL, kdtdklanjut text DEFAULT NULL,
  catatan text DEFAULT NULL, usrupdate text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE rj_reg SET keluar = true, tglkeluar = $2, jamkeluar = $3, kdkdnkeluar = $4, kdcarakeluar = $5, kdtdklanjut = $6,
    catatan = $7, usrupdate = $8, tglupdate = localtimestamp WHERE noreg = $1 $$;

CREATE OR REPLACE FUNCTION spri_registrasi_update_pasienpulang(noreg text DEFAULT NULL, norm text DEFAULT NULL,
  keluar boolean DEFAULT NULL, tglkeluar timestamp DEFAULT NULL, jamkeluar text DEFAULT NULL,
  kdkeadaankeluar text DEFAULT NULL, kdcarakeluar text DEFAULT NULL, usrupdate text DEFAULT NULL,
  resumeketerangan text DEFAULT NULL, resumetindakkan text DEFAULT NULL, resumesaran text DEFAULT NULL,
  resumeobat text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE ri_reg SET keluar = $3, tglkeluar = $4, jamkeluar = $5, kdkeadaankeluar = $6, kdcarakeluar = $7, usrupdate = $8,
    tglupdate = localtimestamp, resumeketerangan = $9, resumetindakanterapi = $10, resumesaran = $11, resumeobat = $12
  WHERE noreg = $1 AND norm = $2 $$;

CREATE OR REPLACE FUNCTION spri_registrasi_update_resumepasien(noreg text DEFAULT NULL, usrupdate text DEFAULT NULL,
  resumeketerangan text DEFAULT NULL, resumetindakkan text DEFAULT NULL, resumesaran text DEFAULT NULL,
  resumeobat text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE ri_reg SET usrupdate = $2, tglupdate = localtimestamp, resumeketerangan = $3, resumetindakanterapi = $4,
    resumesaran = $5, resumeobat = $6 WHERE noreg = $1 $$;

CREATE OR REPLACE FUNCTION spri_ttidur_updatestatusttidur(nott text DEFAULT NULL, statustt text DEFAULT NULL,
  usrupdate text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE ri_ttidur SET statustt = $2, usrupdate = $3, tglupdate = localtimestamp WHERE nott = $1 $$;
CREATE OR REPLACE FUNCTION spri_ttidur_updatenoreg(nott text DEFAULT NULL, noreg text DEFAULT NULL,
  usrupdate text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE ri_ttidur SET noreg = $2, usrupdate = $3, tglupdate = localtimestamp WHERE nott = $1 $$;

CREATE OR REPLACE FUNCTION spri_historytempattidur_insert(tgl timestamp DEFAULT NULL, jam text DEFAULT NULL,
  noreg text DEFAULT NULL, kdruang text DEFAULT NULL, kdkelas text DEFAULT NULL, nott text DEFAULT NULL,
  kdsmf text DEFAULT NULL, usrupdate text DEFAULT NULL, INOUT counter numeric DEFAULT NULL, tipetr text DEFAULT NULL,
  matik48 smallint DEFAULT NULL, matil48 smallint DEFAULT NULL) LANGUAGE sql AS $$
  INSERT INTO ri_historytempattidur (tgl, jam, noreg, kdruang, kdkelas, nott, kdsmf, usrupdate, tipetr, matik48, matil48)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $10, $11, $12) RETURNING counter::numeric $$;

CREATE OR REPLACE FUNCTION sprd_registrasi_updatekeadaankeluar(noreg text DEFAULT NULL, tgldisposisi timestamp DEFAULT NULL,
  jamdisposisi text DEFAULT NULL, dokterrawat text DEFAULT NULL, kdnkeluar text DEFAULT NULL, crkeluar text DEFAULT NULL,
  tdklanjut text DEFAULT NULL, catatan text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE rd_reg SET tgldisposisi = $2, jamdisposisi = $3, dokterrawat = $4, kdnkeluar = $5, crkeluar = $6,
    tdklanjut = $7, catatan = $8 WHERE noreg = $1 $$;

-- Inpatient registration (RegistrasiRi) and guarantor (PenjaminBayarRi)
CREATE OR REPLACE FUNCTION spri_registrasi_insert(
  noreg text DEFAULT NULL, tglrawatri timestamp DEFAULT NULL, rawatrike smallint DEFAULT NULL, tglmasuk timestamp
  DEFAULT NULL, kdinstansi text DEFAULT NULL, nminstansi text DEFAULT NULL, kdplafon text DEFAULT NULL, noregrj text
  DEFAULT NULL, noregrd text DEFAULT NULL, norm text DEFAULT NULL, oldnorm text DEFAULT NULL, nores text DEFAULT
  NULL, kdmasukrs text DEFAULT NULL, kdpengirim text DEFAULT NULL, nopengirim text DEFAULT NULL, jammasuk text
  DEFAULT NULL, rawatke numeric DEFAULT NULL, kdcharge text DEFAULT NULL, kdruang text DEFAULT NULL, kdkelas text
  DEFAULT NULL, nott text DEFAULT NULL, kdsmf text DEFAULT NULL, kdruangasal text DEFAULT NULL, kdkelasasal text
  DEFAULT NULL, nottasal text DEFAULT NULL, kdsmfasal text DEFAULT NULL, kdjmbayar text DEFAULT NULL, partus boolean
  DEFAULT NULL, keluar boolean DEFAULT NULL, tglmutasi timestamp DEFAULT NULL, tglkeluar timestamp DEFAULT NULL,
  jamkeluar text DEFAULT NULL, kdkeadaankeluar text DEFAULT NULL, kdcarakeluar text DEFAULT NULL, kdstatuspsn text
  DEFAULT NULL, tutup boolean DEFAULT NULL, tgltutup timestamp DEFAULT NULL, member boolean DEFAULT NULL, nomember
  text DEFAULT NULL, bayi boolean DEFAULT NULL, kdkelaspermintaan text DEFAULT NULL, batal boolean DEFAULT NULL,
  tglbatal timestamp DEFAULT NULL, usrbatal text DEFAULT NULL, petugas text DEFAULT NULL, petugaskeluar text DEFAULT
  NULL, pilihby boolean DEFAULT NULL, meterai numeric DEFAULT NULL, tglcetak timestamp DEFAULT NULL, kddokter text
  DEFAULT NULL, jmlumuka numeric DEFAULT NULL, notagih text DEFAULT NULL, biayakartu boolean DEFAULT NULL,
  pasienkhusus boolean DEFAULT NULL, nobayaradm text DEFAULT NULL, nobayarkartu text DEFAULT NULL, nobayarservice
  text DEFAULT NULL, tglupdate timestamp DEFAULT NULL, tglinsert timestamp DEFAULT NULL, usrupdate text DEFAULT
  NULL, usrinsert text DEFAULT NULL, keterangan text DEFAULT NULL, jmharirawat smallint DEFAULT NULL, validasi
  boolean DEFAULT NULL, mutasi boolean DEFAULT NULL, rencanapulang boolean DEFAULT NULL, tglrencanapulang text
  DEFAULT NULL, statusklinis text DEFAULT NULL, tpasien numeric DEFAULT NULL, tinstansi numeric DEFAULT NULL,
  admpasien numeric DEFAULT NULL, adminstansi numeric DEFAULT NULL, servicepasien numeric DEFAULT NULL,
  serviceinstansi numeric DEFAULT NULL, resumeketerangan text DEFAULT NULL, resumetindakanterapi text DEFAULT NULL,
  resumesaran text DEFAULT NULL, resumeobat text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO ri_reg (noreg, tglrawatri, rawatrike, tglmasuk, kdinstansi, nminstansi, kdplafon, noregrj, noregrd,
  norm, oldnorm, nores, kdmasukrs, kdpengirim, nopengirim, jammasuk, rawatke, kdcharge, kdruang, kdkelas, nott,
  kdsmf, kdruangasal, kdkelasasal, nottasal, kdsmfasal, kdjmbayar, partus, keluar, tglmutasi, tglkeluar, jamkeluar,
  kdkeadaankeluar, kdcarakeluar, kdstatuspsn, tutup, tgltutup, member, nomember, bayi, kdkelaspermintaan, batal,
  tglbatal, usrbatal, petugas, petugaskeluar, pilihby, meterai, tglcetak, kddokter, jmlumuka, notagih, biayakartu,
  pasienkhusus, nobayaradm, nobayarkartu, nobayarservice, tglupdate, tglinsert, usrupdate, usrinsert, keterangan,
  jmharirawat, validasi, mutasi, rencanapulang, tglrencanapulang, statusklinis, tpasien, tinstansi, admpasien,
  adminstansi, servicepasien, serviceinstansi, resumeketerangan, resumetindakanterapi, resumesaran, resumeobat)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20, $21, $22, $23,
  $24, $25, $26, $27, $28, $29, $30, $31, $32, $33, $34, $35, $36, $37, $38, $39, $40, $41, $42, $43, $44, $45, $46,
  $47, $48, $49, $50, $51, $52, $53, $54, $55, $56, $57, $58, $59, $60, $61, $62, $63, $64, $65, $66, $67, $68, $69,
  $70, $71, $72, $73, $74, $75, $76, $77, $78) $$;
CREATE OR REPLACE FUNCTION spri_registrasi_update(
  noreg text DEFAULT NULL, tglrawatri timestamp DEFAULT NULL, rawatrike smallint DEFAULT NULL, tglmasuk timestamp
  DEFAULT NULL, kdinstansi text DEFAULT NULL, nminstansi text DEFAULT NULL, kdplafon text DEFAULT NULL, noregrj text
  DEFAULT NULL, noregrd text DEFAULT NULL, norm text DEFAULT NULL, oldnorm text DEFAULT NULL, nores text DEFAULT
  NULL, kdmasukrs text DEFAULT NULL, kdpengirim text DEFAULT NULL, nopengirim text DEFAULT NULL, jammasuk text
  DEFAULT NULL, rawatke numeric DEFAULT NULL, kdcharge text DEFAULT NULL, kdruang text DEFAULT NULL, kdkelas text
  DEFAULT NULL, nott text DEFAULT NULL, kdsmf text DEFAULT NULL, kdruangasal text DEFAULT NULL, kdkelasasal text
  DEFAULT NULL, nottasal text DEFAULT NULL, kdsmfasal text DEFAULT NULL, kdjmbayar text DEFAULT NULL, partus boolean
  DEFAULT NULL, keluar boolean DEFAULT NULL, tglmutasi timestamp DEFAULT NULL, tglkeluar timestamp DEFAULT NULL,
  jamkeluar text DEFAULT NULL, kdkeadaankeluar text DEFAULT NULL, kdcarakeluar text DEFAULT NULL, kdstatuspsn text
  DEFAULT NULL, tutup boolean DEFAULT NULL, tgltutup timestamp DEFAULT NULL, member boolean DEFAULT NULL, nomember
  text DEFAULT NULL, bayi boolean DEFAULT NULL, kdkelaspermintaan text DEFAULT NULL, batal boolean DEFAULT NULL,
  tglbatal timestamp DEFAULT NULL, usrbatal text DEFAULT NULL, petugas text DEFAULT NULL, petugaskeluar text DEFAULT
  NULL, pilihby boolean DEFAULT NULL, meterai numeric DEFAULT NULL, tglcetak timestamp DEFAULT NULL, kddokter text
  DEFAULT NULL, jmlumuka numeric DEFAULT NULL, notagih text DEFAULT NULL, biayakartu boolean DEFAULT NULL,
  pasienkhusus boolean DEFAULT NULL, nobayaradm text DEFAULT NULL, nobayarkartu text DEFAULT NULL, nobayarservice
  text DEFAULT NULL, tglupdate timestamp DEFAULT NULL, tglinsert timestamp DEFAULT NULL, usrupdate text DEFAULT
  NULL, usrinsert text DEFAULT NULL, keterangan text DEFAULT NULL, jmharirawat smallint DEFAULT NULL, validasi
  boolean DEFAULT NULL, mutasi boolean DEFAULT NULL, rencanapulang boolean DEFAULT NULL, tglrencanapulang text
  DEFAULT NULL, statusklinis text DEFAULT NULL, tpasien numeric DEFAULT NULL, tinstansi numeric DEFAULT NULL,
  admpasien numeric DEFAULT NULL, adminstansi numeric DEFAULT NULL, servicepasien numeric DEFAULT NULL,
  serviceinstansi numeric DEFAULT NULL, resumeketerangan text DEFAULT NULL, resumetindakanterapi text DEFAULT NULL,
  resumesaran text DEFAULT NULL, resumeobat text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  UPDATE ri_reg SET (tglrawatri, rawatrike, tglmasuk, kdinstansi, nminstansi, kdplafon, noregrj, noregrd, norm,
  oldnorm, nores, kdmasukrs, kdpengirim, nopengirim, jammasuk, rawatke, kdcharge, kdruang, kdkelas, nott, kdsmf,
  kdruangasal, kdkelasasal, nottasal, kdsmfasal, kdjmbayar, partus, keluar, tglmutasi, tglkeluar, jamkeluar,
  kdkeadaankeluar, kdcarakeluar, kdstatuspsn, tutup, tgltutup, member, nomember, bayi, kdkelaspermintaan, batal,
  tglbatal, usrbatal, petugas, petugaskeluar, pilihby, meterai, tglcetak, kddokter, jmlumuka, notagih, biayakartu,
  pasienkhusus, nobayaradm, nobayarkartu, nobayarservice, tglupdate, tglinsert, usrupdate, usrinsert, keterangan,
  jmharirawat, validasi, mutasi, rencanapulang, tglrencanapulang, statusklinis, tpasien, tinstansi, admpasien,
  adminstansi, servicepasien, serviceinstansi, resumeketerangan, resumetindakanterapi, resumesaran, resumeobat) =
  ROW($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20, $21, $22, $23, $24,
  $25, $26, $27, $28, $29, $30, $31, $32, $33, $34, $35, $36, $37, $38, $39, $40, $41, $42, $43, $44, $45, $46, $47,
  $48, $49, $50, $51, $52, $53, $54, $55, $56, $57, $58, $59, $60, $61, $62, $63, $64, $65, $66, $67, $68, $69, $70,
  $71, $72, $73, $74, $75, $76, $77, $78) WHERE noreg = $1 $$;
CREATE OR REPLACE FUNCTION spri_registrasi_delete(noreg text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM ri_reg WHERE noreg = $1 $$;
CREATE OR REPLACE FUNCTION spri_registrasi_selectall()
RETURNS SETOF ri_reg LANGUAGE sql AS $$ SELECT * FROM ri_reg ORDER BY noreg $$;

CREATE OR REPLACE FUNCTION spri_penjaminbayar_insert(
  noreg text DEFAULT NULL, counter numeric DEFAULT NULL, kdinstansi text DEFAULT NULL, kdplafon text DEFAULT NULL,
  kdhubinst text DEFAULT NULL, kdkelas text DEFAULT NULL, nip text DEFAULT NULL, usrupdate text DEFAULT NULL,
  usrinsert text DEFAULT NULL, tglakhir timestamp DEFAULT NULL, tglupdate timestamp DEFAULT NULL, tglinsert
  timestamp DEFAULT NULL, tglmulai timestamp DEFAULT NULL, plafon numeric DEFAULT NULL, sisaplafon numeric DEFAULT
  NULL, fplafonperhari boolean DEFAULT NULL, keterangan text DEFAULT NULL, nmpeserta text DEFAULT NULL, norm text
  DEFAULT NULL, nomorkartu text DEFAULT NULL, ketinstansi text DEFAULT NULL, kdjmbayar text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO ri_penjaminbayar (noreg, counter, kdinstansi, kdplafon, kdhubinst, kdkelas, nip, usrupdate, usrinsert,
  tglakhir, tglupdate, tglinsert, tglmulai, plafon, sisaplafon, fplafonperhari, keterangan, nmpeserta, norm,
  nomorkartu, ketinstansi, kdjmbayar) VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16,
  $17, $18, $19, $20, $21, $22) $$;
CREATE OR REPLACE FUNCTION spri_penjaminbayar_update(
  noreg text DEFAULT NULL, counter numeric DEFAULT NULL, kdinstansi text DEFAULT NULL, kdplafon text DEFAULT NULL,
  kdhubinst text DEFAULT NULL, kdkelas text DEFAULT NULL, nip text DEFAULT NULL, usrupdate text DEFAULT NULL,
  usrinsert text DEFAULT NULL, tglakhir timestamp DEFAULT NULL, tglupdate timestamp DEFAULT NULL, tglinsert
  timestamp DEFAULT NULL, tglmulai timestamp DEFAULT NULL, plafon numeric DEFAULT NULL, sisaplafon numeric DEFAULT
  NULL, fplafonperhari boolean DEFAULT NULL, keterangan text DEFAULT NULL, nmpeserta text DEFAULT NULL, norm text
  DEFAULT NULL, nomorkartu text DEFAULT NULL, ketinstansi text DEFAULT NULL, kdjmbayar text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  UPDATE ri_penjaminbayar SET (kdinstansi, kdplafon, kdhubinst, kdkelas, nip, usrupdate, usrinsert, tglakhir,
  tglupdate, tglinsert, tglmulai, plafon, sisaplafon, fplafonperhari, keterangan, nmpeserta, norm, nomorkartu,
  ketinstansi, kdjmbayar) = ROW($3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20,
  $21, $22) WHERE noreg = $1 AND counter = $2 $$;
CREATE OR REPLACE FUNCTION spri_penjaminbayar_delete(noreg text DEFAULT NULL, counter numeric DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM ri_penjaminbayar WHERE noreg = $1 AND counter = $2 $$;
CREATE OR REPLACE FUNCTION spri_penjaminbayar_selectall()
RETURNS SETOF ri_penjaminbayar LANGUAGE sql AS $$ SELECT * FROM ri_penjaminbayar ORDER BY noreg, counter $$;

-- Outpatient bookings (Appointment)
CREATE OR REPLACE FUNCTION sprj_app_update(noapp text DEFAULT NULL, tglapp timestamp DEFAULT NULL, jamapp text DEFAULT NULL,
  shift text DEFAULT NULL, kdtipevisit text DEFAULT NULL, norm text DEFAULT NULL, nama text DEFAULT NULL,
  marga text DEFAULT NULL, kdseks text DEFAULT NULL, tgllahir timestamp DEFAULT NULL, umurtahun integer DEFAULT NULL,
  umurbulan integer DEFAULT NULL, umurhari integer DEFAULT NULL, notelepon text DEFAULT NULL, nohp text DEFAULT NULL,
  kddokter text DEFAULT NULL, kdpoli text DEFAULT NULL, batal boolean DEFAULT NULL, keterangan text DEFAULT NULL,
  lamaapp text DEFAULT NULL, updater text DEFAULT NULL, kdjmbayar text DEFAULT NULL, kdinstansi text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  UPDATE rj_appointment SET (tglapp, jamapp, shift, kdtipevisit, norm, nama, marga, kdseks, tgllahir, umurtahun, umurbulan,
    umurhari, notelepon, nohp, kddokter, kdpoli, batal, keterangan, lamaapp, updater, kdjmbayar, kdinstansi, tglupdate)
  = ($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20, $21, $22, $23, localtimestamp)
  WHERE noapp = $1 $$;
CREATE OR REPLACE FUNCTION sprj_app_update_reg(noapp text DEFAULT NULL, registrasi boolean DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ UPDATE rj_appointment SET registrasi = $2, tglupdate = localtimestamp WHERE noapp = $1 $$;
CREATE OR REPLACE FUNCTION sprj_app_update_batal(noapp text DEFAULT NULL, batal boolean DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ UPDATE rj_appointment SET batal = $2, tglupdate = localtimestamp WHERE noapp = $1 $$;
CREATE OR REPLACE FUNCTION sprj_app_update_jambatal(noapp text DEFAULT NULL, jamapp text DEFAULT NULL,
  batal boolean DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE rj_appointment SET jamapp = $2, batal = $3, tglupdate = localtimestamp WHERE noapp = $1 $$;
CREATE OR REPLACE FUNCTION sprj_app_update_norm(noapp text DEFAULT NULL, norm text DEFAULT NULL, updater text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  UPDATE rj_appointment SET norm = $2, updater = $3, tglupdate = localtimestamp WHERE noapp = $1 $$;
CREATE OR REPLACE FUNCTION sprj_app_delete(noapp text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM rj_appointment WHERE noapp = $1 $$;

-- The highest booking number of a date (yyMMdd + 4-digit sequence); no row when the date has none.
CREATE OR REPLACE FUNCTION sprj_app_selectappno(tglapp timestamp DEFAULT NULL) RETURNS TABLE(rcount text) LANGUAGE sql AS $$
  SELECT max(noapp) FROM rj_appointment WHERE noapp LIKE to_char($1, 'YYMMDD') || '%' HAVING count(*) > 0 $$;

CREATE OR REPLACE FUNCTION sprj_appbatal_selectbydoktertglshiftpoli(tglapp timestamp DEFAULT NULL,
  kddokter text DEFAULT NULL, shift text DEFAULT NULL, kdpoli text DEFAULT NULL)
RETURNS SETOF rj_appointment LANGUAGE sql AS $$
  SELECT * FROM rj_appointment WHERE batal AND tglapp::date = $1::date AND kddokter = $2 AND shift = $3 AND kdpoli = $4
  ORDER BY noapp $$;
CREATE OR REPLACE FUNCTION sprj_app_selectbytgldokterpolijam(tglapp timestamp DEFAULT NULL, kddokter text DEFAULT NULL,
  kdpoli text DEFAULT NULL, jamapp text DEFAULT NULL) RETURNS SETOF rj_appointment LANGUAGE sql AS $$
  SELECT * FROM rj_appointment WHERE NOT coalesce(batal, false) AND tglapp::date = $1::date AND kddokter = $2
    AND kdpoli = $3 AND jamapp = $4 ORDER BY noapp $$;
CREATE OR REPLACE FUNCTION sprj_appointment_selectifexists(norm text DEFAULT NULL, nama text DEFAULT NULL,
  marga text DEFAULT NULL, kddokter text DEFAULT NULL, tglapp timestamp DEFAULT NULL, shift text DEFAULT NULL,
  kdpoli text DEFAULT NULL) RETURNS SETOF rj_appointment LANGUAGE sql AS $$
  SELECT * FROM rj_appointment WHERE NOT coalesce(batal, false) AND kddokter = $4 AND tglapp::date = $5::date
    AND shift = $6 AND kdpoli = $7 AND (norm = $1 OR (nama = $2 AND marga = $3)) $$;
CREATE OR REPLACE FUNCTION sprj_app_selectbynama(nama text DEFAULT NULL, norm text DEFAULT NULL,
  notelepon text DEFAULT NULL, nohp text DEFAULT NULL) RETURNS SETOF rj_appointment LANGUAGE sql AS $$
  SELECT * FROM rj_appointment WHERE ($1 IS NULL OR nama ILIKE '%' || $1 || '%') AND ($2 IS NULL OR norm = $2)
    AND ($3 IS NULL OR notelepon = $3) AND ($4 IS NULL OR nohp = $4) ORDER BY tglapp, noapp $$;
CREATE OR REPLACE FUNCTION sprj_app_selectall()
RETURNS SETOF rj_appointment LANGUAGE sql AS $$ SELECT * FROM rj_appointment ORDER BY noapp $$;
CREATE OR REPLACE FUNCTION sprj_getallappointment(norm text DEFAULT NULL)
RETURNS SETOF rj_appointment LANGUAGE sql AS $$ SELECT * FROM rj_appointment WHERE norm = $1 ORDER BY tglapp, noapp $$;
CREATE OR REPLACE FUNCTION sprj_appointment_selectbytgl(tglapp timestamp DEFAULT NULL)
RETURNS SETOF rj_appointment LANGUAGE sql AS $$
  SELECT * FROM rj_appointment WHERE tglapp::date = $1::date ORDER BY jamapp, noapp $$;

-- Check-up appointments (AppointmentMCU) and their service lines
CREATE OR REPLACE FUNCTION spmcu_appointment_insert(noapp text DEFAULT NULL, tglapp timestamp DEFAULT NULL,
  norm text DEFAULT NULL, nama text DEFAULT NULL, marga text DEFAULT NULL, kdseks text DEFAULT NULL,
  notelepon text DEFAULT NULL, nohp text DEFAULT NULL, tgllahir timestamp DEFAULT NULL, umurtahun integer DEFAULT NULL,
  umurbulan integer DEFAULT NULL, umurhari integer DEFAULT NULL, kdjmbayar text DEFAULT NULL, kdinstansi text DEFAULT NULL,
  batal boolean DEFAULT NULL, isregistrasi boolean DEFAULT NULL, usrinsert text DEFAULT NULL, usrupdate text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO mcu_appointment (noapp, tglapp, norm, nama, marga, kdseks, notelepon, nohp, tgllahir, umurtahun, umurbulan,
    umurhari, kdjmbayar, kdinstansi, batal, isregistrasi, usrinsert, usrupdate, tglinsert, tglupdate)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, localtimestamp, localtimestamp) $$;
CREATE OR REPLACE FUNCTION spmcu_appointment_update(noapp text DEFAULT NULL, norm text DEFAULT NULL, nama text DEFAULT NULL,
  marga text DEFAULT NULL, kdseks text DEFAULT NULL, tgllahir timestamp DEFAULT NULL, umurtahun integer DEFAULT NULL,
  umurbulan integer DEFAULT NULL, umurhari integer DEFAULT NULL, notelepon text DEFAULT NULL, nohp text DEFAULT NULL,
  kdjmbayar text DEFAULT NULL, kdinstansi text DEFAULT NULL, batal boolean DEFAULT NULL, tglapp timestamp DEFAULT NULL,
  isregistrasi boolean DEFAULT NULL, usrupdate text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE mcu_appointment SET (norm, nama, marga, kdseks, tgllahir, umurtahun, umurbulan, umurhari, notelepon, nohp,
    kdjmbayar, kdinstansi, batal, tglapp, isregistrasi, usrupdate, tglupdate)
  = ($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, localtimestamp) WHERE noapp = $1 $$;
CREATE OR REPLACE FUNCTION spmcu_appointment_delete(noapp text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM mcu_appointmentdt WHERE noapp = $1; DELETE FROM mcu_appointment WHERE noapp = $1 $$;
CREATE OR REPLACE FUNCTION spmcu_appointment_updatebatal(noapp text DEFAULT NULL, batal boolean DEFAULT NULL,
  usrupdate text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE mcu_appointment SET batal = $2, usrupdate = $3, tglupdate = localtimestamp WHERE noapp = $1 $$;
CREATE OR REPLACE FUNCTION spmcu_appointment_updateisregistrasi(noapp text DEFAULT NULL, isregistrasi boolean DEFAULT NULL,
  usrupdate text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE mcu_appointment SET isregistrasi = $2, usrupdate = $3, tglupdate = localtimestamp WHERE noapp = $1 $$;
CREATE OR REPLACE FUNCTION spmcu_appointment_selectone(noapp text DEFAULT NULL)
RETURNS SETOF mcu_appointment LANGUAGE sql AS $$ SELECT * FROM mcu_appointment WHERE noapp = $1 $$;
CREATE OR REPLACE FUNCTION spmcu_appointment_selectonenext(noapp text DEFAULT NULL)
RETURNS SETOF mcu_appointment LANGUAGE sql AS $$ SELECT * FROM mcu_appointment WHERE noapp > $1 ORDER BY noapp LIMIT 1 $$;
CREATE OR REPLACE FUNCTION spmcu_appointment_selectoneprev(noapp text DEFAULT NULL)
RETURNS SETOF mcu_appointment LANGUAGE sql AS $$
  SELECT * FROM mcu_appointment WHERE noapp < $1 ORDER BY noapp DESC LIMIT 1 $$;
CREATE OR REPLACE FUNCTION spmcu_appointment_selectall()
RETURNS SETOF mcu_appointment LANGUAGE sql AS $$ SELECT * FROM mcu_appointment ORDER BY noapp $$;
CREATE OR REPLACE FUNCTION spmcu_appointment_selectbynormnamatglapp(norm text DEFAULT NULL, nama text DEFAULT NULL,
  tglapp timestamp DEFAULT NULL) RETURNS SETOF mcu_appointment LANGUAGE sql AS $$
  SELECT * FROM mcu_appointment WHERE tglapp::date = $3::date AND (coalesce($1, '') = '' OR norm = $1)
    AND nama ILIKE '%' || coalesce($2, '') || '%' ORDER BY noapp $$;
CREATE OR REPLACE FUNCTION spmcu_registrasi_selectbynoapp(noapp text DEFAULT NULL)
RETURNS SETOF mcu_reg LANGUAGE sql AS $$ SELECT * FROM mcu_reg WHERE noapp = $1 ORDER BY noreg $$;
CREATE OR REPLACE FUNCTION sp_selectgetdateserver() RETURNS TABLE(datenow timestamp) LANGUAGE sql AS $$
  SELECT localtimestamp $$;

CREATE OR REPLACE FUNCTION spmcu_appointmentdt_insert(noapp text DEFAULT NULL, kdlayan text DEFAULT NULL,
  qty integer DEFAULT NULL, usrinsert text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  INSERT INTO mcu_appointmentdt (noapp, kdlayan, qty, usrinsert, tglinsert) VALUES ($1, $2, $3, $4, localtimestamp) $$;
CREATE OR REPLACE FUNCTION spmcu_appointmentdt_update(noapp text DEFAULT NULL, kdlayan text DEFAULT NULL,
  qty integer DEFAULT NULL, usrupdate text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE mcu_appointmentdt SET qty = $3, usrupdate = $4, tglupdate = localtimestamp WHERE noapp = $1 AND kdlayan = $2 $$;
CREATE OR REPLACE FUNCTION spmcu_appointmentdt_delete(noapp text DEFAULT NULL, kdlayan text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM mcu_appointmentdt WHERE noapp = $1 AND kdlayan = $2 $$;
CREATE OR REPLACE FUNCTION spmcu_appointmentdt_selectbynoapp(noapp text DEFAULT NULL)
RETURNS SETOF mcu_appointmentdt LANGUAGE sql AS $$ SELECT * FROM mcu_appointmentdt WHERE noapp = $1 ORDER BY kdlayan $$;
CREATE OR REPLACE FUNCTION spmcu_appointmentdt_selectbynoappkdlayan(noapp text DEFAULT NULL, kdlayan text DEFAULT NULL)
RETURNS SETOF mcu_appointmentdt LANGUAGE sql AS $$ SELECT * FROM mcu_appointmentdt WHERE noapp = $1 AND kdlayan = $2 $$;

-- The next number of a transaction code on a date: the code's initial, yyMMdd and a 4-digit daily counter.
CREATE OR REPLACE FUNCTION sprs_generatetransactionno(transactioncode text DEFAULT NULL,
  transactiondate timestamp DEFAULT NULL) RETURNS text LANGUAGE sql AS $$
  INSERT INTO transactioncounter AS c VALUES ($1, $2::date, 1)
  ON CONFLICT (transactioncode, transactiondate) DO UPDATE SET lastno = c.lastno + 1
  RETURNING coalesce((SELECT transactioninitial FROM transactiontype t WHERE t.transactioncode = $1), '')
    || to_char($2, 'YYMMDD') || lpad(lastno::text, 4, '0') $$;
