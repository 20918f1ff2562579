-- T-SQL compatibility for PostgreSQL 15: the objects that let the plug-in's SQL Server dialect run as written (run as superuser in the target database).
--
-- The database itself is created with C collation and day-first DateStyle (not settable here):
--   create database garlaren template template0 lc_collate 'C' lc_ctype 'C';
--   alter database garlaren set datestyle = 'ISO, DMY';

-- isnull(a, b): coalesce. One general form, one for a bit column with an integer default
-- (boolean and integer share no common type), one for text (so isnull('', 'x') is not ambiguous).
create function isnull(anycompatible, anycompatible) returns anycompatible
    language sql immutable as 'select coalesce($1, $2)';
create function isnull(boolean, integer) returns boolean
    language sql immutable as 'select coalesce($1, $2 <> 0)';
create function isnull(text, text) returns text
    language sql immutable as 'select coalesce($1, $2)';

-- len(x): length of the text form, trailing blanks ignored as in T-SQL.
create function len(anyelement) returns integer
    language sql stable as 'select length(rtrim($1::text))';
create function len(text) returns integer
    language sql immutable as 'select length(rtrim($1))';

-- space(n): n blanks; a negative n gives NULL as in T-SQL.
create function space(integer) returns text
    language sql immutable as 'select case when $1 >= 0 then repeat('' '', $1) end';

-- charindex(needle, haystack): 1-based position, 0 when absent.
create function charindex(text, text) returns integer
    language sql immutable as 'select strpos($2, $1)';

-- getdate(): the local date and time, without time zone.
create function getdate() returns timestamp without time zone
    language sql stable as 'select localtimestamp';

-- String concatenation with +; NULL-propagating like T-SQL (textcat is strict).
create operator + (leftarg = text, rightarg = text, function = textcat);

-- nvarchar as a type name in casts.
create domain nvarchar as varchar;

-- dbo.ResolvePNRs(list, sep): the PNRs of a list split on sep, ',' and ';', trimmed,
-- empties dropped, each followed by ';' (e.g. ' 0123456, 7654321;' -> '0123456;7654321;').
create schema dbo;
create function dbo.resolvepnrs(text, text) returns text
    language sql immutable as $$
    select case when $1 is null then null else
        coalesce((select string_agg(p || ';', '' order by n)
                  from (select trim(x) as p, n
                        from regexp_split_to_table(replace(replace($1, coalesce($2, ';'), ';'), ',', ';'), ';')
                             with ordinality as t(x, n)) s
                  where p <> ''), '') end
$$;

-- Comparisons T-SQL makes by implicit conversion: integer with text (text converted to
-- integer) and bit with integer (bit taken as 0/1).
create function tsql_int_eq_text(integer, text) returns boolean
    language sql immutable as 'select $1 = $2::integer';
create function tsql_text_eq_int(text, integer) returns boolean
    language sql immutable as 'select $1::integer = $2';
create function tsql_bool_eq_int(boolean, integer) returns boolean
    language sql immutable as 'select $1::integer = $2';
create function tsql_int_eq_bool(integer, boolean) returns boolean
    language sql immutable as 'select $1 = $2::integer';
create operator = (leftarg = integer, rightarg = text, function = tsql_int_eq_text);
create operator = (leftarg = text, rightarg = integer, function = tsql_text_eq_int);
create operator = (leftarg = boolean, rightarg = integer, function = tsql_bool_eq_int);
create operator = (leftarg = integer, rightarg = boolean, function = tsql_int_eq_bool);

-- An integer may be assigned to a bit (boolean) column: set flag = 1.
update pg_cast set castcontext = 'a'
 where castsource = 'integer'::regtype and casttarget = 'boolean'::regtype;
