-- Insurance bridge (BPJSRegistration): the SEP row of a registration, SEP approval requests, outgoing referrals,
-- and the settings that point BPJSIntegration at the web-service stand-in stubs/vclaim (its data.json holds the
-- same consumer id and secret).

INSERT INTO setvar (app, kode, nama, nilai) VALUES
  ('RS_', 'BPJS_URL', 'URL web service BPJS', 'http://127.0.0.1:18080/'),
  ('RS_', 'BPJS_ConsumerID', 'Consumer ID BPJS', '21095'),
  ('RS_', 'BPJS_ConsumerSecret', 'Consumer secret BPJS', 'his-vclaim-local'),
  ('RS_', 'kdRS_BPJS', 'Kode PPK rumah sakit', '0101R001')
ON CONFLICT DO NOTHING;

CREATE TABLE IF NOT EXISTS bpjs_reg (
  noreg text, asalpasien text, norm text, nokartu text, nik text, nama text, sex text, tgllahir timestamp, pisat text,
  nosep text, tglsep timestamp, norujukan text, tglrujukan timestamp, kdrujukan text, nmrujukan text, jnspelayanan text,
  jnspeserta text, kdklstanggungan text, nmklstanggungan text, kdpoliklinik text, nmpoliklinik text, kddiagnosa text,
  nmdiagnosa text, keluhan text, catatan text, usrinsert text, tglinsert timestamp, usrupdate text, tglupdate timestamp,
  isdeleted boolean DEFAULT false, kdklsrawat text, nmklsrawat text, tglpulang timestamp, iscob boolean, iskasus boolean,
  ppktk text, tglcetakkartu timestamp, tmt text, tat text, usrprint text, tgllastprint timestamp, printcount numeric,
  asalrujukan text, penjamin text, notlp text, iseksekutif boolean, tglkll text, ketkll text, propinsi text,
  kabupaten text, kecamatan text, skdp text, suplesi boolean, nosuplesi text, isprb boolean, kddpjp text, nmdpjp text,
  nokunjungan text, iskatarak boolean, dinsos text);

CREATE TABLE IF NOT EXISTS bpjs_pengajuan (
  counter serial PRIMARY KEY, nokartu text, tglsep timestamp, nama text, kdjenispelayanan text, nmjenispelayanan text,
  keterangan text, isapprove boolean, petugas text, tglinsert timestamp DEFAULT now());

CREATE TABLE IF NOT EXISTS bpjs_rujukan (
  norujukan text PRIMARY KEY, nosep text, tglrujukan timestamp, jnspelayanan text, tiperujukan text, rujukke text,
  polike text, kddiagnosarujukan text, catatan text, usrinsert text, tglinsert timestamp, usrupdate text,
  tglupdate timestamp, isdeleted boolean DEFAULT false);

