-- Core: m_configuration, the name/value settings the program reads (SELECT value ... WHERE name = ...)
-- and writes back (UPDATE ... SET value = ..., date_upd = ... for refreshed tokens).
CREATE TABLE m_configuration (
  name     VARCHAR(100) NOT NULL PRIMARY KEY,
  value    TEXT NULL,
  date_upd DATETIME NULL
);
