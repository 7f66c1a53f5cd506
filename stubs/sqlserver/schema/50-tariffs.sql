-- Tariffs and prices: service, lab, check-up and drug masters, tariff books and their tariff/cost lines,
-- the price lookups and the doctor-fee check. Stand-in tables and procedures, written from the VB callers.

CREATE TABLE IF NOT EXISTS rs_tarifpelayanan (kdlayan text PRIMARY KEY);
ALTER TABLE rs_tarifpelayanan ADD COLUMN IF NOT EXISTS kdgroup text, ADD COLUMN IF NOT EXISTS nmlayan text,
    ADD COLUMN IF NOT EXISTS nmlayan2 text, ADD COLUMN IF NOT EXISTS cito boolean, ADD COLUMN IF NOT EXISTS penyulit boolean,
    ADD COLUMN IF NOT EXISTS layanvar boolean, ADD COLUMN IF NOT EXISTS layandiskon boolean, ADD COLUMN IF NOT EXISTS adm boolean,
    ADD COLUMN IF NOT EXISTS service boolean, ADD COLUMN IF NOT EXISTS discmember numeric(18,2), ADD COLUMN IF NOT EXISTS kdjasa text,
    ADD COLUMN IF NOT EXISTS kdkategori text, ADD COLUMN IF NOT EXISTS kdlaporanrl1 text, ADD COLUMN IF NOT EXISTS paket boolean,
    ADD COLUMN IF NOT EXISTS pasien boolean, ADD COLUMN IF NOT EXISTS aktif boolean, ADD COLUMN IF NOT EXISTS tglupdate timestamp,
    ADD COLUMN IF NOT EXISTS usrupdate text, ADD COLUMN IF NOT EXISTS usedokter boolean, ADD COLUMN IF NOT EXISTS isperiksakeluar boolean,
    ADD COLUMN IF NOT EXISTS confirmasi boolean, ADD COLUMN IF NOT EXISTS transfer boolean, ADD COLUMN IF NOT EXISTS isnotcharged boolean,
    ADD COLUMN IF NOT EXISTS isvoucher boolean, ADD COLUMN IF NOT EXISTS isdiscountgetvoucher boolean,
    ADD COLUMN IF NOT EXISTS kdkelompokaktiva text, ADD COLUMN IF NOT EXISTS kdgrouphasil text;

CREATE TABLE IF NOT EXISTS lb_test (kdtest text PRIMARY KEY, nmtest text, nmtest2 text, kdkel numeric, kdgroup numeric,
    kdgrouptarif text, cito boolean, penyulit boolean, layanvar boolean, adm boolean, nonaskes boolean, nonastek boolean,
    kdaccount text, semuapjmbayar boolean, discmember numeric(18,2), jaminselisih boolean, persenjm numeric(18,2), hasil text,
    paket boolean, layandiskon boolean, costsh boolean, semuakelas boolean, kddepkes text, kdrujukan text, jwperiksa numeric,
    rahasia boolean, layan boolean, cetakan text, kdkelasperiksa text, aktif boolean, istampil boolean, kdjasa text,
    prasyaratpemeriksaandantest text, kdklpaktiva text, communicationcode text, ishasilfreetext boolean);

CREATE TABLE IF NOT EXISTS mcu_tarifpelayanan (kdlayan text PRIMARY KEY, nmlayan text, discmember numeric(18,2),
    layanvar boolean, layandiskon boolean, tarifakumulasi boolean, aktif boolean, pasien boolean);

CREATE TABLE IF NOT EXISTS fm_item (kdbarang text PRIMARY KEY);
ALTER TABLE fm_item ADD COLUMN IF NOT EXISTS nmdesc1 text, ADD COLUMN IF NOT EXISTS kdline text;
CREATE TABLE IF NOT EXISTS fm_line (kdline text PRIMARY KEY, nmline text, aktif boolean);

-- The partner (kdinstansi) names its tariff scheme in kdjntarif.
CREATE TABLE IF NOT EXISTS instansi (kdinstansi text PRIMARY KEY);
ALTER TABLE instansi ADD COLUMN IF NOT EXISTS nminstansi text, ADD COLUMN IF NOT EXISTS kdjntarif text;

CREATE TABLE IF NOT EXISTS servicetariffbook (servicetariffbookno text PRIMARY KEY, subject text, description text,
    validfromdate timestamp, useridinsert text, useridupdate text, insertdate timestamp, updatedate timestamp);
CREATE TABLE IF NOT EXISTS servicetariff (servicetariffbookno text, serviceitemid text, classid text, tariffschemeid text,
    baseprice numeric(18,2), unitprice numeric(18,2), unitprice2 numeric(18,2), unitprice3 numeric(18,2), unitprice4 numeric(18,2),
    useridinsert text, useridupdate text, insertdate timestamp, updatedate timestamp,
    PRIMARY KEY (servicetariffbookno, serviceitemid, classid, tariffschemeid));
CREATE TABLE IF NOT EXISTS servicelabtariff (servicetariffbookno text, serviceitemlabid text, classid text, tariffschemeid text,
    baseprice numeric(18,2), unitprice numeric(18,2), useridinsert text, useridupdate text, insertdate timestamp, updatedate timestamp,
    PRIMARY KEY (servicetariffbookno, serviceitemlabid, classid, tariffschemeid));
CREATE TABLE IF NOT EXISTS servicemcutariff (servicetariffbookno text, serviceitemmcuid text, unitprice numeric(18,2),
    useridinsert text, useridupdate text, insertdate timestamp, updatedate timestamp, PRIMARY KEY (servicetariffbookno, serviceitemmcuid));
CREATE TABLE IF NOT EXISTS drugtariff (servicetariffbookno text, drugitemid text, classid text, tariffschemeid text,
    standardunitprice numeric(18,2), unitmargin numeric(18,2), margingroupid text, useridinsert text, useridupdate text,
    insertdate timestamp, updatedate timestamp, PRIMARY KEY (servicetariffbookno, drugitemid, classid, tariffschemeid));
