-- Part of the Oracle stand-in: what PostgreSQL needs to answer the program's Oracle SQL unchanged.
CREATE FUNCTION NVL(anycompatible, anycompatible) RETURNS anycompatible
    AS 'SELECT COALESCE($1, $2)' LANGUAGE SQL IMMUTABLE;
CREATE VIEW DUAL AS SELECT 'X'::VARCHAR(1) AS DUMMY;
