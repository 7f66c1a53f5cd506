-- Base of the database behind the SQL Server stand-in: helpers its T-SQL rewrite rules rely on, and setvar.

-- T-SQL joins strings with +
CREATE FUNCTION tsql_concat(a text, b text) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT a || b';
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = tsql_concat);

-- Settings per application (SettingParameter)
CREATE TABLE setvar (
    app varchar(50) NOT NULL,
    kode varchar(50) NOT NULL,
    nama varchar(100),
    nilai varchar(500),
    ket varchar(500),
    nourut numeric(10, 2),
    visible boolean,
    PRIMARY KEY (app, kode)
);