CREATE TABLE IF NOT EXISTS servicecost (servicetariffbookno text, serviceitemid text, classid text, materialcost numeric(18,2),
    laborcost numeric(18,2), overheadcost numeric(18,2), subcontractcost numeric(18,2), burdencost numeric(18,2),
    useridinsert text, useridupdate text, insertdate timestamp, updatedate timestamp, PRIMARY KEY (servicetariffbookno, serviceitemid, classid));

-- Doctor-fee lines of a registration; verifikasi is set once the fees are checked.
CREATE TABLE IF NOT EXISTS jasamedis (noreg text, app text, kddokter text, kdlayan text, jumlah numeric(18,2), verifikasi boolean,
    PRIMARY KEY (noreg, app, kddokter, kdlayan));

-- ItemService
CREATE OR REPLACE FUNCTION sprs_tarifpelayanan_insert(kdgroup text = NULL, kdlayan text = NULL, nmlayan text = NULL, nmlayan2 text = NULL,
    cito boolean = NULL, penyulit boolean = NULL, layanvar boolean = NULL, layandiskon boolean = NULL, adm boolean = NULL, service boolean = NULL,
    discmember numeric = NULL, kdjasa text = NULL, kdkategori text = NULL, kdlaporanrl1 text = NULL, paket boolean = NULL, pasien boolean = NULL,
    aktif boolean = NULL, usrupdate text = NULL, usedokter boolean = NULL, isperiksakeluar boolean = NULL, confirmasi boolean = NULL,
    transfer boolean = NULL, isnotcharged boolean = NULL, isvoucher boolean = NULL, isdiscountgetvoucher boolean = NULL,
    kdkelompokaktiva text = NULL, kdgrouphasil text = NULL)
RETURNS void LANGUAGE sql AS $$
    INSERT INTO rs_tarifpelayanan (kdgroup, kdlayan, nmlayan, nmlayan2, cito, penyulit, layanvar, layandiskon, adm, service, discmember,
        kdjasa, kdkategori, kdlaporanrl1, paket, pasien, aktif, usrupdate, usedokter, isperiksakeluar, confirmasi, transfer, isnotcharged,
        isvoucher, isdiscountgetvoucher, kdkelompokaktiva, kdgrouphasil, tglupdate)
    VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20, $21, $22, $23, $24, $25, $26, $27, now()) $$;
CREATE OR REPLACE FUNCTION sprs_tarifpelayanan_update(kdgroup text = NULL, kdlayan text = NULL, nmlayan text = NULL, nmlayan2 text = NULL,
    cito boolean = NULL, penyulit boolean = NULL, layanvar boolean = NULL, layandiskon boolean = NULL, adm boolean = NULL, service boolean = NULL,
    discmember numeric = NULL, kdjasa text = NULL, kdkategori text = NULL, kdlaporanrl1 text = NULL, paket boolean = NULL, pasien boolean = NULL,
    aktif boolean = NULL, usrupdate text = NULL, usedokter boolean = NULL, isperiksakeluar boolean = NULL, confirmasi boolean = NULL,
    transfer boolean = NULL, isnotcharged boolean = NULL, isvoucher boolean = NULL, isdiscountgetvoucher boolean = NULL,
    kdkelompokaktiva text = NULL, kdgrouphasil text = NULL)
RETURNS void LANGUAGE sql AS $$
    UPDATE rs_tarifpelayanan SET (kdgroup, nmlayan, nmlayan2, cito, penyulit, layanvar, layandiskon, adm, service, discmember,
        kdjasa, kdkategori, kdlaporanrl1, paket, pasien, aktif, usrupdate, usedokter, isperiksakeluar, confirmasi, transfer, isnotcharged,
        isvoucher, isdiscountgetvoucher, kdkelompokaktiva, kdgrouphasil, tglupdate)
      = ($1, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20, $21, $22, $23, $24, $25, $26, $27, now())
    WHERE kdlayan = $2 $$;
CREATE OR REPLACE FUNCTION sprs_tarifpelayanan_delete(kdlayan text = NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM rs_tarifpelayanan WHERE kdlayan = $1 $$;
CREATE OR REPLACE FUNCTION sprs_tarifpelayanan_selectone(kdlayan text = NULL)
RETURNS SETOF rs_tarifpelayanan LANGUAGE sql AS $$ SELECT * FROM rs_tarifpelayanan WHERE kdlayan = $1 $$;
CREATE OR REPLACE FUNCTION sprs_tarifpelayanan_selectonenext(kdlayan text = NULL)
RETURNS SETOF rs_tarifpelayanan LANGUAGE sql AS $$ SELECT * FROM rs_tarifpelayanan WHERE kdlayan > $1 ORDER BY kdlayan LIMIT 1 $$;
CREATE OR REPLACE FUNCTION sprs_tarifpelayanan_selectoneprev(kdlayan text = NULL)
RETURNS SETOF rs_tarifpelayanan LANGUAGE sql AS $$ SELECT * FROM rs_tarifpelayanan WHERE kdlayan < $1 ORDER BY kdlayan DESC LIMIT 1 $$;
CREATE OR REPLACE FUNCTION sprs_tarifpelayanan_selectall()
RETURNS SETOF rs_tarifpelayanan LANGUAGE sql AS $$ SELECT * FROM rs_tarifpelayanan ORDER BY kdlayan $$;
CREATE OR REPLACE FUNCTION sprs_tarifpelayanan_selectall_aktif()
RETURNS SETOF rs_tarifpelayanan LANGUAGE sql AS $$ SELECT * FROM rs_tarifpelayanan WHERE aktif ORDER BY kdlayan $$;
CREATE OR REPLACE FUNCTION sprs_tarifpelayanan_selectall_bykdgroup(kdgroup text = NULL)
RETURNS SETOF rs_tarifpelayanan LANGUAGE sql AS $$ SELECT * FROM rs_tarifpelayanan WHERE kdgroup = $1 ORDER BY kdlayan $$;

-- ItemServiceLab (@tampil fills istampil, @sprasyaratpemeriksaandantest prasyaratpemeriksaandantest, @CommCode communicationcode)
CREATE OR REPLACE FUNCTION splb_test_insert(kdtest text = NULL, nmtest text = NULL, nmtest2 text = NULL, kdkel numeric = NULL,
    kdgroup numeric = NULL, kdgrouptarif text = NULL, cito boolean = NULL, penyulit boolean = NULL, layanvar boolean = NULL, adm boolean = NULL,
    nonaskes boolean = NULL, nonastek boolean = NULL, kdaccount text = NULL, semuapjmbayar boolean = NULL, discmember numeric = NULL,
    jaminselisih boolean = NULL, persenjm numeric = NULL, hasil text = NULL, paket boolean = NULL, layandiskon boolean = NULL,
    costsh boolean = NULL, semuakelas boolean = NULL, kddepkes text = NULL, kdrujukan text = NULL, jwperiksa numeric = NULL,
    rahasia boolean = NULL, layan boolean = NULL, cetakan text = NULL, kdkelasperiksa text = NULL, aktif boolean = NULL, tampil boolean = NULL,
    kdjasa text = NULL, sprasyaratpemeriksaandantest text = NULL, kdklpaktiva text = NULL, commcode text = NULL, ishasilfreetext boolean = NULL)
RETURNS void LANGUAGE sql AS $$
    INSERT INTO lb_test (kdtest, nmtest, nmtest2, kdkel, kdgroup, kdgrouptarif, cito, penyulit, layanvar, adm, nonaskes, nonastek, kdaccount,
        semuapjmbayar, discmember, jaminselisih, persenjm, hasil, paket, layandiskon, costsh, semuakelas, kddepkes, kdrujukan, jwperiksa,
        rahasia, layan, cetakan, kdkelasperiksa, aktif, istampil, kdjasa, prasyaratpemeriksaandantest, kdklpaktiva, communicationcode, ishasilfreetext)
    VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20, $21, $22, $23, $24, $25, $26, $27,
        $28, $29, $30, $31, $32, $33, $34, $35, $36) $$;
