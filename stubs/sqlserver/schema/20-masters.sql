-- Stand-in schema (PostgreSQL) for the users and master-data classes: UserAccounts, Medis, Morfologi,
-- Poliklinik, Poliklinik_RS, ruang, RuangGroup, Kelas, pnjmedis, Instansi, PhysicianSchedule.
-- Re-runnable; shared tables are created IF NOT EXISTS and get their columns with ADD COLUMN IF NOT EXISTS.
SET client_min_messages = warning;

-- UserAccounts
CREATE TABLE IF NOT EXISTS users (userid text PRIMARY KEY);
ALTER TABLE users ADD COLUMN IF NOT EXISTS password text, ADD COLUMN IF NOT EXISTS username text,
  ADD COLUMN IF NOT EXISTS jobtitle text, ADD COLUMN IF NOT EXISTS workphone text, ADD COLUMN IF NOT EXISTS homephone text,
  ADD COLUMN IF NOT EXISTS fax text, ADD COLUMN IF NOT EXISTS mobilephone text, ADD COLUMN IF NOT EXISTS email text,
  ADD COLUMN IF NOT EXISTS department text, ADD COLUMN IF NOT EXISTS managername text,
  ADD COLUMN IF NOT EXISTS assistantname text, ADD COLUMN IF NOT EXISTS isenable boolean, ADD COLUMN IF NOT EXISTS isadmin boolean;
CREATE TABLE IF NOT EXISTS modules (moduleid text PRIMARY KEY, app text, modulename text);
CREATE TABLE IF NOT EXISTS usermodules (userid text, moduleid text, r_read boolean, r_edit boolean, r_delete boolean,
  fou boolean, fod boolean, fop boolean, PRIMARY KEY (userid, moduleid));

CREATE OR REPLACE FUNCTION spu_users_insert(userid text DEFAULT NULL, password text DEFAULT NULL, username text DEFAULT NULL,
  jobtitle text DEFAULT NULL, workphone text DEFAULT NULL, homephone text DEFAULT NULL, fax text DEFAULT NULL,
  mobilephone text DEFAULT NULL, email text DEFAULT NULL, department text DEFAULT NULL, managername text DEFAULT NULL,
  assistantname text DEFAULT NULL, isenable boolean DEFAULT NULL, isadmin boolean DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO users (userid, password, username, jobtitle, workphone, homephone, fax, mobilephone, email, department,
    managername, assistantname, isenable, isadmin) VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14) $$;
