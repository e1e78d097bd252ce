-- The database user of the tests and CI (tests/TestBase.vb: zl / zlpass on 127.0.0.1).
--   mariadb -uroot < db/users.sql
CREATE USER IF NOT EXISTS 'zl'@'127.0.0.1' IDENTIFIED VIA mysql_native_password USING PASSWORD('zlpass');
CREATE USER IF NOT EXISTS 'zl'@'localhost' IDENTIFIED VIA mysql_native_password USING PASSWORD('zlpass');
GRANT ALL PRIVILEGES ON direct_selling.* TO 'zl'@'127.0.0.1';
GRANT ALL PRIVILEGES ON direct_selling.* TO 'zl'@'localhost';