CREATE OR REPLACE FUNCTION splb_test_update(kdtest text = NULL, nmtest text = NULL, nmtest2 text = NULL, kdkel numeric = NULL,
    kdgroup numeric = NULL, kdgrouptarif text = NULL, cito boolean = NULL, penyulit boolean = NULL, layanvar boolean = NULL, adm boolean = NULL,
    nonaskes boolean = NULL, nonastek boolean = NULL, kdaccount text = NULL, semuapjmbayar boolean = NULL, discmember numeric = NULL,
    jaminselisih boolean = NULL, persenjm numeric = NULL, hasil text = NULL, paket boolean = NULL, layandiskon boolean = NULL,
    costsh boolean = NULL, semuakelas boolean = NULL, kddepkes text = NULL, kdrujukan text = NULL, jwperiksa numeric = NULL,
    rahasia boolean = NULL, layan boolean = NULL, cetakan text = NULL, kdkelasperiksa text = NULL, aktif boolean = NULL, tampil boolean = NULL,
    kdjasa text = NULL, sprasyaratpemeriksaandantest text = NULL, kdklpaktiva text = NULL, commcode text = NULL, ishasilfreetext boolean = NULL)
RETURNS void LANGUAGE sql AS $$
    UPDATE lb_test SET (nmtest, nmtest2, kdkel, kdgroup, kdgrouptarif, cito, penyulit, layanvar, adm, nonaskes, nonastek, kdaccount,
        semuapjmbayar, discmember, jaminselisih, persenjm, hasil, paket, layandiskon, costsh, semuakelas, kddepkes, kdrujukan, jwperiksa,
        rahasia, layan, cetakan, kdkelasperiksa, aktif, istampil, kdjasa, prasyaratpemeriksaandantest, kdklpaktiva, communicationcode, ishasilfreetext)
      = ($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20, $21, $22, $23, $24, $25, $26, $27,
        $28, $29, $30, $31, $32, $33, $34, $35, $36)
    WHERE kdtest = $1 $$;
