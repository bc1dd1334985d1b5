-- Stand-in part of the SQL Server dialect support: the T-SQL functions and the string + operator
-- that the plug-in's SQL uses, taught to PostgreSQL. Loaded once into the database, before db/schema.sql.
CREATE SCHEMA IF NOT EXISTS dbo;
CREATE SCHEMA IF NOT EXISTS rkv;
CREATE SCHEMA IF NOT EXISTS torterio_dox;

CREATE OR REPLACE FUNCTION public.len(text) RETURNS integer
    LANGUAGE sql IMMUTABLE AS 'SELECT length(rtrim($1))';
CREATE OR REPLACE FUNCTION public.isnull(anyelement, anyelement) RETURNS anyelement
    LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';
CREATE OR REPLACE FUNCTION public.getdate() RETURNS timestamp
    LANGUAGE sql STABLE AS 'SELECT localtimestamp';
CREATE OR REPLACE FUNCTION public.charindex(text, text) RETURNS integer
    LANGUAGE sql IMMUTABLE AS 'SELECT strpos($2, $1)';
DO $$ BEGIN
    CREATE OPERATOR public.+ (leftarg = text, rightarg = text, function = textcat);
EXCEPTION WHEN duplicate_function THEN NULL;
END $$;
-- T-SQL LIKE compares case-insensitively and knows no escape character: a backslash in the pattern is
-- itself. The data source's rewrite turns LIKE into this operator.
CREATE OR REPLACE FUNCTION public.tsql_like(text, text) RETURNS boolean
    LANGUAGE sql IMMUTABLE AS 'SELECT $1 ILIKE $2 ESCAPE ''''';
DO $$ BEGIN
    CREATE OPERATOR public.~~~ (leftarg = text, rightarg = text, function = public.tsql_like);
EXCEPTION WHEN duplicate_function THEN NULL;
END $$;
