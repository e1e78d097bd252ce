-- The database user of the tests and CI (tests/TestBase.vb: zl / zlpass on 127.0.0.1).
--   mariadb -uroot < db/users.sql
CREATE USER IF NOT EXISTS 'zl'@'127.0.0.1' IDENTIFIED VIA mysql_native_password USING PASSWORD('zlpass');
CREATE USER IF NOT EXISTS 'zl'@'localhost' IDENTIFIED VIA mysql_native_password USING PASSWORD('zlpass');
GRANT ALL PRIVILEGES ON direct_selling.* TO 'zl'@'127.0.0.1';
GRANT ALL PRIVILEGES ON direct_selling.* TO 'zl'@'localhost';
-- The code's own sign-in for the MySQL tools: root with YOUR_DB_PASSWORD (backup_data, import_data, import_data_deposit,
-- import_data_master) or PASSWORD_PLACEHOLDER (import_data_kwitansi), over TCP; root keeps its socket sign-in.
ALTER USER 'root'@'localhost' IDENTIFIED VIA unix_socket OR mysql_native_password USING PASSWORD('YOUR_DB_PASSWORD') OR mysql_native_password USING PASSWORD('PASSWORD_PLACEHOLDER');
-- A full restore (restore_data, as the connection's user) recreates the view entry_sales_item with its definer root.
GRANT SET USER ON *.* TO 'zl'@'127.0.0.1', 'zl'@'localhost';
