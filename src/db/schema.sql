-- The database of the plug-in in its plainest working form (SQLite): the tables and columns that the
-- plug-in's SQL and the host stand-in's SQL use. Ids are INT and flags BIT, so that they read back as
-- Int32 and Boolean; dates are the text they were written as. FLNUTZ_ID is text: the panel
-- chooses usages by their id as text, which Mono's combo box matches only to a text value.
create table QRR_RAUM (RKV_ID text primary key, NUTZUNG text, NETTOFLAECHE real, MIETFLAECHE real, BAUTEIL text);
create table T_FLNORM (FLNORM_ID INT primary key, FLNORM_TEXT text, DEFAULTNORM BIT);
create table T_FLNUTZKAT (FLNUTZKAT_ID text primary key, FLNUTZKAT_TEXT text, FLNUTZKAT_NORM INT, FLNUTZKAT_PARENT text);
create table T_FLNUTZ (FLNUTZ_ID text primary key, FLNUTZ_TEXT text, FLNUTZ_KAT text, FLNORM_ID INT, FLNORM_OG text, FLNORM_UG text);
create table T_FM_VERSION (ID INT primary key, NAME text, BEZEICHNUNG text, BER_ID INT, RKV_ID text, BESTAND BIT);
create table T_FM_VERSION_RELATION (SRC_VERS_ID INT, DEST_VERS_ID INT);
create table T_FM_BELEGFLAECHE (RKV_ID text, BER_ID INT, BELEG_ID INT, VERSIONID INT, CHUID INT, CHDAT text);
create table T_FM_FLMAN_ZUSATZ (RKV_ID text, VersionID INT, VERMIETET text, VERMIETET_KOMMENTAR text, BTTEXT text, CHUID text, CHDAT text);
create table T_FM_FLMAN_REFDATA (OBJEKTTYP text);
create table T_REPORT_SPALTEN (DATASET text, SPALTE text, ANZEIGENAME text);
