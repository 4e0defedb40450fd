-- ==========================================================================================
--   Stand-in for Microsoft SQL Server: the built-in functions, operators and collations of
--   SQL Server that the program's T-SQL uses, made in PostgreSQL (the rest of the dialect is
--   rewritten by TSqlRewriter.vb). db/setup.sh loads this file into the database; it can be
--   loaded again at any time.
-- ==========================================================================================

-- ISNULL(a, b): a, or b when a is NULL
CREATE OR REPLACE FUNCTION isnull(anycompatible, anycompatible) RETURNS anycompatible
    LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';

-- ISNULL(number, '') is the number's type on SQL Server: '' converts to 0
CREATE OR REPLACE FUNCTION isnull(integer, text) RETURNS integer
    LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, coalesce(nullif(trim($2), ''''), ''0'')::integer)';
CREATE OR REPLACE FUNCTION isnull(numeric, text) RETURNS numeric
    LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, coalesce(nullif(trim($2), ''''), ''0'')::numeric)';
-- (and text beside them, so that ISNULL('x', '') still finds one function)
CREATE OR REPLACE FUNCTION isnull(text, text) RETURNS text
    LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';

-- RTRIM(number): SQL Server converts the number to text, which the statements use again as a
-- number (RTRIM(n) <> 0, ISNULL(RTRIM(n), 0)); the number itself stands for that text here
CREATE OR REPLACE FUNCTION rtrim(numeric) RETURNS numeric
    LANGUAGE sql IMMUTABLE AS 'SELECT $1';

-- string + string (NULL + 'x' is NULL, as with CONCAT_NULL_YIELDS_NULL ON)
DO $$
BEGIN
    IF NOT EXISTS (SELECT 1 FROM pg_operator
                   WHERE oprname = '+' AND oprleft = 'text'::regtype AND oprright = 'text'::regtype) THEN
        CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);
    END IF;
END
$$;

-- text = int: SQL Server converts the text to the number (TOKSK_BNR_KBN = 1 on a varchar column)
CREATE OR REPLACE FUNCTION text_eq_int(text, integer) RETURNS boolean
    LANGUAGE sql IMMUTABLE AS 'SELECT $1::numeric = $2';
DO $$
BEGIN
    IF NOT EXISTS (SELECT 1 FROM pg_operator
                   WHERE oprname = '=' AND oprleft = 'text'::regtype AND oprright = 'integer'::regtype) THEN
        CREATE OPERATOR = (LEFTARG = text, RIGHTARG = integer, FUNCTION = text_eq_int);
    END IF;
END
$$;

-- GETDATE(): the server's local date and time
CREATE OR REPLACE FUNCTION getdate() RETURNS timestamp
    LANGUAGE sql STABLE AS 'SELECT localtimestamp(3)';

-- SPACE(n): n blanks
CREATE OR REPLACE FUNCTION space(integer) RETURNS text
    LANGUAGE sql IMMUTABLE AS 'SELECT repeat('' '', $1)';

-- ROUND(x, n, f): f = 0 rounds, any other f truncates
CREATE OR REPLACE FUNCTION round(numeric, integer, integer) RETURNS numeric
    LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $3 = 0 THEN round($1, $2) ELSE trunc($1, $2) END';

-- POWER(int, int) is an int on SQL Server (exact, no floating point)
CREATE OR REPLACE FUNCTION power(integer, integer) RETURNS numeric
    LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $2 >= 0 THEN trunc(power($1::numeric, $2::numeric)) ELSE 0 END';

-- COLLATE Japanese_CI_AS_KS / Japanese_CI_AI (the statements compare LOWER() values)
CREATE COLLATION IF NOT EXISTS japanese_ci_as_ks (provider = icu, locale = 'ja-JP');
CREATE COLLATION IF NOT EXISTS japanese_ci_ai (provider = icu, locale = 'ja-JP');

-- ISNULL(int/numeric, '') : SQL Server converts the replacement to the first argument's type ('' is 0);
-- ISNULL('a', 'b') keeps resolving to text beside these
CREATE OR REPLACE FUNCTION isnull(integer, text) RETURNS integer
    LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, coalesce(nullif(trim($2), ''''), ''0'')::integer)';
CREATE OR REPLACE FUNCTION isnull(numeric, text) RETURNS numeric
    LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, coalesce(nullif(trim($2), ''''), ''0'')::numeric)';
CREATE OR REPLACE FUNCTION isnull(text, text) RETURNS text
    LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';

-- varchar <> int (B.DENKU_CD <> 091): SQL Server compares the string converted to int
CREATE OR REPLACE FUNCTION tsql_ne_text_int(text, integer) RETURNS boolean
    LANGUAGE sql IMMUTABLE AS 'SELECT $1::integer <> $2';
DO $$
BEGIN
    IF NOT EXISTS (SELECT 1 FROM pg_operator
                   WHERE oprname = '<>' AND oprleft = 'text'::regtype AND oprright = 'integer'::regtype) THEN
        CREATE OPERATOR <> (LEFTARG = text, RIGHTARG = integer, FUNCTION = tsql_ne_text_int);
    END IF;
END
$$;
