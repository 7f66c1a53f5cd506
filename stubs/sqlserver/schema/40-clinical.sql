-- Stand-in schema (PostgreSQL) for the clinical area: diagnosis master, visit diagnoses and procedures
-- (Diagnosa*, TindakanPasien, Tindakkan*). One function per procedure the classes call; re-runnable.

-- Tables other areas may create too: key first, then the columns this area needs.
CREATE TABLE IF NOT EXISTS diagnosa (kddiagnosa varchar(10) PRIMARY KEY);
ALTER TABLE diagnosa ADD COLUMN IF NOT EXISTS nmdiagnosa varchar(225), ADD COLUMN IF NOT EXISTS penyakit boolean,
  ADD COLUMN IF NOT EXISTS urutmorb smallint, ADD COLUMN IF NOT EXISTS nodtd varchar(15);
CREATE TABLE IF NOT EXISTS rj_reg (noreg varchar(15));
ALTER TABLE rj_reg ADD COLUMN IF NOT EXISTS norm varchar(15), ADD COLUMN IF NOT EXISTS tglregistrasi timestamp;
CREATE TABLE IF NOT EXISTS rd_reg (noreg varchar(15));
ALTER TABLE rd_reg ADD COLUMN IF NOT EXISTS norm varchar(15), ADD COLUMN IF NOT EXISTS tgldatang timestamp;
CREATE TABLE IF NOT EXISTS ri_reg (noreg varchar(15));
ALTER TABLE ri_reg ADD COLUMN IF NOT EXISTS norm varchar(15), ADD COLUMN IF NOT EXISTS tglmasuk timestamp;
CREATE TABLE IF NOT EXISTS md_reg (noreg varchar(15));
ALTER TABLE md_reg ADD COLUMN IF NOT EXISTS norm varchar(15), ADD COLUMN IF NOT EXISTS tgltrans timestamp;

-- Diagnoses of a visit: outpatient (rj), emergency (rd), inpatient (ri), support unit (md).
CREATE TABLE IF NOT EXISTS rj_diagpasien (noreg varchar(15));
ALTER TABLE rj_diagpasien ADD COLUMN IF NOT EXISTS counter bigserial, ADD COLUMN IF NOT EXISTS norm varchar(15),
  ADD COLUMN IF NOT EXISTS nobukti varchar(15), ADD COLUMN IF NOT EXISTS kdjnsdiagnosa varchar(10),
  ADD COLUMN IF NOT EXISTS kddiagnosa varchar(10), ADD COLUMN IF NOT EXISTS kddiagkecelakaan varchar(10),
  ADD COLUMN IF NOT EXISTS kdmorf varchar(10), ADD COLUMN IF NOT EXISTS kasuslama boolean,
  ADD COLUMN IF NOT EXISTS kddokter varchar(10), ADD COLUMN IF NOT EXISTS legalitas boolean,
  ADD COLUMN IF NOT EXISTS kasus varchar(10), ADD COLUMN IF NOT EXISTS usrinsert varchar(10),
  ADD COLUMN IF NOT EXISTS tglinsert timestamp;
CREATE TABLE IF NOT EXISTS rd_diagpasien (noreg varchar(15));
ALTER TABLE rd_diagpasien ADD COLUMN IF NOT EXISTS counter bigserial, ADD COLUMN IF NOT EXISTS norm varchar(15),
  ADD COLUMN IF NOT EXISTS kdjnsdiagnosa varchar(10), ADD COLUMN IF NOT EXISTS kddiagnosa varchar(10),
  ADD COLUMN IF NOT EXISTS kddiagkecelakaan varchar(10), ADD COLUMN IF NOT EXISTS kdmorf varchar(10),
  ADD COLUMN IF NOT EXISTS kasuslama boolean, ADD COLUMN IF NOT EXISTS kddokter varchar(10),
  ADD COLUMN IF NOT EXISTS usrinsert varchar(10), ADD COLUMN IF NOT EXISTS tglinsert timestamp,
  ADD COLUMN IF NOT EXISTS usrupdate varchar(10), ADD COLUMN IF NOT EXISTS tglupdate timestamp;
CREATE TABLE IF NOT EXISTS ri_diagnosa (noreg varchar(15));
ALTER TABLE ri_diagnosa ADD COLUMN IF NOT EXISTS counter bigserial, ADD COLUMN IF NOT EXISTS jndiagnosa varchar(10),
  ADD COLUMN IF NOT EXISTS kddiagnosa varchar(10), ADD COLUMN IF NOT EXISTS kdmorf varchar(10),
  ADD COLUMN IF NOT EXISTS kasuslama boolean, ADD COLUMN IF NOT EXISTS kddokter varchar(10),
  ADD COLUMN IF NOT EXISTS kasus varchar(10), ADD COLUMN IF NOT EXISTS kddiagkecelakaan varchar(10),
  ADD COLUMN IF NOT EXISTS usrinsert varchar(10), ADD COLUMN IF NOT EXISTS tglinsert timestamp;