CREATE OR REPLACE FUNCTION sprs_bpjsinsert(noreg text DEFAULT NULL, asalpasien text DEFAULT NULL, norm text DEFAULT NULL,
  nokartu text DEFAULT NULL, nik text DEFAULT NULL, nama text DEFAULT NULL, sex text DEFAULT NULL, tgllahir timestamp DEFAULT NULL,
  pisat text DEFAULT NULL, nosep text DEFAULT NULL, tglsep timestamp DEFAULT NULL, norujukan text DEFAULT NULL,
  tglrujukan timestamp DEFAULT NULL, kdrujukan text DEFAULT NULL, nmrujukan text DEFAULT NULL, jnspelayanan text DEFAULT NULL,
  jnspeserta text DEFAULT NULL, kdklstanggungan text DEFAULT NULL, nmklstanggungan text DEFAULT NULL, kdpoliklinik text DEFAULT NULL,
  nmpoliklinik text DEFAULT NULL, kddiagnosa text DEFAULT NULL, nmdiagnosa text DEFAULT NULL, keluhan text DEFAULT NULL,
  catatan text DEFAULT NULL, usrinsert text DEFAULT NULL, tglinsert timestamp DEFAULT NULL, usrupdate text DEFAULT NULL,
  tglupdate timestamp DEFAULT NULL, isdeleted boolean DEFAULT NULL, kdklsrawat text DEFAULT NULL, nmklsrawat text DEFAULT NULL,
  tglpulang timestamp DEFAULT NULL, iscob boolean DEFAULT NULL, iskasus boolean DEFAULT NULL, ppktk text DEFAULT NULL,
  tglcetakkartu timestamp DEFAULT NULL, tmt text DEFAULT NULL, tat text DEFAULT NULL, usrprint text DEFAULT NULL,
  tgllastprint timestamp DEFAULT NULL, printcount numeric DEFAULT NULL, asalrujukan text DEFAULT NULL, penjamin text DEFAULT NULL,
  notlp text DEFAULT NULL, iseksekutif boolean DEFAULT NULL, tglkll text DEFAULT NULL, ketkll text DEFAULT NULL,
  propinsi text DEFAULT NULL, kabupaten text DEFAULT NULL, kecamatan text DEFAULT NULL, skdp text DEFAULT NULL,
  suplesi boolean DEFAULT NULL, nosuplesi text DEFAULT NULL, isprb boolean DEFAULT NULL, kddpjp text DEFAULT NULL,
  nmdpjp text DEFAULT NULL, nokunjungan text DEFAULT NULL, iskatarak boolean DEFAULT NULL, dinsos text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO bpjs_reg VALUES (noreg, asalpasien, norm, nokartu, nik, nama, sex, tgllahir, pisat, nosep, tglsep, norujukan,
    tglrujukan, kdrujukan, nmrujukan, jnspelayanan, jnspeserta, kdklstanggungan, nmklstanggungan, kdpoliklinik, nmpoliklinik,
    kddiagnosa, nmdiagnosa, keluhan, catatan, usrinsert, coalesce(tglinsert, now()), usrupdate, tglupdate,
    coalesce(isdeleted, false), kdklsrawat, nmklsrawat, tglpulang, iscob, iskasus, ppktk, tglcetakkartu, tmt, tat, usrprint,
    tgllastprint, coalesce(printcount, 0), asalrujukan, penjamin, notlp, iseksekutif, tglkll, ketkll, propinsi, kabupaten,
    kecamatan, skdp, suplesi, nosuplesi, isprb, kddpjp, nmdpjp, nokunjungan, iskatarak, dinsos);
$$;

-- The registration's live SEP row takes the values sent; skdp, isPRB, noKunjungan and dinsos are not sent and stay.
CREATE OR REPLACE FUNCTION sprs_bpjsupdate(noreg text DEFAULT NULL, asalpasien text DEFAULT NULL, norm text DEFAULT NULL,
  nokartu text DEFAULT NULL, nik text DEFAULT NULL, nama text DEFAULT NULL, sex text DEFAULT NULL, tgllahir timestamp DEFAULT NULL,
  pisat text DEFAULT NULL, nosep text DEFAULT NULL, tglsep timestamp DEFAULT NULL, norujukan text DEFAULT NULL,
  tglrujukan timestamp DEFAULT NULL, kdrujukan text DEFAULT NULL, nmrujukan text DEFAULT NULL, jnspelayanan text DEFAULT NULL,
  jnspeserta text DEFAULT NULL, kdklstanggungan text DEFAULT NULL, nmklstanggungan text DEFAULT NULL, kdpoliklinik text DEFAULT NULL,
  nmpoliklinik text DEFAULT NULL, kddiagnosa text DEFAULT NULL, nmdiagnosa text DEFAULT NULL, keluhan text DEFAULT NULL,
  catatan text DEFAULT NULL, usrinsert text DEFAULT NULL, tglinsert timestamp DEFAULT NULL, usrupdate text DEFAULT NULL,
  tglupdate timestamp DEFAULT NULL, isdeleted boolean DEFAULT NULL, kdklsrawat text DEFAULT NULL, nmklsrawat text DEFAULT NULL,
  tglpulang timestamp DEFAULT NULL, iscob boolean DEFAULT NULL, iskasus boolean DEFAULT NULL, ppktk text DEFAULT NULL,
  tglcetakkartu timestamp DEFAULT NULL, tmt text DEFAULT NULL, tat text DEFAULT NULL, usrprint text DEFAULT NULL,
  tgllastprint timestamp DEFAULT NULL, printcount numeric DEFAULT NULL, asalrujukan text DEFAULT NULL, penjamin text DEFAULT NULL,
  notlp text DEFAULT NULL, iseksekutif boolean DEFAULT NULL, tglkll text DEFAULT NULL, ketkll text DEFAULT NULL,
  propinsi text DEFAULT NULL, kabupaten text DEFAULT NULL, kecamatan text DEFAULT NULL, suplesi boolean DEFAULT NULL,
  nosuplesi text DEFAULT NULL, iskatarak boolean DEFAULT NULL, kddpjp text DEFAULT NULL, nmdpjp text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  UPDATE bpjs_reg r SET norm = $3, nokartu = $4, nik = $5, nama = $6, sex = $7, tgllahir = $8, pisat = $9, nosep = $10,
    tglsep = $11, norujukan = $12, tglrujukan = $13, kdrujukan = $14, nmrujukan = $15, jnspelayanan = $16, jnspeserta = $17,
    kdklstanggungan = $18, nmklstanggungan = $19, kdpoliklinik = $20, nmpoliklinik = $21, kddiagnosa = $22, nmdiagnosa = $23,
    keluhan = $24, catatan = $25, usrupdate = $28, tglupdate = coalesce($29, now()), kdklsrawat = $31, nmklsrawat = $32,
    tglpulang = $33, iscob = $34, iskasus = $35, ppktk = $36, tglcetakkartu = $37, tmt = $38, tat = $39,
    asalrujukan = $43, penjamin = $44, notlp = $45, iseksekutif = $46, tglkll = $47,
    ketkll = $48, propinsi = $49, kabupaten = $50, kecamatan = $51, suplesi = $52, nosuplesi = $53, iskatarak = $54,
    kddpjp = $55, nmdpjp = $56
  WHERE r.noreg = $1 AND r.asalpasien = $2 AND NOT r.isdeleted;
$$;

CREATE OR REPLACE FUNCTION sprs_bpjsdelete(noreg text DEFAULT NULL, asalpasien text DEFAULT NULL, nosep text DEFAULT NULL,
  usrupdate text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE bpjs_reg r SET isdeleted = true, usrupdate = $4, tglupdate = now()
  WHERE r.noreg = $1 AND r.asalpasien = $2 AND trim(r.nosep) = trim($3);
$$;

CREATE OR REPLACE FUNCTION sprs_bpjsupdatetglpulang(noreg text DEFAULT NULL, asalpasien text DEFAULT NULL, nosep text DEFAULT NULL,
  tglpulang timestamp DEFAULT NULL, usrupdate text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE bpjs_reg r SET tglpulang = $4, usrupdate = $5, tglupdate = now()
  WHERE r.noreg = $1 AND r.asalpasien = $2 AND trim(r.nosep) = trim($3) AND NOT r.isdeleted;
$$;

CREATE OR REPLACE FUNCTION sprs_bpjsupdateprintcount(nosep text DEFAULT NULL, usrprint text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE bpjs_reg r SET printcount = coalesce(r.printcount, 0) + 1, usrprint = $2, tgllastprint = now()
  WHERE trim(r.nosep) = trim($1) AND NOT r.isdeleted;
$$;

CREATE OR REPLACE FUNCTION sprs_bpjs_selectonebysep(nosep text DEFAULT NULL)
RETURNS TABLE(noreg text, asalpasien text, norm text, nokartu text, nama text, nosep text, tglsep timestamp,
  tglpulang timestamp, usrprint text, printcount numeric) LANGUAGE sql AS $$
  SELECT r.noreg, r.asalpasien, r.norm, r.nokartu, r.nama, r.nosep, r.tglsep, r.tglpulang, r.usrprint, r.printcount
  FROM bpjs_reg r WHERE trim(r.nosep) = trim($1) AND NOT r.isdeleted;
$$;

-- SEP rows of a card / medical record for the destination application on the day given (one SEP a day each).
CREATE OR REPLACE FUNCTION sprs_bpjs_selectforvalidationbynokartu(nokartu text DEFAULT NULL, apptujuan text DEFAULT NULL,
  tgl timestamp DEFAULT NULL)
RETURNS TABLE(noreg text, asalpasien text, norm text, nokartu text, nama text, nosep text, tglsep timestamp,
  kdpoliklinik text, nmpoliklinik text, tglpulang timestamp, printcount numeric) LANGUAGE sql AS $$
  SELECT r.noreg, r.asalpasien, r.norm, r.nokartu, r.nama, r.nosep, r.tglsep, r.kdpoliklinik, r.nmpoliklinik, r.tglpulang, r.printcount
  FROM bpjs_reg r WHERE trim(r.nokartu) = trim($1) AND r.asalpasien = $2 AND r.tglsep::date = $3::date AND NOT r.isdeleted;
$$;

CREATE OR REPLACE FUNCTION sprs_bpjs_selectforvalidation(norm text DEFAULT NULL, apptujuan text DEFAULT NULL,
  tgl timestamp DEFAULT NULL)
RETURNS TABLE(noreg text, asalpasien text, norm text, nokartu text, nama text, nosep text, tglsep timestamp,
  kdpoliklinik text, nmpoliklinik text, tglpulang timestamp, printcount numeric) LANGUAGE sql AS $$
  SELECT r.noreg, r.asalpasien, r.norm, r.nokartu, r.nama, r.nosep, r.tglsep, r.kdpoliklinik, r.nmpoliklinik, r.tglpulang, r.printcount
  FROM bpjs_reg r WHERE trim(r.norm) = trim($1) AND r.asalpasien = $2 AND r.tglsep::date = $3::date AND NOT r.isdeleted;
$$;

-- The highest SKDP number of the month of datgltrans (yyMM + 2 digits), or '' when the month has none.
CREATE OR REPLACE FUNCTION spsep_getmaxskdp(datgltrans timestamp DEFAULT NULL) RETURNS TABLE(skdpmax text) LANGUAGE sql AS $$
  SELECT coalesce(max(trim(r.skdp)), '') FROM bpjs_reg r WHERE trim(r.skdp) LIKE to_char($1, 'YYMM') || '__';
$$;

CREATE OR REPLACE FUNCTION sprs_bpjsinsertpengajuan(nokartu text DEFAULT NULL, tglsep timestamp DEFAULT NULL, nama text DEFAULT NULL,
  kdjenispelayanan text DEFAULT NULL, nmjenispelayanan text DEFAULT NULL, keterangan text DEFAULT NULL,
  isapprove boolean DEFAULT NULL, petugas text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  INSERT INTO bpjs_pengajuan (nokartu, tglsep, nama, kdjenispelayanan, nmjenispelayanan, keterangan, isapprove, petugas)
  VALUES ($1, $2, $3, $4, $5, $6, coalesce($7, false), $8);
$$;

CREATE OR REPLACE FUNCTION sprs_bpjsupdatepengajuan(counter numeric DEFAULT NULL, nokartu text DEFAULT NULL,
  isapprove boolean DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE bpjs_pengajuan p SET isapprove = $3 WHERE p.counter = $1 AND trim(p.nokartu) = trim($2);
$$;

CREATE OR REPLACE FUNCTION sprs_bpjsinsertrujukan(norujukan text DEFAULT NULL, nosep text DEFAULT NULL, tglrujukan timestamp DEFAULT NULL,
  jnspelayanan text DEFAULT NULL, tiperujukan text DEFAULT NULL, rujukke text DEFAULT NULL, polike text DEFAULT NULL,
  kddiagnosarujukan text DEFAULT NULL, catatan text DEFAULT NULL, usrinsert text DEFAULT NULL, usrupdate text DEFAULT NULL,
  isdeleted boolean DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  INSERT INTO bpjs_rujukan VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, now(), $11, NULL, coalesce($12, false));
$$;

CREATE OR REPLACE FUNCTION sprs_bpjsupdaterujukan(norujukan text DEFAULT NULL, nosep text DEFAULT NULL, tglrujukan timestamp DEFAULT NULL,
  jnspelayanan text DEFAULT NULL, tiperujukan text DEFAULT NULL, rujukke text DEFAULT NULL, polike text DEFAULT NULL,
  kddiagnosarujukan text DEFAULT NULL, catatan text DEFAULT NULL, usrupdate text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE bpjs_rujukan j SET nosep = $2, tglrujukan = $3, jnspelayanan = $4, tiperujukan = $5, rujukke = $6, polike = $7,
    kddiagnosarujukan = $8, catatan = $9, usrupdate = $10, tglupdate = now()
  WHERE j.norujukan = $1;
$$;

CREATE OR REPLACE FUNCTION sprs_bpjsdeleterujukan(norujukan text DEFAULT NULL, isdeleted boolean DEFAULT NULL,
  usrupdate text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE bpjs_rujukan j SET isdeleted = $2, usrupdate = $3, tglupdate = now() WHERE j.norujukan = $1;
$$;

-- The live outgoing referrals of a SEP.
CREATE OR REPLACE FUNCTION sprs_cekrujukan(nosep text DEFAULT NULL)
RETURNS TABLE(norujukan text, nosep text, tglrujukan timestamp, jnspelayanan text, tiperujukan text, rujukke text,
  polike text, kddiagnosarujukan text, catatan text) LANGUAGE sql AS $$
  SELECT j.norujukan, j.nosep, j.tglrujukan, j.jnspelayanan, j.tiperujukan, j.rujukke, j.polike, j.kddiagnosarujukan, j.catatan
  FROM bpjs_rujukan j WHERE trim(j.nosep) = trim($1) AND NOT j.isdeleted;
$$;
