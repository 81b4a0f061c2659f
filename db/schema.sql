-- The plug-in's tables and stored procedures. The procedures are PostgreSQL functions in schema
-- dbo with the names and parameter names that the plug-in calls; the SQL Server stand-in
-- (stubs/SqlServer) runs each call as SELECT * FROM the function.
CREATE SCHEMA dbo;

CREATE TABLE dbo.applikationsdaten (coldgui text, coldsystem text, colduser text, coldpassword text);
CREATE TABLE dbo.partner (partnernr integer PRIMARY KEY, partner_kurzname text);
-- parent_id: the node above, NULL at the top of a partner's tree
CREATE TABLE dbo.struktur (id integer PRIMARY KEY, partnernr integer, parent_id integer, bezeichnung text);
-- coldfolder: the archive folder of an archived document; datei: an Office file's bytes
CREATE TABLE dbo.dokument (dokumentid integer PRIMARY KEY, partnernr integer, struktur_id integer,
    dokumentname text, dokumenttyp text, coldfolder text, datei bytea);
-- a document's archive ids, nr 0 to 2; the id "Office" marks a file stored in dokument.datei
CREATE TABLE dbo.colddokument (dokumentid integer, nr integer, colddokumentid text);
CREATE TABLE dbo.journal (dokumentid text, aktion text, mitarbeiternr integer, partnernr integer,
    partner_kurzname text, dokumenttyp text, zeitpunkt timestamp DEFAULT now());

CREATE FUNCTION dbo.sp_get_applikationsdaten() RETURNS SETOF dbo.applikationsdaten LANGUAGE sql
    AS 'SELECT * FROM dbo.applikationsdaten';

-- sort 0: by partner number, 1: by name
CREATE FUNCTION dbo.sp_get_partnerlist(sort integer) RETURNS SETOF dbo.partner LANGUAGE sql
    AS 'SELECT * FROM dbo.partner ORDER BY CASE WHEN $1 = 1 THEN partner_kurzname END, partnernr';

CREATE FUNCTION dbo.sp_get_struktur(partnernr integer) RETURNS SETOF dbo.struktur LANGUAGE sql
    AS 'SELECT * FROM dbo.struktur WHERE partnernr = $1 ORDER BY id';

CREATE FUNCTION dbo.sp_get_dokumente(partnernr integer, struktur_id integer)
    RETURNS TABLE ("Dokumentid" integer, "Dokumentname" text, "Partnernr" integer,
        "Partner_Kurzname" text, "Dokumenttyp" text) LANGUAGE sql
    AS 'SELECT d.dokumentid, d.dokumentname, d.partnernr, p.partner_kurzname, d.dokumenttyp
        FROM dbo.dokument d JOIN dbo.partner p ON p.partnernr = d.partnernr
        WHERE d.partnernr = $1 AND d.struktur_id = $2 ORDER BY d.dokumentid';

CREATE FUNCTION dbo.sp_get_colddokumentid(dokumentid text, index integer) RETURNS text LANGUAGE sql
    AS 'SELECT colddokumentid FROM dbo.colddokument WHERE dokumentid::text = $1 AND nr = $2';

-- no row where the document has no archive folder
CREATE FUNCTION dbo.sp_get_coldfolder_by_documentid(dokumentid text)
    RETURNS TABLE (coldfolder text, colddokumentid text) LANGUAGE sql
    AS 'SELECT d.coldfolder, c.colddokumentid FROM dbo.dokument d
        LEFT JOIN dbo.colddokument c ON c.dokumentid = d.dokumentid AND c.nr = 0
        WHERE d.dokumentid::text = $1 AND d.coldfolder IS NOT NULL';

CREATE FUNCTION dbo.sp_get_dokument_datei(dokumentid text) RETURNS bytea LANGUAGE sql
    AS 'SELECT datei FROM dbo.dokument WHERE dokumentid::text = $1';

CREATE FUNCTION dbo.sp_insert_journal(dokumentid text, aktion text, mitarbeiternr integer,
    partnernr integer, partner_kurzname text, dokumenttyp text) RETURNS void LANGUAGE sql
    AS 'INSERT INTO dbo.journal VALUES ($1, $2, $3, $4, $5, $6)';