CREATE OR REPLACE FUNCTION splb_test_delete(kdtest text = NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM lb_test WHERE kdtest = $1 $$;
CREATE OR REPLACE FUNCTION splb_test_selectone(kdtest text = NULL)
RETURNS SETOF lb_test LANGUAGE sql AS $$ SELECT * FROM lb_test WHERE kdtest = $1 $$;
CREATE OR REPLACE FUNCTION splb_test_selectonenext(kdtest text = NULL)
RETURNS SETOF lb_test LANGUAGE sql AS $$ SELECT * FROM lb_test WHERE kdtest > $1 ORDER BY kdtest LIMIT 1 $$;
CREATE OR REPLACE FUNCTION splb_test_selectoneprev(kdtest text = NULL)
RETURNS SETOF lb_test LANGUAGE sql AS $$ SELECT * FROM lb_test WHERE kdtest < $1 ORDER BY kdtest DESC LIMIT 1 $$;
CREATE OR REPLACE FUNCTION splb_test_selectall()
RETURNS SETOF lb_test LANGUAGE sql AS $$ SELECT * FROM lb_test ORDER BY kdtest $$;
CREATE OR REPLACE FUNCTION splb_test_selectbykdgroup_v2(kdgroup numeric = NULL)
RETURNS SETOF lb_test LANGUAGE sql AS $$ SELECT * FROM lb_test WHERE kdgroup = $1 ORDER BY kdtest $$;

-- ItemServiceMCU
CREATE OR REPLACE FUNCTION spmcu_tarifpelayanan_insert(kdlayan text = NULL, nmlayan text = NULL, discmember numeric = NULL,
    layanvar boolean = NULL, layandiskon boolean = NULL, tarifakumulasi boolean = NULL, aktif boolean = NULL, pasien boolean = NULL)
RETURNS void LANGUAGE sql AS $$ INSERT INTO mcu_tarifpelayanan VALUES ($1, $2, $3, $4, $5, $6, $7, $8) $$;
CREATE OR REPLACE FUNCTION spmcu_tarifpelayanan_update(kdlayan text = NULL, nmlayan text = NULL, discmember numeric = NULL,
    layanvar boolean = NULL, layandiskon boolean = NULL, tarifakumulasi boolean = NULL, aktif boolean = NULL, pasien boolean = NULL)
RETURNS void LANGUAGE sql AS $$
    UPDATE mcu_tarifpelayanan SET (nmlayan, discmember, layanvar, layandiskon, tarifakumulasi, aktif, pasien) = ($2, $3, $4, $5, $6, $7, $8)
    WHERE kdlayan = $1 $$;
CREATE OR REPLACE FUNCTION spmcu_tarifpelayanan_delete(kdlayan text = NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM mcu_tarifpelayanan WHERE kdlayan = $1 $$;
CREATE OR REPLACE FUNCTION spmcu_tarifpelayanan_selectall()
RETURNS SETOF mcu_tarifpelayanan LANGUAGE sql AS $$ SELECT * FROM mcu_tarifpelayanan ORDER BY kdlayan $$;
CREATE OR REPLACE FUNCTION spmcu_tarifpelayanan_selectone(kdlayan text = NULL)
RETURNS SETOF mcu_tarifpelayanan LANGUAGE sql AS $$ SELECT * FROM mcu_tarifpelayanan WHERE kdlayan = $1 $$;
CREATE OR REPLACE FUNCTION spmcu_tarifpelayanan_selectonenext(kdlayan text = NULL)
RETURNS SETOF mcu_tarifpelayanan LANGUAGE sql AS $$ SELECT * FROM mcu_tarifpelayanan WHERE kdlayan > $1 ORDER BY kdlayan LIMIT 1 $$;
CREATE OR REPLACE FUNCTION spmcu_tarifpelayanan_selectoneprev(kdlayan text = NULL)
RETURNS SETOF mcu_tarifpelayanan LANGUAGE sql AS $$ SELECT * FROM mcu_tarifpelayanan WHERE kdlayan < $1 ORDER BY kdlayan DESC LIMIT 1 $$;
-- The active check-up items priced in a book, with their price there; the paged list numbers them by code.
CREATE OR REPLACE FUNCTION spmcu_tarifpelayanan_selectall_aktif(servicetariffbookno text = NULL)
RETURNS TABLE (kdlayan text, nmlayan text, discmember numeric, layanvar boolean, layandiskon boolean, tarifakumulasi boolean,
    aktif boolean, pasien boolean, unitprice numeric) LANGUAGE sql AS $$
    SELECT m.*, t.unitprice FROM mcu_tarifpelayanan m JOIN servicemcutariff t ON t.serviceitemmcuid = m.kdlayan
    WHERE t.servicetariffbookno = $1 AND m.aktif ORDER BY m.kdlayan $$;
CREATE OR REPLACE FUNCTION spgetmcuitemwithpaging(servicetariffbookno text = NULL, firstrecordno integer = NULL, lastrecordno integer = NULL)
RETURNS TABLE (rownumber bigint, kdlayan text, nmlayan text, tarifakumulasi boolean, aktif boolean, unitprice numeric) LANGUAGE sql AS $$
    SELECT * FROM (SELECT row_number() OVER (ORDER BY m.kdlayan), m.kdlayan, m.nmlayan, m.tarifakumulasi, m.aktif, t.unitprice
        FROM mcu_tarifpelayanan m JOIN servicemcutariff t ON t.serviceitemmcuid = m.kdlayan WHERE t.servicetariffbookno = $1) p
    WHERE p.row_number BETWEEN $2 AND $3 ORDER BY 1 $$;

-- ItemDrug
CREATE OR REPLACE FUNCTION spgetdrugitemwithpaging(kdline text = NULL, firstrecordno integer = NULL, lastrecordno integer = NULL)
RETURNS TABLE (rownumber bigint, kdbarang text, nmbarang text) LANGUAGE sql AS $$
    SELECT * FROM (SELECT row_number() OVER (ORDER BY i.kdbarang), i.kdbarang, i.nmdesc1 FROM fm_item i WHERE i.kdline = $1) p
    WHERE p.row_number BETWEEN $2 AND $3 ORDER BY 1 $$;
CREATE OR REPLACE FUNCTION spgetdrugitemwithpagingcustomcondition(firstrecordno integer = NULL, lastrecordno integer = NULL, condition text = NULL)
RETURNS TABLE (rownumber bigint, kdbarang text, nmbarang text) LANGUAGE plpgsql AS $$
BEGIN
    RETURN QUERY EXECUTE format('SELECT * FROM (SELECT row_number() OVER (ORDER BY kdbarang) AS n, kdbarang, nmdesc1 FROM fm_item WHERE %s) p
        WHERE p.n BETWEEN $1 AND $2 ORDER BY 1', condition) USING firstrecordno, lastrecordno;
END $$;

-- DrugLine (srecstatus: 0 this line, 1 the next, 2 the previous)
CREATE OR REPLACE FUNCTION spfm_lineitem_insert(skdline text = NULL, snmline text = NULL, baktif boolean = NULL)
RETURNS void LANGUAGE sql AS $$ INSERT INTO fm_line VALUES ($1, $2, $3) $$;
CREATE OR REPLACE FUNCTION spfm_lineitem_update(skdline text = NULL, snmline text = NULL, baktif boolean = NULL)
RETURNS void LANGUAGE sql AS $$ UPDATE fm_line SET nmline = $2, aktif = $3 WHERE kdline = $1 $$;
CREATE OR REPLACE FUNCTION spfm_lineitem_delete(skdline text = NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM fm_line WHERE kdline = $1 $$;
CREATE OR REPLACE FUNCTION spfm_lineitem_selectone(skdline text = NULL, srecstatus integer = NULL)
RETURNS SETOF fm_line LANGUAGE sql AS $$
    (SELECT * FROM fm_line WHERE coalesce($2, 0) = 0 AND kdline = $1)
    UNION ALL (SELECT * FROM fm_line WHERE $2 = 1 AND kdline > $1 ORDER BY kdline LIMIT 1)
    UNION ALL (SELECT * FROM fm_line WHERE $2 = 2 AND kdline < $1 ORDER BY kdline DESC LIMIT 1) $$;
CREATE OR REPLACE FUNCTION spfm_lineitem_selectall()
RETURNS SETOF fm_line LANGUAGE sql AS $$ SELECT * FROM fm_line ORDER BY kdline $$;

-- ServiceTariffBook
CREATE OR REPLACE FUNCTION spservicetariffbook_insert(servicetariffbookno text = NULL, subject text = NULL, description text = NULL,
    validfromdate timestamp = NULL, useridinsert text = NULL, useridupdate text = NULL)
RETURNS void LANGUAGE sql AS $$ INSERT INTO servicetariffbook VALUES ($1, $2, $3, $4, $5, $6, now(), now()) $$;
CREATE OR REPLACE FUNCTION spservicetariffbook_update(servicetariffbookno text = NULL, subject text = NULL, description text = NULL,
    validfromdate timestamp = NULL, useridupdate text = NULL)
RETURNS void LANGUAGE sql AS $$
    UPDATE servicetariffbook SET (subject, description, validfromdate, useridupdate, updatedate) = ($2, $3, $4, $5, now())
    WHERE servicetariffbookno = $1 $$;
CREATE OR REPLACE FUNCTION spservicetariffbook_delete(servicetariffbookno text = NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM servicetariffbook WHERE servicetariffbookno = $1 $$;
CREATE OR REPLACE FUNCTION spservicetariffbook_selectall()
RETURNS SETOF servicetariffbook LANGUAGE sql AS $$ SELECT * FROM servicetariffbook ORDER BY validfromdate, servicetariffbookno $$;
CREATE OR REPLACE FUNCTION spservicetariffbook_selectone(servicetariffbookno text = NULL)
RETURNS SETOF servicetariffbook LANGUAGE sql AS $$ SELECT * FROM servicetariffbook WHERE servicetariffbookno = $1 $$;

-- ServiceTariff
CREATE OR REPLACE FUNCTION spservicetariff_insert(servicetariffbookno text = NULL, serviceitemid text = NULL, classid text = NULL,
    tariffschemeid text = NULL, baseprice numeric = NULL, unitprice numeric = NULL, unitprice2 numeric = NULL, unitprice3 numeric = NULL,
    unitprice4 numeric = NULL, useridinsert text = NULL, useridupdate text = NULL)
RETURNS void LANGUAGE sql AS $$ INSERT INTO servicetariff VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, now(), now()) $$;
CREATE OR REPLACE FUNCTION spservicetariff_update(servicetariffbookno text = NULL, serviceitemid text = NULL, classid text = NULL,
    tariffschemeid text = NULL, baseprice numeric = NULL, unitprice numeric = NULL, unitprice2 numeric = NULL, unitprice3 numeric = NULL,
    unitprice4 numeric = NULL, useridupdate text = NULL)
RETURNS void LANGUAGE sql AS $$
    UPDATE servicetariff SET (baseprice, unitprice, unitprice2, unitprice3, unitprice4, useridupdate, updatedate) = ($5, $6, $7, $8, $9, $10, now())
    WHERE servicetariffbookno = $1 AND serviceitemid = $2 AND classid = $3 AND tariffschemeid = $4 $$;
CREATE OR REPLACE FUNCTION spservicetariff_delete(servicetariffbookno text = NULL, tariffschemeid text = NULL, serviceitemid text = NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM servicetariff WHERE servicetariffbookno = $1 AND tariffschemeid = $2 AND serviceitemid = $3 $$;
CREATE OR REPLACE FUNCTION spservicetariff_selectall()
RETURNS SETOF servicetariff LANGUAGE sql AS $$ SELECT * FROM servicetariff ORDER BY 1, 2, 3, 4 $$;
CREATE OR REPLACE FUNCTION spservicetariff_selectone(servicetariffbookno text = NULL, serviceitemid text = NULL, classid text = NULL, tariffschemeid text = NULL)
RETURNS SETOF servicetariff LANGUAGE sql AS $$
    SELECT * FROM servicetariff WHERE servicetariffbookno = $1 AND serviceitemid = $2 AND classid = $3 AND tariffschemeid = $4 $$;

-- ServiceLabTariff
CREATE OR REPLACE FUNCTION spservicelabtariff_insert(servicetariffbookno text = NULL, serviceitemlabid text = NULL, classid text = NULL,
    tariffschemeid text = NULL, baseprice numeric = NULL, unitprice numeric = NULL, useridinsert text = NULL, useridupdate text = NULL)
RETURNS void LANGUAGE sql AS $$ INSERT INTO servicelabtariff VALUES ($1, $2, $3, $4, $5, $6, $7, $8, now(), now()) $$;
CREATE OR REPLACE FUNCTION spservicelabtariff_update(servicetariffbookno text = NULL, serviceitemlabid text = NULL, classid text = NULL,
    tariffschemeid text = NULL, baseprice numeric = NULL, unitprice numeric = NULL, useridupdate text = NULL)
RETURNS void LANGUAGE sql AS $$
    UPDATE servicelabtariff SET (baseprice, unitprice, useridupdate, updatedate) = ($5, $6, $7, now())
    WHERE servicetariffbookno = $1 AND serviceitemlabid = $2 AND classid = $3 AND tariffschemeid = $4 $$;
CREATE OR REPLACE FUNCTION spservicelabtariff_delete(servicetariffbookno text = NULL, tariffschemeid text = NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM servicelabtariff WHERE servicetariffbookno = $1 AND tariffschemeid = $2 $$;
CREATE OR REPLACE FUNCTION spservicelabtariff_selectall()
RETURNS SETOF servicelabtariff LANGUAGE sql AS $$ SELECT * FROM servicelabtariff ORDER BY 1, 2, 3, 4 $$;
CREATE OR REPLACE FUNCTION spservicelabtariff_selectone(servicetariffbookno text = NULL, serviceitemlabid text = NULL, classid text = NULL, tariffschemeid text = NULL)
RETURNS SETOF servicelabtariff LANGUAGE sql AS $$
    SELECT * FROM servicelabtariff WHERE servicetariffbookno = $1 AND serviceitemlabid = $2 AND classid = $3 AND tariffschemeid = $4 $$;

-- ServiceMCUTariff (SelectOne names the item @ServiceItemID)
CREATE OR REPLACE FUNCTION spservicemcutariff_insert(servicetariffbookno text = NULL, serviceitemmcuid text = NULL, unitprice numeric = NULL,
    useridinsert text = NULL, useridupdate text = NULL)
RETURNS void LANGUAGE sql AS $$ INSERT INTO servicemcutariff VALUES ($1, $2, $3, $4, $5, now(), now()) $$;
CREATE OR REPLACE FUNCTION spservicemcutariff_update(servicetariffbookno text = NULL, serviceitemmcuid text = NULL, unitprice numeric = NULL,
    useridupdate text = NULL)
RETURNS void LANGUAGE sql AS $$
    UPDATE servicemcutariff SET (unitprice, useridupdate, updatedate) = ($3, $4, now()) WHERE servicetariffbookno = $1 AND serviceitemmcuid = $2 $$;
CREATE OR REPLACE FUNCTION spservicemcutariff_delete(servicetariffbookno text = NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM servicemcutariff WHERE servicetariffbookno = $1 $$;
CREATE OR REPLACE FUNCTION spservicemcutariff_selectall()
RETURNS SETOF servicemcutariff LANGUAGE sql AS $$ SELECT * FROM servicemcutariff ORDER BY 1, 2 $$;
CREATE OR REPLACE FUNCTION spservicemcutariff_selectone(servicetariffbookno text = NULL, serviceitemid text = NULL)
RETURNS SETOF servicemcutariff LANGUAGE sql AS $$ SELECT * FROM servicemcutariff WHERE servicetariffbookno = $1 AND serviceitemmcuid = $2 $$;

-- DrugTariff
CREATE OR REPLACE FUNCTION spdrugtariff_insert(servicetariffbookno text = NULL, drugitemid text = NULL, classid text = NULL,
    tariffschemeid text = NULL, standardunitprice numeric = NULL, unitmargin numeric = NULL, margingroupid text = NULL,
    useridinsert text = NULL, useridupdate text = NULL)
RETURNS void LANGUAGE sql AS $$ INSERT INTO drugtariff VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, now(), now()) $$;
CREATE OR REPLACE FUNCTION spdrugtariff_update(servicetariffbookno text = NULL, drugitemid text = NULL, classid text = NULL,
    tariffschemeid text = NULL, standardunitprice numeric = NULL, unitmargin numeric = NULL, margingroupid text = NULL, useridupdate text = NULL)
RETURNS void LANGUAGE sql AS $$
    UPDATE drugtariff SET (standardunitprice, unitmargin, margingroupid, useridupdate, updatedate) = ($5, $6, $7, $8, now())
    WHERE servicetariffbookno = $1 AND drugitemid = $2 AND classid = $3 AND tariffschemeid = $4 $$;
CREATE OR REPLACE FUNCTION spdrugtariff_delete(servicetariffbookno text = NULL, tariffschemeid text = NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM drugtariff WHERE servicetariffbookno = $1 AND tariffschemeid = $2 $$;
CREATE OR REPLACE FUNCTION spdrugtariff_selectall()
RETURNS SETOF drugtariff LANGUAGE sql AS $$ SELECT * FROM drugtariff ORDER BY 1, 2, 3, 4 $$;
CREATE OR REPLACE FUNCTION spdrugtariff_selectone(servicetariffbookno text = NULL, drugitemid text = NULL, classid text = NULL, tariffschemeid text = NULL)
RETURNS SETOF drugtariff LANGUAGE sql AS $$
    SELECT * FROM drugtariff WHERE servicetariffbookno = $1 AND drugitemid = $2 AND classid = $3 AND tariffschemeid = $4 $$;

-- ServiceCost
CREATE OR REPLACE FUNCTION spservicecost_insert(servicetariffbookno text = NULL, serviceitemid text = NULL, classid text = NULL,
    materialcost numeric = NULL, laborcost numeric = NULL, overheadcost numeric = NULL, subcontractcost numeric = NULL, burdencost numeric = NULL,
    useridinsert text = NULL, useridupdate text = NULL)
RETURNS void LANGUAGE sql AS $$ INSERT INTO servicecost VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, now(), now()) $$;
CREATE OR REPLACE FUNCTION spservicecost_update(servicetariffbookno text = NULL, serviceitemid text = NULL, classid text = NULL,
    materialcost numeric = NULL, laborcost numeric = NULL, overheadcost numeric = NULL, subcontractcost numeric = NULL, burdencost numeric = NULL,
    useridupdate text = NULL)
RETURNS void LANGUAGE sql AS $$
    UPDATE servicecost SET (materialcost, laborcost, overheadcost, subcontractcost, burdencost, useridupdate, updatedate) = ($4, $5, $6, $7, $8, $9, now())
    WHERE servicetariffbookno = $1 AND serviceitemid = $2 AND classid = $3 $$;
CREATE OR REPLACE FUNCTION spservicecost_delete(servicetariffbookno text = NULL)
RETURNS void LANGUAGE sql AS $$ DELETE FROM servicecost WHERE servicetariffbookno = $1 $$;
CREATE OR REPLACE FUNCTION spservicecost_selectall()
RETURNS SETOF servicecost LANGUAGE sql AS $$ SELECT * FROM servicecost ORDER BY 1, 2, 3 $$;
CREATE OR REPLACE FUNCTION spservicecost_selectone(servicetariffbookno text = NULL, serviceitemid text = NULL, classid text = NULL)
RETURNS SETOF servicecost LANGUAGE sql AS $$ SELECT * FROM servicecost WHERE servicetariffbookno = $1 AND serviceitemid = $2 AND classid = $3 $$;

-- Filling a book from a template book, one class: a percent raises every price by that share, an amount is added to the
-- (first) unit price. Lines the book lacks are inserted, lines it has are changed.
CREATE OR REPLACE FUNCTION tariff_adjust(v numeric, ispct boolean, t numeric, addamount boolean = true)
RETURNS numeric LANGUAGE sql IMMUTABLE AS $$ SELECT round(CASE WHEN ispct THEN v + v * t / 100 WHEN addamount THEN v + t ELSE v END, 2) $$;
CREATE OR REPLACE FUNCTION spcreateupdateservicetariff(tempservicetarffbookno text = NULL, servicetariffbookno text = NULL, classid text = NULL,
    istariffinpct boolean = NULL, tariff numeric = NULL, useridinsert text = NULL)
RETURNS void LANGUAGE sql AS $$
    INSERT INTO servicetariff SELECT $2, serviceitemid, classid, tariffschemeid, tariff_adjust(baseprice, $4, $5, false), tariff_adjust(unitprice, $4, $5),
        tariff_adjust(unitprice2, $4, $5, false), tariff_adjust(unitprice3, $4, $5, false), tariff_adjust(unitprice4, $4, $5, false), $6, $6, now(), now()
    FROM servicetariff WHERE servicetariffbookno = $1 AND classid = $3
    ON CONFLICT (servicetariffbookno, serviceitemid, classid, tariffschemeid) DO UPDATE SET baseprice = excluded.baseprice,
        unitprice = excluded.unitprice, unitprice2 = excluded.unitprice2, unitprice3 = excluded.unitprice3, unitprice4 = excluded.unitprice4,
        useridupdate = excluded.useridupdate, updatedate = now() $$;
CREATE OR REPLACE FUNCTION spcreateupdateservicelabtariff(tempservicetarffbookno text = NULL, servicetariffbookno text = NULL, classid text = NULL,
    istariffinpct boolean = NULL, tariff numeric = NULL, useridinsert text = NULL)
RETURNS void LANGUAGE sql AS $$
    INSERT INTO servicelabtariff SELECT $2, serviceitemlabid, classid, tariffschemeid, tariff_adjust(baseprice, $4, $5, false),
        tariff_adjust(unitprice, $4, $5), $6, $6, now(), now()
    FROM servicelabtariff WHERE servicetariffbookno = $1 AND classid = $3
    ON CONFLICT (servicetariffbookno, serviceitemlabid, classid, tariffschemeid) DO UPDATE SET baseprice = excluded.baseprice,
        unitprice = excluded.unitprice, useridupdate = excluded.useridupdate, updatedate = now() $$;
CREATE OR REPLACE FUNCTION spcreateupdateservicemcutariff(tempservicetarffbookno text = NULL, servicetariffbookno text = NULL,
    istariffinpct boolean = NULL, tariff numeric = NULL, useridinsert text = NULL)
RETURNS void LANGUAGE sql AS $$
    INSERT INTO servicemcutariff SELECT $2, serviceitemmcuid, tariff_adjust(unitprice, $3, $4), $5, $5, now(), now()
    FROM servicemcutariff WHERE servicetariffbookno = $1
    ON CONFLICT (servicetariffbookno, serviceitemmcuid) DO UPDATE SET unitprice = excluded.unitprice,
        useridupdate = excluded.useridupdate, updatedate = now() $$;
CREATE OR REPLACE FUNCTION spcreateupdatedrugtariff(tempservicetarffbookno text = NULL, servicetariffbookno text = NULL, classid text = NULL,
    istariffinpct boolean = NULL, tariff numeric = NULL, useridinsert text = NULL)
RETURNS void LANGUAGE sql AS $$
    INSERT INTO drugtariff SELECT $2, drugitemid, classid, tariffschemeid, tariff_adjust(standardunitprice, $4, $5), unitmargin, margingroupid,
        $6, $6, now(), now()
    FROM drugtariff WHERE servicetariffbookno = $1 AND classid = $3
    ON CONFLICT (servicetariffbookno, drugitemid, classid, tariffschemeid) DO UPDATE SET standardunitprice = excluded.standardunitprice,
        unitmargin = excluded.unitmargin, margingroupid = excluded.margingroupid, useridupdate = excluded.useridupdate, updatedate = now() $$;

-- One cost component from a template book; new lines start with the other components at zero.
CREATE OR REPLACE FUNCTION servicecost_fromtemplate(component text, tempbook text, book text, cls text, ispct boolean, cost numeric, usr text)
RETURNS void LANGUAGE plpgsql AS $$
BEGIN
    INSERT INTO servicecost SELECT book, serviceitemid, classid, 0, 0, 0, 0, 0, usr, usr, now(), now()
        FROM servicecost WHERE servicetariffbookno = tempbook AND classid = cls ON CONFLICT DO NOTHING;
    EXECUTE format('UPDATE servicecost c SET %1$I = tariff_adjust(t.%1$I, $3, $4), useridupdate = $5, updatedate = now() FROM servicecost t
        WHERE t.servicetariffbookno = $1 AND c.servicetariffbookno = $2 AND c.serviceitemid = t.serviceitemid AND c.classid = t.classid
        AND t.classid = $6', component) USING tempbook, book, ispct, cost, usr, cls;
END $$;
CREATE OR REPLACE FUNCTION spcreateupdatematerialcost(tempservicetarffbookno text = NULL, servicetariffbookno text = NULL, classid text = NULL,
    iscostinpct boolean = NULL, cost numeric = NULL, useridinsert text = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT servicecost_fromtemplate('materialcost', $1, $2, $3, $4, $5, $6) $$;
CREATE OR REPLACE FUNCTION spcreateupdatelaborcost(tempservicetarffbookno text = NULL, servicetariffbookno text = NULL, classid text = NULL,
    iscostinpct boolean = NULL, cost numeric = NULL, useridinsert text = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT servicecost_fromtemplate('laborcost', $1, $2, $3, $4, $5, $6) $$;
CREATE OR REPLACE FUNCTION spcreateupdateoverheadcost(tempservicetarffbookno text = NULL, servicetariffbookno text = NULL, classid text = NULL,
    iscostinpct boolean = NULL, cost numeric = NULL, useridinsert text = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT servicecost_fromtemplate('overheadcost', $1, $2, $3, $4, $5, $6) $$;
CREATE OR REPLACE FUNCTION spcreateupdatesubcontractcost(tempservicetarffbookno text = NULL, servicetariffbookno text = NULL, classid text = NULL,
    iscostinpct boolean = NULL, cost numeric = NULL, useridinsert text = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT servicecost_fromtemplate('subcontractcost', $1, $2, $3, $4, $5, $6) $$;
CREATE OR REPLACE FUNCTION spcreateupdateburdencost(tempservicetarffbookno text = NULL, servicetariffbookno text = NULL, classid text = NULL,
    iscostinpct boolean = NULL, cost numeric = NULL, useridinsert text = NULL)
RETURNS void LANGUAGE sql AS $$ SELECT servicecost_fromtemplate('burdencost', $1, $2, $3, $4, $5, $6) $$;

-- Price lookups. The partner's tariff scheme is instansi.kdjntarif; the book is the one valid latest on the transaction day
-- that prices the item for the class and scheme. A quota class below the class leaves the difference as the deductible
-- part; a member number gets the service's member discount (percent).
CREATE OR REPLACE FUNCTION getservicepricefromtariffbook(itemid text = NULL, unitgroupid text = NULL, unitid text = NULL,
    businesspartnerid text = NULL, classid text = NULL, transactiondate timestamp = NULL, quotaclassid text = NULL,
    complimentclassid text = NULL, nomember text = NULL, detailitemid text = NULL)
RETURNS TABLE (servicetariffbookno text, baseprice1 numeric, baseprice2 numeric, baseprice3 numeric, baseprice4 numeric,
    price1 numeric, price2 numeric, price3 numeric, price4 numeric, deductibleprice1 numeric, deductibleprice2 numeric,
    deductibleprice3 numeric, deductibleprice4 numeric, discount1 numeric, discount2 numeric, discount3 numeric, discount4 numeric)
LANGUAGE sql AS $$
    SELECT t.servicetariffbookno, t.baseprice, 0::numeric, 0::numeric, 0::numeric, t.unitprice, t.unitprice2, t.unitprice3, t.unitprice4,
        greatest(t.unitprice - coalesce(q.unitprice, t.unitprice), 0), greatest(t.unitprice2 - coalesce(q.unitprice2, t.unitprice2), 0),
        greatest(t.unitprice3 - coalesce(q.unitprice3, t.unitprice3), 0), greatest(t.unitprice4 - coalesce(q.unitprice4, t.unitprice4), 0),
        round(t.unitprice * d.pct / 100, 2), round(t.unitprice2 * d.pct / 100, 2), round(t.unitprice3 * d.pct / 100, 2), round(t.unitprice4 * d.pct / 100, 2)
    FROM servicetariff t JOIN servicetariffbook b ON b.servicetariffbookno = t.servicetariffbookno
    JOIN instansi i ON i.kdinstansi = $4 AND i.kdjntarif = t.tariffschemeid
    LEFT JOIN servicetariff q ON q.servicetariffbookno = t.servicetariffbookno AND q.serviceitemid = t.serviceitemid
        AND q.tariffschemeid = t.tariffschemeid AND q.classid = $7
    CROSS JOIN LATERAL (SELECT CASE WHEN coalesce($9, '') <> '' THEN coalesce((SELECT discmember FROM rs_tarifpelayanan
        WHERE kdlayan = $1), 0) ELSE 0 END AS pct) d
    WHERE t.serviceitemid = $1 AND t.classid = $5 AND b.validfromdate < $6::date + 1
    ORDER BY b.validfromdate DESC LIMIT 1 $$;
-- Items (drugs): the standard price plus the margin (percent) is the price.
CREATE OR REPLACE FUNCTION getitempricefromtariffbook(itemid text = NULL, unitgroupid text = NULL, unitid text = NULL,
    businesspartnerid text = NULL, classid text = NULL, transactiondate timestamp = NULL, appid text = NULL, quotaclassid text = NULL,
    complimentclassid text = NULL, nomember text = NULL)
RETURNS TABLE (servicetariffbookno text, baseprice numeric, price numeric, deductibleprice numeric, discount numeric) LANGUAGE sql AS $$
    SELECT t.servicetariffbookno, t.standardunitprice, p.price,
        greatest(p.price - coalesce(tariff_adjust(q.standardunitprice, true, q.unitmargin), p.price), 0), 0::numeric
    FROM drugtariff t CROSS JOIN LATERAL (SELECT tariff_adjust(t.standardunitprice, true, t.unitmargin) AS price) p
    JOIN servicetariffbook b ON b.servicetariffbookno = t.servicetariffbookno
    JOIN instansi i ON i.kdinstansi = $4 AND i.kdjntarif = t.tariffschemeid
    LEFT JOIN drugtariff q ON q.servicetariffbookno = t.servicetariffbookno AND q.drugitemid = t.drugitemid
        AND q.tariffschemeid = t.tariffschemeid AND q.classid = $8
    WHERE t.drugitemid = $1 AND t.classid = $5 AND b.validfromdate < $6::date + 1
    ORDER BY b.validfromdate DESC LIMIT 1 $$;

-- JasaMedis: the verified doctor-fee lines of a registration (Char parameters, so compared trimmed).
CREATE OR REPLACE FUNCTION sp_cekverifikasi_jasamedis(noreg text = NULL, app text = NULL)
RETURNS SETOF jasamedis LANGUAGE sql AS $$
    SELECT * FROM jasamedis WHERE trim(noreg) = trim($1) AND trim(app) = trim($2) AND verifikasi ORDER BY kddokter, kdlayan $$;