CREATE OR REPLACE FUNCTION spu_users_updateall(userid text DEFAULT NULL, password text DEFAULT NULL, username text DEFAULT NULL,
  jobtitle text DEFAULT NULL, workphone text DEFAULT NULL, homephone text DEFAULT NULL, fax text DEFAULT NULL,
  mobilephone text DEFAULT NULL, email text DEFAULT NULL, department text DEFAULT NULL, managername text DEFAULT NULL,
  assistantname text DEFAULT NULL, isenable boolean DEFAULT NULL, isadmin boolean DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  UPDATE users SET (password, username, jobtitle, workphone, homephone, fax, mobilephone, email, department, managername,
    assistantname, isenable, isadmin) = ROW($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14) WHERE userid = $1 $$;
CREATE OR REPLACE FUNCTION spu_users_update(userid text DEFAULT NULL, password text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ UPDATE users SET password = $2 WHERE userid = $1 $$;
CREATE OR REPLACE FUNCTION spu_users_delete(userid text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  DELETE FROM usermodules WHERE userid = $1;
  DELETE FROM users WHERE userid = $1 $$;
CREATE OR REPLACE FUNCTION spu_users_selectall() RETURNS SETOF users LANGUAGE sql AS $$ SELECT * FROM users ORDER BY userid $$;

CREATE OR REPLACE FUNCTION spu_usermodules_insert(userid text DEFAULT NULL, moduleid text DEFAULT NULL, read boolean DEFAULT NULL,
  edit boolean DEFAULT NULL, delete boolean DEFAULT NULL, fou boolean DEFAULT NULL, fod boolean DEFAULT NULL, fop boolean DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO usermodules (userid, moduleid, r_read, r_edit, r_delete, fou, fod, fop) VALUES ($1, $2, $3, $4, $5, $6, $7, $8) $$;
CREATE OR REPLACE FUNCTION spu_usermodules_update(userid text DEFAULT NULL, moduleid text DEFAULT NULL, read boolean DEFAULT NULL,
  edit boolean DEFAULT NULL, delete boolean DEFAULT NULL, fou boolean DEFAULT NULL, fod boolean DEFAULT NULL, fop boolean DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  UPDATE usermodules SET (r_read, r_edit, r_delete, fou, fod, fop) = ROW($3, $4, $5, $6, $7, $8)
  WHERE userid = $1 AND moduleid = $2 $$;
CREATE OR REPLACE FUNCTION spu_usermodules_delete(userid text DEFAULT NULL, moduleid text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM usermodules WHERE userid = $1 AND moduleid = $2 $$;
-- Copies the template user's rights onto the new user; rights the new user already has for a module are overwritten.
CREATE OR REPLACE FUNCTION spu_users_importusermodules(templateuser text DEFAULT NULL, newuser text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO usermodules (userid, moduleid, r_read, r_edit, r_delete, fou, fod, fop)
  SELECT $2, moduleid, r_read, r_edit, r_delete, fou, fod, fop FROM usermodules WHERE userid = $1
  ON CONFLICT (userid, moduleid) DO UPDATE SET (r_read, r_edit, r_delete, fou, fod, fop) = ROW(EXCLUDED.r_read,
    EXCLUDED.r_edit, EXCLUDED.r_delete, EXCLUDED.fou, EXCLUDED.fod, EXCLUDED.fop) $$;
CREATE OR REPLACE FUNCTION spu_selectdistinctapp() RETURNS TABLE(app text)
LANGUAGE sql AS $$ SELECT DISTINCT app FROM modules ORDER BY app $$;
CREATE OR REPLACE FUNCTION spu_usermodules_selectmodulesexmatrix(userid text DEFAULT NULL, app text DEFAULT NULL)
RETURNS TABLE(moduleid text, modulename text) LANGUAGE sql AS $$
  SELECT m.moduleid, m.modulename FROM modules m WHERE m.app = $2
    AND NOT EXISTS (SELECT 1 FROM usermodules u WHERE u.userid = $1 AND u.moduleid = m.moduleid) ORDER BY m.moduleid $$;
CREATE OR REPLACE FUNCTION spu_usermodules_selectmodulesinmatrix(userid text DEFAULT NULL, app text DEFAULT NULL)
RETURNS TABLE(moduleid text, modulename text, r_read boolean, r_edit boolean, r_delete boolean, fou boolean, fod boolean,
  fop boolean) LANGUAGE sql AS $$
  SELECT m.moduleid, m.modulename, u.r_read, u.r_edit, u.r_delete, u.fou, u.fod, u.fop
  FROM modules m JOIN usermodules u ON u.moduleid = m.moduleid WHERE u.userid = $1 AND m.app = $2 ORDER BY m.moduleid $$;
CREATE OR REPLACE FUNCTION spu_usermodules_selectbyuseridapp(userid text DEFAULT NULL, app text DEFAULT NULL)
RETURNS TABLE(moduleid text, modulename text, r_read boolean, r_edit boolean, r_delete boolean, fou boolean, fod boolean,
  fop boolean) LANGUAGE sql AS $$ SELECT * FROM spu_usermodules_selectmodulesinmatrix($1, $2) $$;

-- Medis, PhysicianSchedule
CREATE TABLE IF NOT EXISTS medis (kode text PRIMARY KEY);
ALTER TABLE medis ADD COLUMN IF NOT EXISTS nama text, ADD COLUMN IF NOT EXISTS dokkdsmf text;
CREATE TABLE IF NOT EXISTS physicianschedule (physicianid text, dayofweek smallint, starttime text, endtime text,
  kdpoli text, isactive boolean, PRIMARY KEY (physicianid, dayofweek, starttime));

-- Returns the field the caller names (kdfield) of one row, as text in a column named value.
CREATE OR REPLACE FUNCTION sprm_dynamic_get_medis(kdmedis text DEFAULT NULL, kdfield text DEFAULT NULL)
RETURNS TABLE(value text) LANGUAGE plpgsql AS $$
BEGIN RETURN QUERY EXECUTE format('SELECT %I::text FROM medis WHERE kode = $1', lower(kdfield)) USING kdmedis; END $$;
CREATE OR REPLACE FUNCTION sprs_physician_selectbyspecialty(specialtyid text DEFAULT NULL)
RETURNS TABLE(kode text, nama text, dokkdsmf text) LANGUAGE sql AS $$
  SELECT kode, nama, dokkdsmf FROM medis WHERE dokkdsmf = $1 ORDER BY nama $$;
CREATE OR REPLACE VIEW vphysicianschedule AS
  SELECT s.physicianid, m.nama AS physicianname, m.dokkdsmf AS specialtyid, s.dayofweek, s.starttime, s.endtime, s.kdpoli,
    s.isactive FROM physicianschedule s LEFT JOIN medis m ON m.kode = s.physicianid;
CREATE OR REPLACE FUNCTION physicianschedule_selectall() RETURNS SETOF vphysicianschedule LANGUAGE sql AS $$
  SELECT * FROM vphysicianschedule ORDER BY physicianid, dayofweek, starttime $$;
CREATE OR REPLACE FUNCTION physicianschedule_selectall_active() RETURNS SETOF vphysicianschedule LANGUAGE sql AS $$
  SELECT * FROM physicianschedule_selectall() WHERE isactive $$;
CREATE OR REPLACE FUNCTION sprs_physicianschedule(physicianid text DEFAULT NULL) RETURNS SETOF vphysicianschedule
LANGUAGE sql AS $$ SELECT * FROM physicianschedule_selectall() WHERE physicianid = $1 $$;
CREATE OR REPLACE FUNCTION sprs_physicianschedulebyspecialty(specialtyid text DEFAULT NULL) RETURNS SETOF vphysicianschedule
LANGUAGE sql AS $$ SELECT * FROM physicianschedule_selectall() WHERE specialtyid = $1 $$;

-- Morfologi
CREATE TABLE IF NOT EXISTS morfologi (kdmorf text PRIMARY KEY, kddiagnosa text, nmmorf text);
CREATE OR REPLACE FUNCTION sprs_morfologi_insert(kddiagnosa text DEFAULT NULL, kdmorf text DEFAULT NULL, nmmorf text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ INSERT INTO morfologi (kddiagnosa, kdmorf, nmmorf) VALUES ($1, $2, $3) $$;
CREATE OR REPLACE FUNCTION sprs_morfologi_update(kddiagnosa text DEFAULT NULL, kdmorf text DEFAULT NULL, nmmorf text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ UPDATE morfologi SET kddiagnosa = $1, nmmorf = $3 WHERE kdmorf = $2 $$;
CREATE OR REPLACE FUNCTION sprs_morfologi_delete(kdmorf text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM morfologi WHERE kdmorf = $1 $$;
CREATE OR REPLACE FUNCTION sprs_morfologi_selectall() RETURNS SETOF morfologi LANGUAGE sql AS $$
  SELECT * FROM morfologi ORDER BY kdmorf $$;
CREATE OR REPLACE FUNCTION sprm_dynamic_get_morfologi(kdmorf text DEFAULT NULL, kdfield text DEFAULT NULL)
RETURNS TABLE(value text) LANGUAGE plpgsql AS $$
BEGIN RETURN QUERY EXECUTE format('SELECT %I::text FROM morfologi WHERE kdmorf = $1', lower(kdfield)) USING kdmorf; END $$;

-- Poliklinik, Poliklinik_RS
CREATE TABLE IF NOT EXISTS rj_poliklinik (kdpoli text PRIMARY KEY);
ALTER TABLE rj_poliklinik ADD COLUMN IF NOT EXISTS nmpoli text, ADD COLUMN IF NOT EXISTS lantai text,
  ADD COLUMN IF NOT EXISTS kdjnspoli text, ADD COLUMN IF NOT EXISTS kdpmedis_ri text, ADD COLUMN IF NOT EXISTS adm boolean,
  ADD COLUMN IF NOT EXISTS kdgudang text, ADD COLUMN IF NOT EXISTS kdlokasi text, ADD COLUMN IF NOT EXISTS kdgudanglg text,
  ADD COLUMN IF NOT EXISTS kdlokasilg text, ADD COLUMN IF NOT EXISTS lupdate timestamp, ADD COLUMN IF NOT EXISTS updater text,
  ADD COLUMN IF NOT EXISTS aktif boolean, ADD COLUMN IF NOT EXISTS kdjasapagi text, ADD COLUMN IF NOT EXISTS kdjasasore text,
  ADD COLUMN IF NOT EXISTS kdjasamalam text, ADD COLUMN IF NOT EXISTS kdlayanadm text,
  ADD COLUMN IF NOT EXISTS jasaotomatis boolean, ADD COLUMN IF NOT EXISTS otomatistutup boolean,
  ADD COLUMN IF NOT EXISTS kdgrouppoli text;
CREATE TABLE IF NOT EXISTS rj_matrikspoliklinik (kddokter text, kdpoli text, PRIMARY KEY (kddokter, kdpoli));

CREATE OR REPLACE FUNCTION sprm_get_dynamicpoli(kdpoli text DEFAULT NULL, kdfield text DEFAULT NULL)
RETURNS TABLE(value text) LANGUAGE plpgsql AS $$
BEGIN RETURN QUERY EXECUTE format('SELECT %I::text FROM rj_poliklinik WHERE kdpoli = $1', lower(kdfield)) USING kdpoli; END $$;
CREATE OR REPLACE FUNCTION sprs_poliklinik_insert(skdpoli text DEFAULT NULL, snmpoli text DEFAULT NULL, slantai text DEFAULT NULL,
  skdjnspoli text DEFAULT NULL, skdpmedis_ri text DEFAULT NULL, badm boolean DEFAULT NULL, skdgudang text DEFAULT NULL,
  skdlokasi text DEFAULT NULL, skdgudanglg text DEFAULT NULL, skdlokasilg text DEFAULT NULL, dalupdate timestamp DEFAULT NULL,
  supdater text DEFAULT NULL, baktif boolean DEFAULT NULL, skdjasapagi text DEFAULT NULL, skdjasasore text DEFAULT NULL,
  skdjasamalam text DEFAULT NULL, skdlayanadm text DEFAULT NULL, bjasaotomatis boolean DEFAULT NULL,
  botomatistutup boolean DEFAULT NULL, kdgrouppoli text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO rj_poliklinik (kdpoli, nmpoli, lantai, kdjnspoli, kdpmedis_ri, adm, kdgudang, kdlokasi, kdgudanglg, kdlokasilg,
    lupdate, updater, aktif, kdjasapagi, kdjasasore, kdjasamalam, kdlayanadm, jasaotomatis, otomatistutup, kdgrouppoli)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20) $$;
CREATE OR REPLACE FUNCTION sprs_poliklinik_update(skdpoli text DEFAULT NULL, snmpoli text DEFAULT NULL, slantai text DEFAULT NULL,
  skdjnspoli text DEFAULT NULL, skdpmedis_ri text DEFAULT NULL, badm boolean DEFAULT NULL, skdgudang text DEFAULT NULL,
  skdlokasi text DEFAULT NULL, skdgudanglg text DEFAULT NULL, skdlokasilg text DEFAULT NULL, dalupdate timestamp DEFAULT NULL,
  supdater text DEFAULT NULL, baktif boolean DEFAULT NULL, skdjasapagi text DEFAULT NULL, skdjasasore text DEFAULT NULL,
  skdjasamalam text DEFAULT NULL, skdlayanadm text DEFAULT NULL, bjasaotomatis boolean DEFAULT NULL,
  botomatistutup boolean DEFAULT NULL, kdgrouppoli text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  UPDATE rj_poliklinik SET (nmpoli, lantai, kdjnspoli, kdpmedis_ri, adm, kdgudang, kdlokasi, kdgudanglg, kdlokasilg, lupdate,
    updater, aktif, kdjasapagi, kdjasasore, kdjasamalam, kdlayanadm, jasaotomatis, otomatistutup, kdgrouppoli)
  = ROW($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20) WHERE kdpoli = $1 $$;
CREATE OR REPLACE FUNCTION sprs_poliklinik_delete(skdpoli text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM rj_poliklinik WHERE kdpoli = $1 $$;
CREATE OR REPLACE FUNCTION sprs_poliklinik_selectall() RETURNS SETOF rj_poliklinik LANGUAGE sql AS $$
  SELECT * FROM rj_poliklinik ORDER BY kdpoli $$;
CREATE OR REPLACE FUNCTION sprj_matrikspoliklinik_selectbykddokter(kddokter text DEFAULT NULL)
RETURNS TABLE(kdpoli text, nmpoli text) LANGUAGE sql AS $$
  SELECT p.kdpoli, p.nmpoli FROM rj_poliklinik p JOIN rj_matrikspoliklinik x ON x.kdpoli = p.kdpoli
  WHERE x.kddokter = $1 ORDER BY p.kdpoli $$;
CREATE OR REPLACE FUNCTION sprj_poliklinik_selectbynotmatrikskdpoli(kddokter text DEFAULT NULL)
RETURNS TABLE(kdpoli text, nmpoli text) LANGUAGE sql AS $$
  SELECT p.kdpoli, p.nmpoli FROM rj_poliklinik p
  WHERE NOT EXISTS (SELECT 1 FROM rj_matrikspoliklinik x WHERE x.kdpoli = p.kdpoli AND x.kddokter = $1) ORDER BY p.kdpoli $$;

-- RuangGroup, ruang
CREATE TABLE IF NOT EXISTS ruanggroup (kdgroupruang text PRIMARY KEY, nmgroupruang text, usrinsert text, tglinsert timestamp,
  usrupdate text, tglupdate timestamp);
CREATE TABLE IF NOT EXISTS ruang (kdruang text PRIMARY KEY);
ALTER TABLE ruang ADD COLUMN IF NOT EXISTS nmruang text, ADD COLUMN IF NOT EXISTS indikator boolean,
  ADD COLUMN IF NOT EXISTS aktif boolean, ADD COLUMN IF NOT EXISTS kdlayan text, ADD COLUMN IF NOT EXISTS kdgudang text,
  ADD COLUMN IF NOT EXISTS kdlokasi text, ADD COLUMN IF NOT EXISTS kdgedung text, ADD COLUMN IF NOT EXISTS lantai text,
  ADD COLUMN IF NOT EXISTS markup numeric(5,2), ADD COLUMN IF NOT EXISTS kdgudanglg text, ADD COLUMN IF NOT EXISTS kdlokasilg text,
  ADD COLUMN IF NOT EXISTS locklokasifm boolean, ADD COLUMN IF NOT EXISTS locklokasilg boolean,
  ADD COLUMN IF NOT EXISTS urlprint text, ADD COLUMN IF NOT EXISTS kdgroupruang text;
CREATE TABLE IF NOT EXISTS kapasitasruang (kdruang text, tglberlaku timestamp, kapasitas integer, PRIMARY KEY (kdruang, tglberlaku));
-- The rooms a user group may use (no class writes it).
CREATE TABLE IF NOT EXISTS usergroupruang (usergroupid text, kdruang text, PRIMARY KEY (usergroupid, kdruang));
-- Inpatient registrations: a patient is in room kdruang until keluar (discharged) is set.
CREATE TABLE IF NOT EXISTS ri_reg (noreg text PRIMARY KEY);
ALTER TABLE ri_reg ADD COLUMN IF NOT EXISTS kdruang text, ADD COLUMN IF NOT EXISTS keluar boolean;

CREATE OR REPLACE FUNCTION sprs_ruanggroup_insert(kdgroupruang text DEFAULT NULL, nmgroupruang text DEFAULT NULL,
  usrinsert text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  INSERT INTO ruanggroup (kdgroupruang, nmgroupruang, usrinsert, tglinsert) VALUES ($1, $2, $3, now()) $$;
CREATE OR REPLACE FUNCTION sprs_ruanggroup_update(kdgroupruang text DEFAULT NULL, nmgroupruang text DEFAULT NULL,
  usrupdate text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE ruanggroup SET nmgroupruang = $2, usrupdate = $3, tglupdate = now() WHERE kdgroupruang = $1 $$;
CREATE OR REPLACE FUNCTION sprs_ruanggroup_delete(kdgroupruang text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM ruanggroup WHERE kdgroupruang = $1 $$;
CREATE OR REPLACE FUNCTION sprs_ruanggroup_selectall() RETURNS SETOF ruanggroup LANGUAGE sql AS $$
  SELECT * FROM ruanggroup ORDER BY kdgroupruang $$;
-- The groups of the rooms a user group may use.
CREATE OR REPLACE FUNCTION sprs_ruanggroup_selectbyusergroupid(usergroupid text DEFAULT NULL) RETURNS SETOF ruanggroup
LANGUAGE sql AS $$
  SELECT * FROM ruanggroup g WHERE EXISTS (SELECT 1 FROM usergroupruang u JOIN ruang r ON r.kdruang = u.kdruang
    WHERE u.usergroupid = $1 AND r.kdgroupruang = g.kdgroupruang) ORDER BY g.kdgroupruang $$;

CREATE OR REPLACE FUNCTION sprs_ruang_insert(kdruang text DEFAULT NULL, nmruang text DEFAULT NULL, indikator boolean DEFAULT NULL,
  aktif boolean DEFAULT NULL, kdlayan text DEFAULT NULL, kdgudang text DEFAULT NULL, kdlokasi text DEFAULT NULL,
  kdgedung text DEFAULT NULL, lantai text DEFAULT NULL, markup numeric DEFAULT NULL, kdgudanglg text DEFAULT NULL,
  kdlokasilg text DEFAULT NULL, locklokasifm boolean DEFAULT NULL, locklokasilg boolean DEFAULT NULL,
  urlprint text DEFAULT NULL, kdgroupruang text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO ruang (kdruang, nmruang, indikator, aktif, kdlayan, kdgudang, kdlokasi, kdgedung, lantai, markup, kdgudanglg,
    kdlokasilg, locklokasifm, locklokasilg, urlprint, kdgroupruang)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16) $$;
CREATE OR REPLACE FUNCTION sprs_ruang_update(kdruang text DEFAULT NULL, nmruang text DEFAULT NULL, indikator boolean DEFAULT NULL,
  aktif boolean DEFAULT NULL, kdlayan text DEFAULT NULL, kdgudang text DEFAULT NULL, kdlokasi text DEFAULT NULL,
  kdgedung text DEFAULT NULL, lantai text DEFAULT NULL, markup numeric DEFAULT NULL, kdgudanglg text DEFAULT NULL,
  kdlokasilg text DEFAULT NULL, locklokasifm boolean DEFAULT NULL, locklokasilg boolean DEFAULT NULL,
  urlprint text DEFAULT NULL, kdgroupruang text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  UPDATE ruang SET (nmruang, indikator, aktif, kdlayan, kdgudang, kdlokasi, kdgedung, lantai, markup, kdgudanglg, kdlokasilg,
    locklokasifm, locklokasilg, urlprint, kdgroupruang)
  = ROW($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16) WHERE kdruang = $1 $$;
CREATE OR REPLACE FUNCTION sprs_ruang_delete(kdruang text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM ruang WHERE kdruang = $1 $$;
CREATE OR REPLACE FUNCTION sprs_ruang_selectall() RETURNS SETOF ruang LANGUAGE sql AS $$ SELECT * FROM ruang ORDER BY kdruang $$;
CREATE OR REPLACE FUNCTION sprs_ruang_selectbygroupruang(kdgroupruang text DEFAULT NULL) RETURNS SETOF ruang
LANGUAGE sql AS $$ SELECT * FROM ruang WHERE kdgroupruang = $1 ORDER BY kdruang $$;
CREATE OR REPLACE FUNCTION sprs_ruang_selectbyusergroupid(usergroupid text DEFAULT NULL) RETURNS SETOF ruang
LANGUAGE sql AS $$
  SELECT r.* FROM ruang r JOIN usergroupruang u ON u.kdruang = r.kdruang WHERE u.usergroupid = $1 ORDER BY r.kdruang $$;
CREATE OR REPLACE FUNCTION sprs_ruang_selectbyusergroupbygroupruang(usergroupid text DEFAULT NULL,
  kdgroupruang text DEFAULT NULL) RETURNS SETOF ruang LANGUAGE sql AS $$
  SELECT * FROM sprs_ruang_selectbyusergroupid($1) WHERE kdgroupruang = $2 $$;
CREATE OR REPLACE FUNCTION sprs_ruang_selectwithpatient() RETURNS TABLE(kdruang text, nmruang text, jmlpasien bigint)
LANGUAGE sql AS $$
  SELECT r.kdruang, r.nmruang, count(*) FROM ruang r JOIN ri_reg g ON g.kdruang = r.kdruang
  WHERE NOT coalesce(g.keluar, false) GROUP BY r.kdruang, r.nmruang ORDER BY r.kdruang $$;

CREATE OR REPLACE FUNCTION sprs_kapasitasruang_insert(kdruang text DEFAULT NULL, tglberlaku timestamp DEFAULT NULL,
  kapasitas integer DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  INSERT INTO kapasitasruang (kdruang, tglberlaku, kapasitas) VALUES ($1, $2, $3) $$;
CREATE OR REPLACE FUNCTION sprs_kapasitasruang_update(kdruang text DEFAULT NULL, tglberlaku timestamp DEFAULT NULL,
  kapasitas integer DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE kapasitasruang SET kapasitas = $3 WHERE kdruang = $1 AND tglberlaku = $2 $$;
CREATE OR REPLACE FUNCTION sprs_kapasitasruang_delete(kdruang text DEFAULT NULL, tglberlaku timestamp DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM kapasitasruang WHERE kdruang = $1 AND tglberlaku = $2 $$;
CREATE OR REPLACE FUNCTION sprs_kapasitasruang_selectall()
RETURNS TABLE(kdruang text, nmruang text, tglberlaku timestamp, kapasitas integer) LANGUAGE sql AS $$
  SELECT k.kdruang, r.nmruang, k.tglberlaku, k.kapasitas FROM kapasitasruang k LEFT JOIN ruang r ON r.kdruang = k.kdruang
  ORDER BY k.kdruang, k.tglberlaku $$;

-- Kelas
CREATE TABLE IF NOT EXISTS ri_kelas (kdkelas text PRIMARY KEY);
ALTER TABLE ri_kelas ADD COLUMN IF NOT EXISTS nmkelas text, ADD COLUMN IF NOT EXISTS aktif boolean,
  ADD COLUMN IF NOT EXISTS markup integer, ADD COLUMN IF NOT EXISTS markuplg integer, ADD COLUMN IF NOT EXISTS kdkelasrm text;
CREATE OR REPLACE FUNCTION spfm_kelas_insert(kdkelas text DEFAULT NULL, nmkelas text DEFAULT NULL, aktif boolean DEFAULT NULL,
  markup integer DEFAULT NULL, markuplg integer DEFAULT NULL, kdkelasrm text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  INSERT INTO ri_kelas (kdkelas, nmkelas, aktif, markup, markuplg, kdkelasrm) VALUES ($1, $2, $3, $4, $5, $6) $$;
CREATE OR REPLACE FUNCTION spfm_kelas_update(kdkelas text DEFAULT NULL, nmkelas text DEFAULT NULL, aktif boolean DEFAULT NULL,
  markup integer DEFAULT NULL, markuplg integer DEFAULT NULL, kdkelasrm text DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE ri_kelas SET (nmkelas, aktif, markup, markuplg, kdkelasrm) = ROW($2, $3, $4, $5, $6) WHERE kdkelas = $1 $$;
CREATE OR REPLACE FUNCTION spfm_kelas_delete(kdkelas text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM ri_kelas WHERE kdkelas = $1 $$;
CREATE OR REPLACE FUNCTION spfm_kelas_selectall() RETURNS SETOF ri_kelas LANGUAGE sql AS $$
  SELECT * FROM ri_kelas ORDER BY kdkelas $$;

-- pnjmedis
CREATE TABLE IF NOT EXISTS md_pnjmedis (kdpmedis text PRIMARY KEY);
ALTER TABLE md_pnjmedis ADD COLUMN IF NOT EXISTS nmpmedis text, ADD COLUMN IF NOT EXISTS inisial text,
  ADD COLUMN IF NOT EXISTS aktif boolean, ADD COLUMN IF NOT EXISTS kdaccount text, ADD COLUMN IF NOT EXISTS kdgudang text,
  ADD COLUMN IF NOT EXISTS kdlokasi text, ADD COLUMN IF NOT EXISTS kdgudanglg text, ADD COLUMN IF NOT EXISTS kdlokasilg text,
  ADD COLUMN IF NOT EXISTS kdgedung text, ADD COLUMN IF NOT EXISTS kdlantai text, ADD COLUMN IF NOT EXISTS locklokasifm boolean,
  ADD COLUMN IF NOT EXISTS locklokasilg boolean;
CREATE OR REPLACE FUNCTION spmd_pnjmedis_insert(kdpmedis text DEFAULT NULL, nmpmedis text DEFAULT NULL, inisial text DEFAULT NULL,
  aktif boolean DEFAULT NULL, kdaccount text DEFAULT NULL, kdgudang text DEFAULT NULL, kdlokasi text DEFAULT NULL,
  kdgudanglg text DEFAULT NULL, kdlokasilg text DEFAULT NULL, kdgedung text DEFAULT NULL, kdlantai text DEFAULT NULL,
  locklokasifm boolean DEFAULT NULL, locklokasilg boolean DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  INSERT INTO md_pnjmedis (kdpmedis, nmpmedis, inisial, aktif, kdaccount, kdgudang, kdlokasi, kdgudanglg, kdlokasilg, kdgedung,
    kdlantai, locklokasifm, locklokasilg) VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13) $$;
CREATE OR REPLACE FUNCTION spmd_pnjmedis_update(kdpmedis text DEFAULT NULL, nmpmedis text DEFAULT NULL, inisial text DEFAULT NULL,
  aktif boolean DEFAULT NULL, kdaccount text DEFAULT NULL, kdgudang text DEFAULT NULL, kdlokasi text DEFAULT NULL,
  kdgudanglg text DEFAULT NULL, kdlokasilg text DEFAULT NULL, kdgedung text DEFAULT NULL, kdlantai text DEFAULT NULL,
  locklokasifm boolean DEFAULT NULL, locklokasilg boolean DEFAULT NULL) RETURNS void LANGUAGE sql AS $$
  UPDATE md_pnjmedis SET (nmpmedis, inisial, aktif, kdaccount, kdgudang, kdlokasi, kdgudanglg, kdlokasilg, kdgedung, kdlantai,
    locklokasifm, locklokasilg) = ROW($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13) WHERE kdpmedis = $1 $$;
CREATE OR REPLACE FUNCTION spmd_pnjmedis_delete(kdpmedis text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM md_pnjmedis WHERE kdpmedis = $1 $$;
CREATE OR REPLACE FUNCTION spmd_pnjmedis_selectall() RETURNS SETOF md_pnjmedis LANGUAGE sql AS $$
  SELECT * FROM md_pnjmedis ORDER BY kdpmedis $$;
CREATE OR REPLACE FUNCTION spmd_pnjmedis_selectbyaktif() RETURNS SETOF md_pnjmedis LANGUAGE sql AS $$
  SELECT * FROM spmd_pnjmedis_selectall() WHERE aktif $$;

-- Instansi
CREATE TABLE IF NOT EXISTS instansi (kdinstansi text PRIMARY KEY);
ALTER TABLE instansi
  ADD COLUMN IF NOT EXISTS nminstansi text, ADD COLUMN IF NOT EXISTS kdtipe text, ADD COLUMN IF NOT EXISTS kdofficer text,
  ADD COLUMN IF NOT EXISTS contactperson text, ADD COLUMN IF NOT EXISTS nohpcperson text,
  ADD COLUMN IF NOT EXISTS almtinstansi text, ADD COLUMN IF NOT EXISTS notelp text, ADD COLUMN IF NOT EXISTS nofax text,
  ADD COLUMN IF NOT EXISTS jatahkls boolean, ADD COLUMN IF NOT EXISTS tglmulai timestamp,
  ADD COLUMN IF NOT EXISTS tglakhir timestamp, ADD COLUMN IF NOT EXISTS keterangan text,
  ADD COLUMN IF NOT EXISTS kdaccount text, ADD COLUMN IF NOT EXISTS ringkasan text, ADD COLUMN IF NOT EXISTS nokontrak text,
  ADD COLUMN IF NOT EXISTS isbiayaservice boolean, ADD COLUMN IF NOT EXISTS isbiayaserviceglobal boolean,
  ADD COLUMN IF NOT EXISTS isbiayaservicepersen boolean, ADD COLUMN IF NOT EXISTS persenservice double precision,
  ADD COLUMN IF NOT EXISTS amountservice numeric, ADD COLUMN IF NOT EXISTS isbiayaadm boolean,
  ADD COLUMN IF NOT EXISTS isadmglobal boolean, ADD COLUMN IF NOT EXISTS isadmpersen boolean,
  ADD COLUMN IF NOT EXISTS persenadm double precision, ADD COLUMN IF NOT EXISTS amountadm numeric,
  ADD COLUMN IF NOT EXISTS aktif boolean, ADD COLUMN IF NOT EXISTS markuprj double precision,
  ADD COLUMN IF NOT EXISTS markupri double precision, ADD COLUMN IF NOT EXISTS markuprd double precision,
  ADD COLUMN IF NOT EXISTS markupbbs double precision, ADD COLUMN IF NOT EXISTS kdpos text,
  ADD COLUMN IF NOT EXISTS kelurahan text, ADD COLUMN IF NOT EXISTS kecamatan text, ADD COLUMN IF NOT EXISTS dati2 text,
  ADD COLUMN IF NOT EXISTS afterdisc boolean, ADD COLUMN IF NOT EXISTS jaminobat boolean,
  ADD COLUMN IF NOT EXISTS jaminselisih boolean, ADD COLUMN IF NOT EXISTS amountdisc numeric,
  ADD COLUMN IF NOT EXISTS persendisc double precision, ADD COLUMN IF NOT EXISTS contactperson2 text,
  ADD COLUMN IF NOT EXISTS almtinstansi2 text, ADD COLUMN IF NOT EXISTS discall boolean,
  ADD COLUMN IF NOT EXISTS jmdiscobat double precision, ADD COLUMN IF NOT EXISTS tipetr text,
  ADD COLUMN IF NOT EXISTS kontrakri boolean, ADD COLUMN IF NOT EXISTS kontrakrd boolean,
  ADD COLUMN IF NOT EXISTS kontrakgigi boolean, ADD COLUMN IF NOT EXISTS blacklist boolean,
  ADD COLUMN IF NOT EXISTS jaminobatrj boolean, ADD COLUMN IF NOT EXISTS jmdiscobatrj double precision,
  ADD COLUMN IF NOT EXISTS jaminobatrd boolean, ADD COLUMN IF NOT EXISTS jmdiscobatrd double precision,
  ADD COLUMN IF NOT EXISTS kontrakrj boolean, ADD COLUMN IF NOT EXISTS kontrakmcu boolean,
  ADD COLUMN IF NOT EXISTS kontrakbersalin boolean, ADD COLUMN IF NOT EXISTS kdjntarif text,
  ADD COLUMN IF NOT EXISTS tglupdate timestamp, ADD COLUMN IF NOT EXISTS usrupdate text,
  ADD COLUMN IF NOT EXISTS tagihanminrj numeric, ADD COLUMN IF NOT EXISTS tagihanminri numeric,
  ADD COLUMN IF NOT EXISTS tagihanminrd numeric, ADD COLUMN IF NOT EXISTS jaminri boolean,
  ADD COLUMN IF NOT EXISTS jaminrj boolean, ADD COLUMN IF NOT EXISTS jaminrd boolean,
  ADD COLUMN IF NOT EXISTS jaminmcu boolean, ADD COLUMN IF NOT EXISTS kdmarkupri text,
  ADD COLUMN IF NOT EXISTS kdmarkuprj text, ADD COLUMN IF NOT EXISTS kdmarkuprd text,
  ADD COLUMN IF NOT EXISTS jasatotal boolean, ADD COLUMN IF NOT EXISTS jaminlg boolean,
  ADD COLUMN IF NOT EXISTS markuplg double precision, ADD COLUMN IF NOT EXISTS kdmarkuplg text,
  ADD COLUMN IF NOT EXISTS kdinstansihd text, ADD COLUMN IF NOT EXISTS kontrakmd boolean,
  ADD COLUMN IF NOT EXISTS jmdiskonri double precision, ADD COLUMN IF NOT EXISTS jmdiskonrj double precision,
  ADD COLUMN IF NOT EXISTS jmdiskonrd double precision, ADD COLUMN IF NOT EXISTS jmdiskonmd double precision,
  ADD COLUMN IF NOT EXISTS jmdiskonmcu double precision, ADD COLUMN IF NOT EXISTS jaminmd boolean,
  ADD COLUMN IF NOT EXISTS jaminobatmd boolean, ADD COLUMN IF NOT EXISTS kdmarkupmd text,
  ADD COLUMN IF NOT EXISTS markupmd double precision, ADD COLUMN IF NOT EXISTS jmdiscobatmd double precision,
  ADD COLUMN IF NOT EXISTS kdcito text, ADD COLUMN IF NOT EXISTS kdpenyulit text,
  ADD COLUMN IF NOT EXISTS ismarkupinstri boolean, ADD COLUMN IF NOT EXISTS ismarkupinstrj boolean,
  ADD COLUMN IF NOT EXISTS ismarkupinstrd boolean, ADD COLUMN IF NOT EXISTS ismarkupinstmd boolean,
  ADD COLUMN IF NOT EXISTS ismarkupinstmcu boolean, ADD COLUMN IF NOT EXISTS ismarkupinstfm boolean,
  ADD COLUMN IF NOT EXISTS ismarkupinstlg boolean, ADD COLUMN IF NOT EXISTS markupinstri double precision,
  ADD COLUMN IF NOT EXISTS markupinstrj double precision, ADD COLUMN IF NOT EXISTS markupinstrd double precision,
  ADD COLUMN IF NOT EXISTS markupinstmd double precision, ADD COLUMN IF NOT EXISTS markupinstmcu double precision,
  ADD COLUMN IF NOT EXISTS markupinstfm double precision, ADD COLUMN IF NOT EXISTS markupinstlg double precision,
  ADD COLUMN IF NOT EXISTS istariffix boolean;
-- Instansi.Insert and Update send more than 100 parameters, which the stand-in hands over as one jsonb "params"
-- (names as the columns).
DROP FUNCTION IF EXISTS sp_instansi_insert, sp_instansi_update;
CREATE FUNCTION sp_instansi_insert(params jsonb) RETURNS void LANGUAGE sql AS $$
  INSERT INTO instansi SELECT * FROM jsonb_populate_record(NULL::instansi, params) $$;
CREATE FUNCTION sp_instansi_update(params jsonb) RETURNS void LANGUAGE plpgsql AS $$
DECLARE r instansi;
BEGIN
  SELECT * INTO r FROM instansi WHERE kdinstansi = params->>'kdinstansi';
  IF NOT FOUND THEN RETURN; END IF;
  DELETE FROM instansi WHERE kdinstansi = r.kdinstansi;
  INSERT INTO instansi SELECT * FROM jsonb_populate_record(r, params);
END $$;
CREATE OR REPLACE FUNCTION sp_instansi_delete(kdinstansi text DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM instansi WHERE kdinstansi = $1 $$;
CREATE OR REPLACE FUNCTION sp_instansi_selectall() RETURNS SETOF instansi LANGUAGE sql AS $$
  SELECT * FROM instansi ORDER BY kdinstansi $$;
-- An institution's contracts (no class writes them); the valid one on a date is the latest that covers it.
CREATE TABLE IF NOT EXISTS kontrakrekanan (kdinstansi text, nokontrak text, startdate timestamp, enddate timestamp,
  contractsummary text, iscontrolcoveragelimit boolean, PRIMARY KEY (kdinstansi, nokontrak));
CREATE OR REPLACE FUNCTION sp_getvalidkontrakrekanan(kdinstansi text DEFAULT NULL, date timestamp DEFAULT NULL)
RETURNS SETOF kontrakrekanan LANGUAGE sql AS $$
  SELECT * FROM kontrakrekanan WHERE kdinstansi = $1 AND $2::date BETWEEN startdate::date AND enddate::date
  ORDER BY startdate DESC $$;