CREATE TABLE IF NOT EXISTS md_diagnosa (noreg varchar(15));
ALTER TABLE md_diagnosa ADD COLUMN IF NOT EXISTS counter bigserial, ADD COLUMN IF NOT EXISTS kdjnsdiagnosa varchar(10),
  ADD COLUMN IF NOT EXISTS kddiagnosa varchar(10), ADD COLUMN IF NOT EXISTS kddiagkecelakaan varchar(10),
  ADD COLUMN IF NOT EXISTS kdmorf varchar(10), ADD COLUMN IF NOT EXISTS kasuslama boolean,
  ADD COLUMN IF NOT EXISTS kddokter varchar(10), ADD COLUMN IF NOT EXISTS legalitas boolean,
  ADD COLUMN IF NOT EXISTS kasus varchar(10), ADD COLUMN IF NOT EXISTS tglinsert timestamp;

-- Procedures (operations) of a visit, and support-unit procedures keyed by a generated number.
CREATE TABLE IF NOT EXISTS rj_tindakan (counter bigserial PRIMARY KEY, norm varchar(15), noreg varchar(15),
  nobukti varchar(15), kdgoltindakan varchar(10), kdtindakan varchar(15), kdgolopr varchar(10), cito boolean,
  kdanestesi varchar(10), tglmulaiopr timestamp, tglakhiropr timestamp, jammulaiopr varchar(5), jamakhiropr varchar(5),
  keterangan varchar(120), kddokteropr varchar(10), kddokterans varchar(10), kdspesialisasi varchar(10),
  kdtempatopr varchar(10), usrinsert varchar(10), tglinsert timestamp, usrupdate varchar(10), tglupdate timestamp);
CREATE TABLE IF NOT EXISTS md_tindakan (counter bigserial PRIMARY KEY, noreg varchar(15), kdgoltindakan varchar(10),
  kdtindakan varchar(10), kdgolopr varchar(10), cito boolean, kdanestesi varchar(10), tglmulaiopr timestamp,
  tglakhiropr timestamp, jammulaiopr varchar(5), jamakhiropr varchar(5), keterangan varchar(120),
  kddokteropr varchar(10), kddokterans varchar(10), kdspesialisasi varchar(10), kdtempatopr varchar(10),
  usrinsert varchar(10), tglinsert timestamp, usrupdate varchar(10), tglupdate timestamp);
CREATE TABLE IF NOT EXISTS rd_tindakan (counter bigserial PRIMARY KEY, noreg varchar(15), norm varchar(15),
  kdtindakan varchar(10), kdgolopr varchar(10), kdanestesi varchar(10), tglopr timestamp, tglakhopr timestamp,
  jamopr varchar(5), jamakhopr varchar(5), kddropr varchar(10), kddranes varchar(10), cito boolean, keterangan text,
  smf varchar(10), tmpopr varchar(10));
CREATE TABLE IF NOT EXISTS ri_tindakan (counter bigserial PRIMARY KEY, noreg varchar(15), kdtindakan varchar(10),
  kdgolopr varchar(10), kdanestesi varchar(10), tglmulaioperasi timestamp, tglakhiroperasi timestamp,
  kddropr varchar(10), kddranes varchar(10), jammulaiopr varchar(5), jamakhiropr varchar(5), cito boolean,
  keterangan varchar(120), kdspesialisasi varchar(10), kdtempatopr varchar(10), usrinsert varchar(10),
  tglinsert timestamp, usrupdate varchar(10), tglupdate timestamp);
CREATE TABLE IF NOT EXISTS tindakanpenunjang (counter varchar(15) PRIMARY KEY, app varchar(10), kdpmedis varchar(10),
  noreg varchar(15), kddokter varchar(10), kdtindakan varchar(10), qtytindakan integer, kdaktiva varchar(10),
  qtyaktiva integer, tglmulaitindakan timestamp, tglakhirtindakan timestamp, jammulaitindakan varchar(5),
  jamakhirtindakan varchar(5), usrinsert varchar(10), tglinsert timestamp, usrupdate varchar(10), tglupdate timestamp);

