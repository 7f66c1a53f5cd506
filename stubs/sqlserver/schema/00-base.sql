-- Base of the database behind the SQL Server stand-in: helpers its T-SQL rewrite rules rely on, and setvar.

-- T-SQL joins strings with +
CREATE FUNCTION tsql_concat(a text, b text) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT a || b';
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = tsql_concat);

-- T-SQL's datetime type, for CAST(… AS datetime)
CREATE DOMAIN datetime AS timestamp;

-- CONVERT(VARCHAR, date, style) for the styles the project's SQL uses: 112 yyyymmdd, 106 dd mon yyyy
CREATE FUNCTION tsql_convert_varchar(v timestamp, style integer = NULL) RETURNS text LANGUAGE sql IMMUTABLE AS
$$ SELECT CASE style WHEN 112 THEN to_char(v, 'YYYYMMDD') WHEN 106 THEN to_char(v, 'DD Mon YYYY') ELSE to_char(v, 'Mon DD YYYY HH12:MIAM') END $$;

-- Settings per application (SettingParameter); app and kode compare without regard to case, as on SQL Server
CREATE COLLATION ci (provider = icu, locale = 'und-u-ks-level2', deterministic = false);
CREATE TABLE setvar (
    app varchar(50) COLLATE ci NOT NULL,
    kode varchar(50) COLLATE ci NOT NULL,
    nama varchar(100),
    nilai varchar(500),
    ket varchar(500),
    nourut numeric(10, 2),
    visible boolean,
    PRIMARY KEY (app, kode)
);
