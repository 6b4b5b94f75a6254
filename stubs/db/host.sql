-- Stand-in for the host's SQL Server database: SQL Server's functions and string operator that the plug-in's
-- SQL uses, and the host's tables that it reads.
create or replace function charindex(expression text, search text, start integer) returns integer
    language sql immutable as $$
    select case strpos(substr(search, greatest(start, 1)), expression)
           when 0 then 0 else strpos(substr(search, greatest(start, 1)), expression) + greatest(start, 1) - 1 end $$;
create or replace function isnull(value text, replacement text) returns text
    language sql immutable as $$ select coalesce(value, replacement) $$;
create or replace function len(value text) returns integer
    language sql immutable as $$ select length(rtrim(value)) $$;
do $$ begin
    if not exists (select 1 from pg_operator where oprname = '+' and oprleft = 'text'::regtype and oprright = 'text'::regtype) then
        create operator + (leftarg = text, rightarg = text, function = textcat);
    end if;
end $$;

create table if not exists T_ITEMS_POINT (rkv_id varchar(50) not null, gewerk_id integer, end_date timestamp, attributes text);
create table if not exists QRR_RAUM (rkv_id varchar(50) primary key, nutzung varchar(100), tuersnr varchar(20), raumbuchnummer varchar(20));
create table if not exists T_FM_VERSION (id integer primary key, rkv_id varchar(50), ber_id integer);
create table if not exists T_telvz_vwMitarbeiterErw (id varchar(20) primary key, vorname varchar(100), nachname varchar(100),
    hauptnrbez varchar(100), klappe varchar(50), zimmer varchar(50), abteilung varchar(100));
create table if not exists T_FMS_Person (pnr varchar(20) primary key, ident varchar(100), perstype integer, ausdat timestamp);
create table if not exists T_LIEGENSCHAFT (liegid varchar(6) primary key, wirtschaftskoerper varchar(100), objekttyp varchar(100));
