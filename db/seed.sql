-- Rows a fresh install needs before anyone can sign in; no screen of this program creates them.
-- Load after schema.sql:  mariadb -uroot < db/seed.sql
--
-- Sign-ins:
--   admin  / admin   group ADMINISTRATOR (every menu button), branch ADM (head office: all branches)
--   cabang / cabang  group CABANG (no Data bar, no Keygen), branch JKT (Cabang Jakarta)
USE direct_selling;

-- The one settings row. login: the picture of the sign-in form (a 1x1 white BMP).
-- check_update "day1|day2|base URL|status" and early_lock_collection "day1|day2|Current Month|status":
-- empty closes the main menu at start; status "Not Active" skips the check. An empty ftp_address
-- ("url|user|password") skips the upload after a backup. deposit_check 0: no key needed to close
-- a bank deposit with a margin.
INSERT INTO master_login (kode_perusahaan, deposit_check, check_update, early_lock_collection, ftp_address, login)
VALUES ('ZalneLia', '0', '1|31|http://127.0.0.1|Not Active', '1|31|Current Month|Not Active', '',
        0x424D3A0000000000000036000000280000000100000001000000010018000000000004000000130B0000130B00000000000000000000FFFFFF00);

-- Caption and running text of the main menu (its timer needs a non-empty text).
INSERT INTO setting_tampilan (tulisan_header, tulisan_jalan) VALUES ('ZalneLia', 'Selamat datang di ZalneLia');

-- The company and the receipt text: their screens (Office > Company, Setting > Content Of Kwitansi) only edit the one row.
INSERT INTO master_perusahaan (nama_perusahaan, alamat, pimpinan) VALUES ('ZalneLia', '', '');
INSERT INTO isi_kwitansi (judul_kwitansi) VALUES ('KWITANSI');

INSERT INTO master_cabang (kode_cabang, nama_cabang) VALUES ('PST', 'Kantor Pusat'), ('JKT', 'Cabang Jakarta');

-- Groups: every permission column "1|1|1|1|1" (the column default is "0|0|0|0|0").
INSERT INTO master_group (group_name) VALUES ('ADMINISTRATOR'), ('CABANG');
SET SESSION group_concat_max_len = 65535;
SELECT CONCAT('UPDATE master_group SET ', GROUP_CONCAT(CONCAT('`', column_name, '` = ''1|1|1|1|1''')))
  INTO @q FROM information_schema.columns
  WHERE table_schema = 'direct_selling' AND table_name = 'master_group' AND column_name <> 'group_name';
PREPARE q FROM @q;
EXECUTE q;
DEALLOCATE PREPARE q;
-- CABANG does not see the Data bar of the first tab (Province, Kabupaten, Kecamatan, Desa, Branch)
-- nor Tools > Keygen.
UPDATE master_group SET provinsi = '0|0|0|0|0', kabupaten = '0|0|0|0|0', kecamatan = '0|0|0|0|0',
  desa = '0|0|0|0|0', master_cabang = '0|0|0|0|0', tools_keygen = '0|0|0|0|0'
WHERE group_name = 'CABANG';

INSERT INTO master_karyawan (username, password1, group1, branch) VALUES
  ('admin', PASSWORD('admin'), 'ADMINISTRATOR', 'ADM'),
  ('cabang', PASSWORD('cabang'), 'CABANG', 'JKT');