-- Diagnosis master (Diagnosa, DiagnosaRI). Insert and InsertUpdate name the code @kodediagnosa, Delete @kddiagnosa.
CREATE OR REPLACE FUNCTION sprs_diagnosa_insert(kodediagnosa text DEFAULT NULL, nmdiagnosa text DEFAULT NULL,
  penyakit boolean DEFAULT NULL, urutmorb smallint DEFAULT NULL, nodtd text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  INSERT INTO diagnosa (kddiagnosa, nmdiagnosa, penyakit, urutmorb, nodtd) VALUES ($1, $2, $3, $4, $5) $$;
CREATE OR REPLACE FUNCTION sprs_diagnosa_update(kodediagnosa text DEFAULT NULL, nmdiagnosa text DEFAULT NULL,
  penyakit boolean DEFAULT NULL, urutmorb smallint DEFAULT NULL, nodtd text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE diagnosa SET nmdiagnosa = $2, penyakit = $3, urutmorb = $4, nodtd = $5 WHERE kddiagnosa = $1 $$;
CREATE OR REPLACE FUNCTION sprs_diagnosa_insertupdate(kodediagnosa text DEFAULT NULL, nmdiagnosa text DEFAULT NULL,
  penyakit boolean DEFAULT NULL, urutmorb smallint DEFAULT NULL, nodtd text DEFAULT NULL) RETURNS void LANGUAGE plpgsql AS $$
BEGIN
  PERFORM sprs_diagnosa_update(kodediagnosa, nmdiagnosa, penyakit, urutmorb, nodtd);
  IF NOT EXISTS (SELECT 1 FROM diagnosa d WHERE d.kddiagnosa = kodediagnosa) THEN
    PERFORM sprs_diagnosa_insert(kodediagnosa, nmdiagnosa, penyakit, urutmorb, nodtd);
  END IF;
END $$;
CREATE OR REPLACE FUNCTION sprs_diagnosa_delete(kddiagnosa text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM diagnosa WHERE kddiagnosa = $1 $$;
CREATE OR REPLACE FUNCTION sprs_diagnosa_deletebykode(kodediagnosa text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM diagnosa WHERE kddiagnosa = $1 $$;
-- Diagnosa calls it without parameters, DiagnosaRI with @noreg: both get the whole master list.
CREATE OR REPLACE FUNCTION sprs_diagnosa_selectall(noreg text DEFAULT NULL) RETURNS SETOF diagnosa LANGUAGE sql AS $$
  SELECT * FROM diagnosa ORDER BY kddiagnosa $$;
CREATE OR REPLACE FUNCTION sprm_dynamic_get_diagnose(kddiagnosa text DEFAULT NULL, kdfield text DEFAULT NULL)
  RETURNS TABLE(value text) LANGUAGE plpgsql AS $$
BEGIN
  RETURN QUERY EXECUTE format('SELECT %I::text FROM diagnosa WHERE kddiagnosa = $1', lower(kdfield)) USING kddiagnosa;
END $$;
-- Diagnoses of one unit (module RJ_/RD_/RI_/MD_) with their registration; pilihtgl '1' compares the given
-- date with the registration date, anything else with the date the diagnosis was recorded.
CREATE OR REPLACE FUNCTION sprm_registrasi_selectbytgldiagnosarm(module text DEFAULT NULL, pilihtgl text DEFAULT NULL,
  tglregistrasi timestamp DEFAULT NULL) RETURNS TABLE(noreg text, norm text, tglreg timestamp, kddiagnosa text,
  nmdiagnosa text, kdjnsdiagnosa text, tgldiagnosa timestamp) LANGUAGE sql AS $$
  SELECT d.noreg::text, r.norm::text, r.tgl::timestamp, d.kddiagnosa::text, m.nmdiagnosa::text, d.jns::text, d.tglinsert
  FROM (SELECT 'RJ' app, noreg, kddiagnosa, kdjnsdiagnosa jns, tglinsert FROM rj_diagpasien
        UNION ALL SELECT 'RD', noreg, kddiagnosa, kdjnsdiagnosa, tglinsert FROM rd_diagpasien
        UNION ALL SELECT 'RI', noreg, kddiagnosa, jndiagnosa, tglinsert FROM ri_diagnosa
        UNION ALL SELECT 'MD', noreg, kddiagnosa, kdjnsdiagnosa, tglinsert FROM md_diagnosa) d
  JOIN (SELECT 'RJ' app, noreg, norm, tglregistrasi tgl FROM rj_reg UNION ALL SELECT 'RD', noreg, norm, tgldatang FROM rd_reg
        UNION ALL SELECT 'RI', noreg, norm, tglmasuk FROM ri_reg UNION ALL SELECT 'MD', noreg, norm, tgltrans FROM md_reg) r
    ON r.app = d.app AND r.noreg = d.noreg
  LEFT JOIN diagnosa m ON m.kddiagnosa = d.kddiagnosa
  WHERE d.app = upper(left($1, 2)) AND (CASE WHEN $2 = '1' THEN r.tgl ELSE d.tglinsert END)::date = $3::date
  ORDER BY d.noreg, d.kddiagnosa $$;

-- Outpatient diagnoses (DiagnosaPasien).
CREATE OR REPLACE FUNCTION sprj_diagpsn_insert(norm text DEFAULT NULL, noreg text DEFAULT NULL, nobukti text DEFAULT NULL,
  kdjndiag text DEFAULT NULL, kddiagnosa text DEFAULT NULL, kddiagkecelakaan text DEFAULT NULL, kdmorf text DEFAULT NULL,
  kasuslama boolean DEFAULT NULL, kddokter text DEFAULT NULL, legalitas boolean DEFAULT NULL, kasus text DEFAULT NULL,
  usrinsert text DEFAULT NULL) RETURNS TABLE(counter numeric) LANGUAGE sql AS $$
  INSERT INTO rj_diagpasien (norm, noreg, nobukti, kdjnsdiagnosa, kddiagnosa, kddiagkecelakaan, kdmorf, kasuslama,
    kddokter, legalitas, kasus, usrinsert, tglinsert)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, now()) RETURNING counter::numeric $$;
CREATE OR REPLACE FUNCTION sprj_diagpsn_update(counter numeric DEFAULT NULL, kdjnsdiagnosa text DEFAULT NULL,
  kddiagnosa text DEFAULT NULL, kddiagkecelakaan text DEFAULT NULL, kdmorf text DEFAULT NULL, kasuslama boolean DEFAULT NULL,
  kddokter text DEFAULT NULL, legalitas boolean DEFAULT NULL, kasus text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE rj_diagpasien SET kdjnsdiagnosa = $2, kddiagnosa = $3, kddiagkecelakaan = $4, kdmorf = $5, kasuslama = $6,
    kddokter = $7, legalitas = $8, kasus = $9 WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION sprj_diagpsn_deletebycounter(counter numeric DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM rj_diagpasien WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION sprj_diagpsn_deletebykeys4(noreg text DEFAULT NULL, nobukti text DEFAULT NULL,
  kdjnsdiagnosa text DEFAULT NULL, kddiagnosa text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM rj_diagpasien WHERE noreg = $1 AND nobukti = $2 AND kdjnsdiagnosa = $3 AND kddiagnosa = $4 $$;
CREATE OR REPLACE FUNCTION sprj_diagpsn_selectbynoregnobukti(noreg text DEFAULT NULL, nobukti text DEFAULT NULL)
  RETURNS SETOF rj_diagpasien LANGUAGE sql AS $$ SELECT * FROM rj_diagpasien WHERE noreg = $1 AND nobukti = $2 ORDER BY counter $$;
CREATE OR REPLACE FUNCTION sprj_diagnosa_selectbykddiagnosannoreg(noreg text DEFAULT NULL, kddiagnosa text DEFAULT NULL)
  RETURNS SETOF rj_diagpasien LANGUAGE sql AS $$ SELECT * FROM rj_diagpasien WHERE noreg = $1 AND kddiagnosa = $2 ORDER BY counter $$;
-- Earlier cases: the patient's outpatient rows with the same diagnosis.
CREATE OR REPLACE FUNCTION sprj_selectdiag_forkasuslama(norm text DEFAULT NULL, kddiagnosa text DEFAULT NULL)
  RETURNS SETOF rj_diagpasien LANGUAGE sql AS $$ SELECT * FROM rj_diagpasien WHERE norm = $1 AND kddiagnosa = $2 ORDER BY counter $$;

-- Emergency diagnoses (DiagnosaRD, DiagnosaPasien.InsertRD).
CREATE OR REPLACE FUNCTION sprd_diagpasien_insert(noreg text DEFAULT NULL, jndiagnosa text DEFAULT NULL,
  kddiagnosa text DEFAULT NULL, kddiagkecelakaan text DEFAULT NULL, kdmorf text DEFAULT NULL, kasuslama boolean DEFAULT NULL,
  kddokter text DEFAULT NULL, usrinsert text DEFAULT NULL, norm text DEFAULT NULL) RETURNS TABLE(counter numeric)
  LANGUAGE sql AS $$
  INSERT INTO rd_diagpasien (noreg, kdjnsdiagnosa, kddiagnosa, kddiagkecelakaan, kdmorf, kasuslama, kddokter, usrinsert,
    norm, tglinsert) VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, now()) RETURNING counter::numeric $$;
CREATE OR REPLACE FUNCTION sprd_diagpasien_update(counter numeric DEFAULT NULL, noreg text DEFAULT NULL,
  jndiagnosa text DEFAULT NULL, kddiagnosa text DEFAULT NULL, kddiagkecelakaan text DEFAULT NULL, kdmorf text DEFAULT NULL,
  kasuslama boolean DEFAULT NULL, kddokter text DEFAULT NULL, usrupdate text DEFAULT NULL, norm text DEFAULT NULL)
  RETURNS void LANGUAGE sql AS $$
  UPDATE rd_diagpasien SET noreg = $2, kdjnsdiagnosa = $3, kddiagnosa = $4, kddiagkecelakaan = $5, kdmorf = $6,
    kasuslama = $7, kddokter = $8, usrupdate = $9, norm = $10, tglupdate = now() WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION sprd_diagpasien_delete(counter numeric DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM rd_diagpasien WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION sprd_diagpasien_selectall() RETURNS SETOF rd_diagpasien LANGUAGE sql AS $$
  SELECT * FROM rd_diagpasien ORDER BY counter $$;
CREATE OR REPLACE FUNCTION sprd_diagpasien_selectbycounter(counter numeric DEFAULT NULL) RETURNS SETOF rd_diagpasien
  LANGUAGE sql AS $$ SELECT * FROM rd_diagpasien WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION sprd_diagpasien_selectbynoreg(noreg text DEFAULT NULL) RETURNS SETOF rd_diagpasien
  LANGUAGE sql AS $$ SELECT * FROM rd_diagpasien WHERE noreg = $1 ORDER BY counter $$;
CREATE OR REPLACE FUNCTION sprd_diagpasien_selectbykddiagnosannoreg(noreg text DEFAULT NULL, kddiagnosa text DEFAULT NULL)
  RETURNS SETOF rd_diagpasien LANGUAGE sql AS $$ SELECT * FROM rd_diagpasien WHERE noreg = $1 AND kddiagnosa = $2 ORDER BY counter $$;
-- The main diagnosis is the one whose kind is the setvar kdjnsdiagutama.
CREATE OR REPLACE FUNCTION sprd_diagpasien_selectbynoregdiagnosautama(noreg text DEFAULT NULL) RETURNS SETOF rd_diagpasien
  LANGUAGE sql AS $$ SELECT * FROM rd_diagpasien WHERE noreg = $1
  AND kdjnsdiagnosa IN (SELECT nilai FROM setvar WHERE kode = 'kdjnsdiagutama' AND app = 'RS_') ORDER BY counter $$;
CREATE OR REPLACE FUNCTION sprd_selectfor_kasuslama(norm text DEFAULT NULL, kddiagnosa text DEFAULT NULL)
  RETURNS SETOF rd_diagpasien LANGUAGE sql AS $$ SELECT * FROM rd_diagpasien WHERE norm = $1 AND kddiagnosa = $2 ORDER BY counter $$;

-- Inpatient diagnoses (DiagnosaPasien.InsertRI/SelectAll/SelectByNoReg, DiagnosaRI). A non-zero @counter is kept.
CREATE OR REPLACE FUNCTION spri_diagnosa_insert(counter numeric DEFAULT NULL, noreg text DEFAULT NULL,
  jndiagnosa text DEFAULT NULL, kddiagnosa text DEFAULT NULL, kdmorf text DEFAULT NULL, kasuslama boolean DEFAULT NULL,
  kddokter text DEFAULT NULL, kasus text DEFAULT NULL, usrinsert text DEFAULT NULL, kddiagkecelakaan text DEFAULT NULL)
  RETURNS void LANGUAGE sql AS $$
  INSERT INTO ri_diagnosa (counter, noreg, jndiagnosa, kddiagnosa, kdmorf, kasuslama, kddokter, kasus, usrinsert,
    kddiagkecelakaan, tglinsert)
  VALUES (COALESCE(NULLIF($1, 0), nextval(pg_get_serial_sequence('ri_diagnosa', 'counter'))), $2, $3, $4, $5, $6, $7, $8,
    $9, $10, now()) $$;
CREATE OR REPLACE FUNCTION spri_diagnosa_delete(counter numeric DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM ri_diagnosa WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION spri_diagnosa_selectall() RETURNS SETOF ri_diagnosa LANGUAGE sql AS $$
  SELECT * FROM ri_diagnosa ORDER BY counter $$;
CREATE OR REPLACE FUNCTION spri_diagnosa_selectbynoreg(noreg text DEFAULT NULL) RETURNS SETOF ri_diagnosa
  LANGUAGE sql AS $$ SELECT * FROM ri_diagnosa WHERE noreg = $1 ORDER BY counter $$;

-- Support-unit diagnoses (DiagnosaMD).
CREATE OR REPLACE FUNCTION spmd_diagnosa_insert(noreg text DEFAULT NULL, kdjndiag text DEFAULT NULL,
  kddiagnosa text DEFAULT NULL, kddiagkecelakaan text DEFAULT NULL, kdmorf text DEFAULT NULL, kasuslama boolean DEFAULT NULL,
  kddokter text DEFAULT NULL, legalitas boolean DEFAULT NULL, kasus text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  INSERT INTO md_diagnosa (noreg, kdjnsdiagnosa, kddiagnosa, kddiagkecelakaan, kdmorf, kasuslama, kddokter, legalitas,
    kasus, tglinsert) VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, now()) $$;
CREATE OR REPLACE FUNCTION spmd_diagnosa_update(kdjndiag text DEFAULT NULL, kddiagnosa text DEFAULT NULL,
  kddiagkecelakaan text DEFAULT NULL, kdmorf text DEFAULT NULL, kasuslama boolean DEFAULT NULL, kddokter text DEFAULT NULL,
  counter numeric DEFAULT NULL, legalitas boolean DEFAULT NULL, kasus text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE md_diagnosa SET kdjnsdiagnosa = $1, kddiagnosa = $2, kddiagkecelakaan = $3, kdmorf = $4, kasuslama = $5,
    kddokter = $6, legalitas = $8, kasus = $9 WHERE counter = $7 $$;
CREATE OR REPLACE FUNCTION spmd_diagnosa_delete(counter numeric DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM md_diagnosa WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION spmd_diagnosa_selectall() RETURNS SETOF md_diagnosa LANGUAGE sql AS $$
  SELECT * FROM md_diagnosa ORDER BY counter $$;
CREATE OR REPLACE FUNCTION spmd_diagnosa_selectbynoreg(noreg text DEFAULT NULL) RETURNS SETOF md_diagnosa
  LANGUAGE sql AS $$ SELECT * FROM md_diagnosa WHERE noreg = $1 ORDER BY counter $$;

-- Outpatient procedures (TindakanPasien, DiagnosaPasien.SelectTindakanByNoRegNNoBukti).
CREATE OR REPLACE FUNCTION sprj_tindakan_insert(norm text DEFAULT NULL, noreg text DEFAULT NULL, nobukti text DEFAULT NULL,
  kdgoltindakan text DEFAULT NULL, kdtindakan text DEFAULT NULL, kdgolopr text DEFAULT NULL, cito boolean DEFAULT NULL,
  kdanestesi text DEFAULT NULL, tglmulaiopr timestamp DEFAULT NULL, tglakhiropr timestamp DEFAULT NULL,
  jammulaiopr text DEFAULT NULL, jamakhiropr text DEFAULT NULL, keterangan text DEFAULT NULL, kddokteropr text DEFAULT NULL,
  kddokterans text DEFAULT NULL, kdspesialisasi text DEFAULT NULL, kdtempatopr text DEFAULT NULL,
  usrinsert text DEFAULT NULL) RETURNS TABLE(counter numeric) LANGUAGE sql AS $$
  INSERT INTO rj_tindakan (norm, noreg, nobukti, kdgoltindakan, kdtindakan, kdgolopr, cito, kdanestesi, tglmulaiopr,
    tglakhiropr, jammulaiopr, jamakhiropr, keterangan, kddokteropr, kddokterans, kdspesialisasi, kdtempatopr, usrinsert,
    tglinsert) VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, now())
  RETURNING counter::numeric $$;
CREATE OR REPLACE FUNCTION sprj_tindakan_update(kdgoltindakan text DEFAULT NULL, kdtindakan text DEFAULT NULL,
  kdgolopr text DEFAULT NULL, cito boolean DEFAULT NULL, kdanestesi text DEFAULT NULL, tglmulaiopr timestamp DEFAULT NULL,
  tglakhiropr timestamp DEFAULT NULL, jammulaiopr text DEFAULT NULL, jamakhiropr text DEFAULT NULL,
  keterangan text DEFAULT NULL, kddokteropr text DEFAULT NULL, kddokterans text DEFAULT NULL,
  kdspesialisasi text DEFAULT NULL, kdtempatopr text DEFAULT NULL, usrupdate text DEFAULT NULL,
  counter numeric DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE rj_tindakan SET kdgoltindakan = $1, kdtindakan = $2, kdgolopr = $3, cito = $4, kdanestesi = $5, tglmulaiopr = $6,
    tglakhiropr = $7, jammulaiopr = $8, jamakhiropr = $9, keterangan = $10, kddokteropr = $11, kddokterans = $12,
    kdspesialisasi = $13, kdtempatopr = $14, usrupdate = $15, tglupdate = now() WHERE counter = $16 $$;
CREATE OR REPLACE FUNCTION sprj_tindakan_deletebycounter(counter numeric DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM rj_tindakan WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION sprj_tindakan_delete(noreg text DEFAULT NULL, nobukti text DEFAULT NULL,
  kdtindakan text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM rj_tindakan WHERE noreg = $1 AND nobukti = $2 AND kdtindakan = $3 $$;
CREATE OR REPLACE FUNCTION sprj_tindakan_selectbynoreg(noreg text DEFAULT NULL) RETURNS SETOF rj_tindakan
  LANGUAGE sql AS $$ SELECT * FROM rj_tindakan WHERE noreg = $1 ORDER BY counter $$;
CREATE OR REPLACE FUNCTION sprj_tindakan_selectbynoregnobukti(noreg text DEFAULT NULL, nobukti text DEFAULT NULL)
  RETURNS SETOF rj_tindakan LANGUAGE sql AS $$ SELECT * FROM rj_tindakan WHERE noreg = $1 AND nobukti = $2 ORDER BY counter $$;

-- Support-unit procedures (TindakkanMD).
CREATE OR REPLACE FUNCTION spmd_tindakan_insert(noreg text DEFAULT NULL, kdgoltindakan text DEFAULT NULL,
  kdtindakan text DEFAULT NULL, kdgolopr text DEFAULT NULL, cito boolean DEFAULT NULL, kdanestesi text DEFAULT NULL,
  tglmulaiopr timestamp DEFAULT NULL, tglakhiropr timestamp DEFAULT NULL, jammulaiopr text DEFAULT NULL,
  jamakhiropr text DEFAULT NULL, keterangan text DEFAULT NULL, kddokteropr text DEFAULT NULL, kddokterans text DEFAULT NULL,
  kdspesialisasi text DEFAULT NULL, kdtempatopr text DEFAULT NULL, usrinsert text DEFAULT NULL)
  RETURNS void LANGUAGE sql AS $$
  INSERT INTO md_tindakan (noreg, kdgoltindakan, kdtindakan, kdgolopr, cito, kdanestesi, tglmulaiopr, tglakhiropr,
    jammulaiopr, jamakhiropr, keterangan, kddokteropr, kddokterans, kdspesialisasi, kdtempatopr, usrinsert, tglinsert)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, now()) $$;
CREATE OR REPLACE FUNCTION spmd_tindakan_update(noreg text DEFAULT NULL, kdgoltindakan text DEFAULT NULL,
  kdtindakan text DEFAULT NULL, kdgolopr text DEFAULT NULL, cito boolean DEFAULT NULL, kdanestesi text DEFAULT NULL,
  tglmulaiopr timestamp DEFAULT NULL, tglakhiropr timestamp DEFAULT NULL, jammulaiopr text DEFAULT NULL,
  jamakhiropr text DEFAULT NULL, keterangan text DEFAULT NULL, kddokteropr text DEFAULT NULL, kddokterans text DEFAULT NULL,
  kdspesialisasi text DEFAULT NULL, kdtempatopr text DEFAULT NULL, usrupdate text DEFAULT NULL,
  counter numeric DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE md_tindakan SET noreg = $1, kdgoltindakan = $2, kdtindakan = $3, kdgolopr = $4, cito = $5, kdanestesi = $6,
    tglmulaiopr = $7, tglakhiropr = $8, jammulaiopr = $9, jamakhiropr = $10, keterangan = $11, kddokteropr = $12,
    kddokterans = $13, kdspesialisasi = $14, kdtempatopr = $15, usrupdate = $16, tglupdate = now() WHERE counter = $17 $$;
CREATE OR REPLACE FUNCTION spmd_tindakan_delete(counter numeric DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM md_tindakan WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION spmd_tindakan_selectbynoreg(noreg text DEFAULT NULL) RETURNS SETOF md_tindakan
  LANGUAGE sql AS $$ SELECT * FROM md_tindakan WHERE noreg = $1 ORDER BY counter $$;
CREATE OR REPLACE FUNCTION spmd_tindakan_selectall() RETURNS SETOF md_tindakan LANGUAGE sql AS $$
  SELECT * FROM md_tindakan ORDER BY counter $$;

-- Support procedures keyed by the number NewCounter builds (TindakkanPenunjang).
CREATE OR REPLACE FUNCTION sprm_tindakanpenunjang_insert(counter text DEFAULT NULL, app text DEFAULT NULL,
  kdpmedis text DEFAULT NULL, noreg text DEFAULT NULL, kddokter text DEFAULT NULL, kdtindakan text DEFAULT NULL,
  qtytindakan integer DEFAULT NULL, kdaktiva text DEFAULT NULL, qtyaktiva integer DEFAULT NULL,
  tglmulaitindakan timestamp DEFAULT NULL, tglakhirtindakan timestamp DEFAULT NULL, jammulaitindakan text DEFAULT NULL,
  jamakhirtindakan text DEFAULT NULL, usrinsert text DEFAULT NULL, usrupdate text DEFAULT NULL)
  RETURNS void LANGUAGE sql AS $$
  INSERT INTO tindakanpenunjang (counter, app, kdpmedis, noreg, kddokter, kdtindakan, qtytindakan, kdaktiva, qtyaktiva,
    tglmulaitindakan, tglakhirtindakan, jammulaitindakan, jamakhirtindakan, usrinsert, tglinsert, usrupdate, tglupdate)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, now(), $15, now()) $$;
CREATE OR REPLACE FUNCTION sprm_tindakanpenunjang_update(counter text DEFAULT NULL, app text DEFAULT NULL,
  kdpmedis text DEFAULT NULL, noreg text DEFAULT NULL, kddokter text DEFAULT NULL, kdtindakan text DEFAULT NULL,
  qtytindakan integer DEFAULT NULL, kdaktiva text DEFAULT NULL, qtyaktiva integer DEFAULT NULL,
  tglmulaitindakan timestamp DEFAULT NULL, tglakhirtindakan timestamp DEFAULT NULL, jammulaitindakan text DEFAULT NULL,
  jamakhirtindakan text DEFAULT NULL, usrupdate text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE tindakanpenunjang SET app = $2, kdpmedis = $3, noreg = $4, kddokter = $5, kdtindakan = $6, qtytindakan = $7,
    kdaktiva = $8, qtyaktiva = $9, tglmulaitindakan = $10, tglakhirtindakan = $11, jammulaitindakan = $12,
    jamakhirtindakan = $13, usrupdate = $14, tglupdate = now() WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION sprm_tindakanpenunjang_delete(counter text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM tindakanpenunjang WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION sprm_tindakanpenunjang_selectbynoregapp(app text DEFAULT NULL, noreg text DEFAULT NULL)
  RETURNS SETOF tindakanpenunjang LANGUAGE sql AS $$
  SELECT * FROM tindakanpenunjang WHERE app = $1 AND noreg = $2 ORDER BY counter $$;
CREATE OR REPLACE FUNCTION sprm_tindakanpenunjang_selectall() RETURNS SETOF tindakanpenunjang LANGUAGE sql AS $$
  SELECT * FROM tindakanpenunjang ORDER BY counter $$;
CREATE OR REPLACE FUNCTION sprm_tindakanpenunjang_selectone(counter text DEFAULT NULL) RETURNS SETOF tindakanpenunjang
  LANGUAGE sql AS $$ SELECT * FROM tindakanpenunjang WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION sprm_tindakanpenunjang_maxcounter() RETURNS TABLE(countermax text) LANGUAGE sql AS $$
  SELECT max(counter)::text FROM tindakanpenunjang $$;

-- Emergency procedures (TindakkanRD).
CREATE OR REPLACE FUNCTION sprd_tindakan_insert(noreg text DEFAULT NULL, kdtindakan text DEFAULT NULL,
  kdgolopr text DEFAULT NULL, kdanestesi text DEFAULT NULL, tglopr timestamp DEFAULT NULL, tglakhopr timestamp DEFAULT NULL,
  jamopr text DEFAULT NULL, jamakhopr text DEFAULT NULL, kddropr text DEFAULT NULL, kddranes text DEFAULT NULL,
  cito boolean DEFAULT NULL, norm text DEFAULT NULL, keterangan text DEFAULT NULL, smf text DEFAULT NULL,
  tmpopr text DEFAULT NULL) RETURNS TABLE(counter numeric) LANGUAGE sql AS $$
  INSERT INTO rd_tindakan (noreg, kdtindakan, kdgolopr, kdanestesi, tglopr, tglakhopr, jamopr, jamakhopr, kddropr,
    kddranes, cito, norm, keterangan, smf, tmpopr)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15) RETURNING counter::numeric $$;
CREATE OR REPLACE FUNCTION sprd_tindakan_update(counter numeric DEFAULT NULL, noreg text DEFAULT NULL,
  kdtindakan text DEFAULT NULL, kdgolopr text DEFAULT NULL, kdanestesi text DEFAULT NULL, tglopr timestamp DEFAULT NULL,
  tglakhopr timestamp DEFAULT NULL, jamopr text DEFAULT NULL, jamakhopr text DEFAULT NULL, kddropr text DEFAULT NULL,
  kddranes text DEFAULT NULL, cito boolean DEFAULT NULL, norm text DEFAULT NULL, keterangan text DEFAULT NULL,
  smf text DEFAULT NULL, tmpopr text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE rd_tindakan SET noreg = $2, kdtindakan = $3, kdgolopr = $4, kdanestesi = $5, tglopr = $6, tglakhopr = $7,
    jamopr = $8, jamakhopr = $9, kddropr = $10, kddranes = $11, cito = $12, norm = $13, keterangan = $14, smf = $15,
    tmpopr = $16 WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION sprd_tindakan_delete(counter numeric DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM rd_tindakan WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION sprd_tindakan_selectbynoreg(noreg text DEFAULT NULL) RETURNS SETOF rd_tindakan
  LANGUAGE sql AS $$ SELECT * FROM rd_tindakan WHERE noreg = $1 ORDER BY counter $$;
CREATE OR REPLACE FUNCTION sprd_tindakan_selectall() RETURNS SETOF rd_tindakan LANGUAGE sql AS $$
  SELECT * FROM rd_tindakan ORDER BY counter $$;

-- Inpatient procedures (TindakkanRI).
CREATE OR REPLACE FUNCTION spri_tindakan_insert(noreg text DEFAULT NULL, kdtindakan text DEFAULT NULL,
  kdgolopr text DEFAULT NULL, kdanestesi text DEFAULT NULL, tglmulaioperasi timestamp DEFAULT NULL,
  tglakhiroperasi timestamp DEFAULT NULL, kddropr text DEFAULT NULL, kddranes text DEFAULT NULL,
  jammulaiopr text DEFAULT NULL, jamakhiropr text DEFAULT NULL, cito boolean DEFAULT NULL, keterangan text DEFAULT NULL,
  kdspesialisasi text DEFAULT NULL, kdtempatopr text DEFAULT NULL, usrinsert text DEFAULT NULL,
  usrupdate text DEFAULT NULL) RETURNS TABLE(counter numeric) LANGUAGE sql AS $$
  INSERT INTO ri_tindakan (noreg, kdtindakan, kdgolopr, kdanestesi, tglmulaioperasi, tglakhiroperasi, kddropr, kddranes,
    jammulaiopr, jamakhiropr, cito, keterangan, kdspesialisasi, kdtempatopr, usrinsert, tglinsert, usrupdate, tglupdate)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, now(), $16, now()) RETURNING counter::numeric $$;
CREATE OR REPLACE FUNCTION spri_tindakan_update(counter numeric DEFAULT NULL, noreg text DEFAULT NULL,
  kdtindakan text DEFAULT NULL, kdgolopr text DEFAULT NULL, kdanestesi text DEFAULT NULL,
  tglmulaioperasi timestamp DEFAULT NULL, tglakhiroperasi timestamp DEFAULT NULL, kddropr text DEFAULT NULL,
  kddranes text DEFAULT NULL, jammulaiopr text DEFAULT NULL, jamakhiropr text DEFAULT NULL, cito boolean DEFAULT NULL,
  keterangan text DEFAULT NULL, kdspesialisasi text DEFAULT NULL, kdtempatopr text DEFAULT NULL,
  usrupdate text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE ri_tindakan SET noreg = $2, kdtindakan = $3, kdgolopr = $4, kdanestesi = $5, tglmulaioperasi = $6,
    tglakhiroperasi = $7, kddropr = $8, kddranes = $9, jammulaiopr = $10, jamakhiropr = $11, cito = $12, keterangan = $13,
    kdspesialisasi = $14, kdtempatopr = $15, usrupdate = $16, tglupdate = now() WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION spri_tindakan_delete(counter numeric DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  DELETE FROM ri_tindakan WHERE counter = $1 $$;
CREATE OR REPLACE FUNCTION spri_tindakan_selectbynoreg(noreg text DEFAULT NULL) RETURNS SETOF ri_tindakan
  LANGUAGE sql AS $$ SELECT * FROM ri_tindakan WHERE noreg = $1 ORDER BY counter $$;
CREATE OR REPLACE FUNCTION spri_tindakan_selectall() RETURNS SETOF ri_tindakan LANGUAGE sql AS $$
  SELECT * FROM ri_tindakan ORDER BY counter $$;
