-- Teaches PostgreSQL the bits of Microsoft SQL Server's T-SQL that the program's own SQL uses
-- (it reaches PostgreSQL through the SQL Server stand-in in stubs/SqlServer).

-- getdate(): the current local date and time
CREATE FUNCTION getdate() RETURNS timestamp LANGUAGE sql STABLE AS 'SELECT localtimestamp';

-- string + string (name+vorname+ort); NULL when a part is NULL, as in SQL Server
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);

-- bit columns (boolean here) compared with 1 and 0: aktiv=1, mahnstop<>0, 1=aktiv
CREATE FUNCTION bool_eq_int(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE
	AS 'SELECT $1 = ($2 <> 0)';
CREATE FUNCTION int_eq_bool(integer, boolean) RETURNS boolean LANGUAGE sql IMMUTABLE
	AS 'SELECT ($1 <> 0) = $2';
CREATE FUNCTION bool_ne_int(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE
	AS 'SELECT $1 <> ($2 <> 0)';
CREATE FUNCTION int_ne_bool(integer, boolean) RETURNS boolean LANGUAGE sql IMMUTABLE
	AS 'SELECT ($1 <> 0) <> $2';
CREATE OPERATOR = (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = bool_eq_int,
	COMMUTATOR = =, NEGATOR = <>);
CREATE OPERATOR = (LEFTARG = integer, RIGHTARG = boolean, FUNCTION = int_eq_bool,
	COMMUTATOR = =, NEGATOR = <>);
CREATE OPERATOR <> (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = bool_ne_int,
	COMMUTATOR = <>, NEGATOR = =);
CREATE OPERATOR <> (LEFTARG = integer, RIGHTARG = boolean, FUNCTION = int_ne_bool,
	COMMUTATOR = <>, NEGATOR = =);

-- 1 and 0 assigned to bit columns: set mahnstop=1, insert ... values (..., 0)
UPDATE pg_cast SET castcontext = 'a'
	WHERE castsource = 'integer'::regtype AND casttarget = 'boolean'::regtype;
