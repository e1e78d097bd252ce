-- ZalneLia database direct_selling: every table and column the SQL in src/ reads and writes.
-- Plain SQL for MariaDB 10.11 (MySQL 5 dialect). Load into a fresh server, then seed.sql and users.sql:
--   mariadb -uroot < db/schema.sql
-- The code was written for a non-strict MySQL 5 server: start the server with db/server.cnf.
--
-- - Every column but the images (LONGBLOB) is NOT NULL with a default ('' / 0 / a date): the code reads
--   values with MySqlDataReader.GetString, which throws on NULL (and on a zero date), and many INSERTs
--   name only some columns. Dates default to '9998-12-31', the code's own "no date" (shown as 00/00/0000);
--   billing_detail.collection_date to '0000-00-00', which the collection SQL tests for ("not yet paid").
-- - Amounts are DOUBLE: they are whole rupiah and the code compares GetString(...) with "0".
-- - nomor: a document number (text) where the code writes it; where the code never writes it
--   and reads it back as the row id, an AUTO_INCREMENT key (not unique in entry_post_verification_order,
--   whose rows from other branches are imported with SELECT *).
-- - master_group: one row per user group (master_karyawan.group1), one column per menu button holding
--   "add|edit|delete|print|x" flags; "0|0|0|0|0" hides the button (Menu_Utama_Load).
-- - Month columns named bulan_* hold English month names ("January"), as the scheme screens write them.

CREATE DATABASE IF NOT EXISTS direct_selling CHARACTER SET utf8mb4;
USE direct_selling;

CREATE TABLE area (
  area_code varchar(50) NOT NULL DEFAULT '',
  kode_desa varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_kecamatan varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  price_list double NOT NULL DEFAULT 0,
  PRIMARY KEY (nomor)
);
CREATE TABLE basecamp (
  basecamp_code varchar(50) NOT NULL DEFAULT '',
  basecamp_name varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE billing (
  nomor_sales_order varchar(50) NOT NULL DEFAULT '',
  no_order varchar(50) NOT NULL DEFAULT '',
  deliveryman_code varchar(50) NOT NULL DEFAULT '',
  helper_code varchar(50) NOT NULL DEFAULT '',
  warehouse_code varchar(50) NOT NULL DEFAULT '',
  deli_date date NOT NULL DEFAULT '9998-12-31',
  due_date date NOT NULL DEFAULT '9998-12-31',
  truck_number varchar(50) NOT NULL DEFAULT '',
  no_spb varchar(50) NOT NULL DEFAULT '',
  no_ro varchar(50) NOT NULL DEFAULT '',
  no_rpf varchar(50) NOT NULL DEFAULT '',
  status_billing varchar(10) NOT NULL DEFAULT '',
  note varchar(255) NOT NULL DEFAULT '',
  invoice_number varchar(50) NOT NULL DEFAULT '',
  dp_receipt varchar(100) NOT NULL DEFAULT '',
  diskon double NOT NULL DEFAULT 0,
  total double NOT NULL DEFAULT 0,
  total_installment double NOT NULL DEFAULT 0,
  customer_code varchar(50) NOT NULL DEFAULT '',
  dp double NOT NULL DEFAULT 0,
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_kecamatan varchar(50) NOT NULL DEFAULT '',
  kode_desa varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE billing_detail (
  nomor_sales_order varchar(50) NOT NULL DEFAULT '',
  no_order varchar(50) NOT NULL DEFAULT '',
  invoice_number varchar(50) NOT NULL DEFAULT '',
  kuitansi_number varchar(50) NOT NULL DEFAULT '',
  due_date date NOT NULL DEFAULT '9998-12-31',
  installment int NOT NULL DEFAULT 0,
  debet double NOT NULL DEFAULT 0,
  kredit double NOT NULL DEFAULT 0,
  balance double NOT NULL DEFAULT 0,
  pay double NOT NULL DEFAULT 0,
  note varchar(255) NOT NULL DEFAULT '',
  lhi_no varchar(50) NOT NULL DEFAULT '',
  lhi_date date NOT NULL DEFAULT '9998-12-31',
  cetak_kwitansi varchar(100) NOT NULL DEFAULT '',
  terbilang varchar(255) NOT NULL DEFAULT '',
  installment_text varchar(100) NOT NULL DEFAULT '',
  spv_code varchar(50) NOT NULL DEFAULT '',
  coordinator_code varchar(50) NOT NULL DEFAULT '',
  verificator_code varchar(50) NOT NULL DEFAULT '',
  collector_code varchar(50) NOT NULL DEFAULT '',
  asm_code varchar(50) NOT NULL DEFAULT '',
  tm_code varchar(50) NOT NULL DEFAULT '',
  db_code varchar(50) NOT NULL DEFAULT '',
  twoinone_code varchar(50) NOT NULL DEFAULT '',
  pd_code varchar(50) NOT NULL DEFAULT '',
  canvas_code varchar(50) NOT NULL DEFAULT '',
  customer_code varchar(50) NOT NULL DEFAULT '',
  bank_date date NOT NULL DEFAULT '9998-12-31',
  bank_number varchar(50) NOT NULL DEFAULT '',
  cn_pay double NOT NULL DEFAULT 0,
  collection_date date NOT NULL DEFAULT '0000-00-00',
  no_urut_kwitansi int NOT NULL DEFAULT 0,
  tanggal_approve datetime NOT NULL DEFAULT '9998-12-31 00:00:00'
);
CREATE TABLE billing_pra (
  nomor_sales_order varchar(50) NOT NULL DEFAULT '',
  no_order varchar(50) NOT NULL DEFAULT '',
  deliveryman_code varchar(50) NOT NULL DEFAULT '',
  helper_code varchar(50) NOT NULL DEFAULT '',
  warehouse_code varchar(50) NOT NULL DEFAULT '',
  deli_date date NOT NULL DEFAULT '9998-12-31',
  due_date date NOT NULL DEFAULT '9998-12-31',
  truck_number varchar(50) NOT NULL DEFAULT '',
  no_spb varchar(50) NOT NULL DEFAULT '',
  no_ro varchar(50) NOT NULL DEFAULT '',
  no_rpf varchar(50) NOT NULL DEFAULT '',
  status_billing varchar(10) NOT NULL DEFAULT '',
  note varchar(255) NOT NULL DEFAULT '',
  invoice_number varchar(50) NOT NULL DEFAULT '',
  dp_receipt varchar(100) NOT NULL DEFAULT '',
  diskon double NOT NULL DEFAULT 0,
  total double NOT NULL DEFAULT 0,
  total_installment double NOT NULL DEFAULT 0,
  customer_code varchar(50) NOT NULL DEFAULT '',
  veri_date date NOT NULL DEFAULT '9998-12-31',
  sp_date date NOT NULL DEFAULT '9998-12-31',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_kecamatan varchar(50) NOT NULL DEFAULT '',
  kode_desa varchar(50) NOT NULL DEFAULT '',
  spv_code varchar(50) NOT NULL DEFAULT '',
  coordinator_code varchar(50) NOT NULL DEFAULT '',
  verificator_code varchar(50) NOT NULL DEFAULT '',
  collector_code varchar(50) NOT NULL DEFAULT '',
  asm_code varchar(50) NOT NULL DEFAULT '',
  tm_code varchar(50) NOT NULL DEFAULT '',
  db_code varchar(50) NOT NULL DEFAULT '',
  twoinone_code varchar(50) NOT NULL DEFAULT '',
  pd_code varchar(50) NOT NULL DEFAULT '',
  canvas_code varchar(50) NOT NULL DEFAULT '',
  dp double NOT NULL DEFAULT 0
);
CREATE TABLE collection_target_key (
  month varchar(100) NOT NULL DEFAULT '',
  year int NOT NULL DEFAULT 0,
  collector_code varchar(50) NOT NULL DEFAULT '',
  collector_name varchar(100) NOT NULL DEFAULT '',
  invoice_number varchar(50) NOT NULL DEFAULT '',
  total double NOT NULL DEFAULT 0,
  category varchar(100) NOT NULL DEFAULT '',
  jml_kwt varchar(100) NOT NULL DEFAULT '',
  jml_acc varchar(100) NOT NULL DEFAULT '',
  cabang varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE counter (
  invoice int NOT NULL DEFAULT 0,
  kuitansi int NOT NULL DEFAULT 0
);
CREATE TABLE customer (
  customer_code varchar(50) NOT NULL DEFAULT '',
  customer_name_mr varchar(100) NOT NULL DEFAULT '',
  customer_name_mrs varchar(100) NOT NULL DEFAULT '',
  tempat_lahir varchar(100) NOT NULL DEFAULT '',
  tgl_lahir date NOT NULL DEFAULT '9998-12-31',
  nik varchar(100) NOT NULL DEFAULT '',
  address1 varchar(255) NOT NULL DEFAULT '',
  address2 varchar(255) NOT NULL DEFAULT '',
  post_code varchar(50) NOT NULL DEFAULT '',
  location_code varchar(50) NOT NULL DEFAULT '',
  phone varchar(100) NOT NULL DEFAULT '',
  npwp varchar(100) NOT NULL DEFAULT '',
  pkp varchar(100) NOT NULL DEFAULT '',
  class varchar(100) NOT NULL DEFAULT '',
  registration_date date NOT NULL DEFAULT '9998-12-31',
  last_sales_date date NOT NULL DEFAULT '9998-12-31',
  last_payment_date date NOT NULL DEFAULT '9998-12-31',
  location_text varchar(255) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_kecamatan varchar(50) NOT NULL DEFAULT '',
  kode_desa varchar(50) NOT NULL DEFAULT '',
  email varchar(100) NOT NULL DEFAULT '',
  facebook varchar(100) NOT NULL DEFAULT '',
  cabang varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE customer_sub (
  consumen_code varchar(50) NOT NULL DEFAULT '',
  consumen_name_mr varchar(100) NOT NULL DEFAULT '',
  consumen_name_mrs varchar(100) NOT NULL DEFAULT '',
  address1 varchar(255) NOT NULL DEFAULT '',
  address2 varchar(255) NOT NULL DEFAULT '',
  post_code varchar(50) NOT NULL DEFAULT '',
  location_code varchar(50) NOT NULL DEFAULT '',
  phone varchar(100) NOT NULL DEFAULT '',
  npwp varchar(100) NOT NULL DEFAULT '',
  coordinator_code varchar(50) NOT NULL DEFAULT '',
  invoice_number varchar(50) NOT NULL DEFAULT '',
  product_code varchar(50) NOT NULL DEFAULT '',
  product_name varchar(100) NOT NULL DEFAULT '',
  quantity int NOT NULL DEFAULT 0,
  cabang varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE cut_off_date_collector (
  end_of_week1 date NOT NULL DEFAULT '9998-12-31',
  end_of_week2 date NOT NULL DEFAULT '9998-12-31',
  end_of_week3 date NOT NULL DEFAULT '9998-12-31',
  end_of_week4 date NOT NULL DEFAULT '9998-12-31',
  end_of_week5 date NOT NULL DEFAULT '9998-12-31',
  ending_date date NOT NULL DEFAULT '9998-12-31',
  month varchar(100) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  starting_date date NOT NULL DEFAULT '9998-12-31',
  year int NOT NULL DEFAULT 0,
  PRIMARY KEY (nomor)
);
CREATE TABLE cut_off_date_sales (
  end_of_week1 date NOT NULL DEFAULT '9998-12-31',
  end_of_week2 date NOT NULL DEFAULT '9998-12-31',
  end_of_week3 date NOT NULL DEFAULT '9998-12-31',
  end_of_week4 date NOT NULL DEFAULT '9998-12-31',
  end_of_week5 date NOT NULL DEFAULT '9998-12-31',
  ending_date date NOT NULL DEFAULT '9998-12-31',
  month varchar(100) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  starting_date date NOT NULL DEFAULT '9998-12-31',
  year int NOT NULL DEFAULT 0,
  PRIMARY KEY (nomor)
);
CREATE TABLE deliveryman (
  deliveryman_code varchar(50) NOT NULL DEFAULT '',
  deliveryman_name varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE entry_actual_of_sales (
  nomor_sales_order varchar(50) NOT NULL DEFAULT '',
  no_order varchar(50) NOT NULL DEFAULT '',
  deliveryman_code varchar(50) NOT NULL DEFAULT '',
  helper_code varchar(50) NOT NULL DEFAULT '',
  warehouse_code varchar(50) NOT NULL DEFAULT '',
  deli_date date NOT NULL DEFAULT '9998-12-31',
  due_date date NOT NULL DEFAULT '9998-12-31',
  truck_number varchar(50) NOT NULL DEFAULT '',
  no_spb varchar(50) NOT NULL DEFAULT '',
  no_ro varchar(50) NOT NULL DEFAULT '',
  status_actual_of_sales varchar(10) NOT NULL DEFAULT '',
  note varchar(255) NOT NULL DEFAULT '',
  diskon double NOT NULL DEFAULT 0,
  total double NOT NULL DEFAULT 0,
  customer_code varchar(50) NOT NULL DEFAULT '',
  veri_date date NOT NULL DEFAULT '9998-12-31',
  sp_date date NOT NULL DEFAULT '9998-12-31',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_kecamatan varchar(50) NOT NULL DEFAULT '',
  kode_desa varchar(50) NOT NULL DEFAULT '',
  spv_code varchar(50) NOT NULL DEFAULT '',
  coordinator_code varchar(50) NOT NULL DEFAULT '',
  verificator_code varchar(50) NOT NULL DEFAULT '',
  collector_code varchar(50) NOT NULL DEFAULT '',
  asm_code varchar(50) NOT NULL DEFAULT '',
  tm_code varchar(50) NOT NULL DEFAULT '',
  db_code varchar(50) NOT NULL DEFAULT '',
  twoinone_code varchar(50) NOT NULL DEFAULT '',
  pd_code varchar(50) NOT NULL DEFAULT '',
  canvas_code varchar(50) NOT NULL DEFAULT '',
  dp double NOT NULL DEFAULT 0,
  no_rpf varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE entry_basecamp_order (
  action_date date NOT NULL DEFAULT '9998-12-31',
  asm_code varchar(50) NOT NULL DEFAULT '',
  canvas_code varchar(50) NOT NULL DEFAULT '',
  db_code varchar(50) NOT NULL DEFAULT '',
  no_order varchar(50) NOT NULL DEFAULT '',
  nomor varchar(50) NOT NULL DEFAULT '',
  order_date date NOT NULL DEFAULT '9998-12-31',
  pd_code varchar(50) NOT NULL DEFAULT '',
  status_basecamp_order varchar(10) NOT NULL DEFAULT '',
  tm_code varchar(50) NOT NULL DEFAULT '',
  twoinone_code varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE entry_collection (
  bank_date date NOT NULL DEFAULT '9998-12-31',
  bank_number varchar(50) NOT NULL DEFAULT '',
  collector_code varchar(50) NOT NULL DEFAULT '',
  coordinator_code varchar(50) NOT NULL DEFAULT '',
  lhi_date date NOT NULL DEFAULT '9998-12-31',
  nomor varchar(50) NOT NULL DEFAULT '',
  nomor_lhi varchar(50) NOT NULL DEFAULT '',
  note varchar(255) NOT NULL DEFAULT '',
  spv_code varchar(50) NOT NULL DEFAULT '',
  status_LHI varchar(10) NOT NULL DEFAULT '',
  verificator_code varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE entry_collection_item (
  customer_code varchar(50) NOT NULL DEFAULT '',
  due_date date NOT NULL DEFAULT '9998-12-31',
  installment int NOT NULL DEFAULT 0,
  invoice_number varchar(50) NOT NULL DEFAULT '',
  kwitansi_number varchar(50) NOT NULL DEFAULT '',
  nomor varchar(50) NOT NULL DEFAULT '',
  nomor_lhi varchar(50) NOT NULL DEFAULT '',
  outstanding double NOT NULL DEFAULT 0,
  pay double NOT NULL DEFAULT 0,
  product_code varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE entry_credit_notes (
  nomor varchar(50) NOT NULL DEFAULT '',
  credit_note_number varchar(50) NOT NULL DEFAULT '',
  type_transaction varchar(100) NOT NULL DEFAULT '',
  credit_note_date date NOT NULL DEFAULT '9998-12-31',
  received_no varchar(50) NOT NULL DEFAULT '',
  customer_code varchar(50) NOT NULL DEFAULT '',
  warehouse_code varchar(50) NOT NULL DEFAULT '',
  deliveryman_code varchar(50) NOT NULL DEFAULT '',
  invoice_number varchar(50) NOT NULL DEFAULT '',
  spv_code varchar(50) NOT NULL DEFAULT '',
  coordinator_code varchar(50) NOT NULL DEFAULT '',
  verificator_code varchar(50) NOT NULL DEFAULT '',
  collector_code varchar(50) NOT NULL DEFAULT '',
  asm_code varchar(50) NOT NULL DEFAULT '',
  tm_code varchar(50) NOT NULL DEFAULT '',
  db_code varchar(50) NOT NULL DEFAULT '',
  twoinone_code varchar(50) NOT NULL DEFAULT '',
  pd_code varchar(50) NOT NULL DEFAULT '',
  canvas_code varchar(50) NOT NULL DEFAULT '',
  total double NOT NULL DEFAULT 0,
  status varchar(10) NOT NULL DEFAULT '',
  nomor_sales_order varchar(50) NOT NULL DEFAULT '',
  no_order varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_kecamatan varchar(50) NOT NULL DEFAULT '',
  kode_desa varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE entry_credit_notes_detail (
  nomor varchar(50) NOT NULL DEFAULT '',
  invoice_number varchar(50) NOT NULL DEFAULT '',
  kwitansi_number varchar(50) NOT NULL DEFAULT '',
  installment int NOT NULL DEFAULT 0,
  cn_pay double NOT NULL DEFAULT 0,
  credit_note_date date NOT NULL DEFAULT '9998-12-31'
);
CREATE TABLE entry_credit_notes_item (
  nomor varchar(50) NOT NULL DEFAULT '',
  no_urut int NOT NULL DEFAULT 0,
  product_code varchar(50) NOT NULL DEFAULT '',
  product_name varchar(100) NOT NULL DEFAULT '',
  vat varchar(100) NOT NULL DEFAULT '',
  quantity int NOT NULL DEFAULT 0,
  unit varchar(100) NOT NULL DEFAULT '',
  unit_price double NOT NULL DEFAULT 0,
  total double NOT NULL DEFAULT 0,
  category varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE entry_deliveryman_assignment (
  nomor_sales_order varchar(50) NOT NULL DEFAULT '',
  no_order varchar(50) NOT NULL DEFAULT '',
  deliveryman_code varchar(50) NOT NULL DEFAULT '',
  helper_code varchar(50) NOT NULL DEFAULT '',
  deli_date date NOT NULL DEFAULT '9998-12-31',
  truck_number varchar(50) NOT NULL DEFAULT '',
  no_spb varchar(50) NOT NULL DEFAULT '',
  no_ro varchar(50) NOT NULL DEFAULT '',
  status_deliveryman_assignment varchar(10) NOT NULL DEFAULT '',
  note varchar(255) NOT NULL DEFAULT '',
  customer_code varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_kecamatan varchar(50) NOT NULL DEFAULT '',
  kode_desa varchar(50) NOT NULL DEFAULT '',
  veri_date date NOT NULL DEFAULT '9998-12-31',
  due_date date NOT NULL DEFAULT '9998-12-31',
  spv_code varchar(50) NOT NULL DEFAULT '',
  coordinator_code varchar(50) NOT NULL DEFAULT '',
  verificator_code varchar(50) NOT NULL DEFAULT '',
  collector_code varchar(50) NOT NULL DEFAULT '',
  dp double NOT NULL DEFAULT 0
);
CREATE TABLE entry_demokit_order (
  action_date date NOT NULL DEFAULT '9998-12-31',
  asm_code varchar(50) NOT NULL DEFAULT '',
  canvas_code varchar(50) NOT NULL DEFAULT '',
  db_code varchar(50) NOT NULL DEFAULT '',
  no_order varchar(50) NOT NULL DEFAULT '',
  nomor varchar(50) NOT NULL DEFAULT '',
  order_date date NOT NULL DEFAULT '9998-12-31',
  pd_code varchar(50) NOT NULL DEFAULT '',
  status_demokit_order varchar(10) NOT NULL DEFAULT '',
  tm_code varchar(50) NOT NULL DEFAULT '',
  twoinone_code varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE entry_inventory_transactions (
  document_date date NOT NULL DEFAULT '9998-12-31',
  no_document varchar(50) NOT NULL DEFAULT '',
  status varchar(10) NOT NULL DEFAULT '',
  type_of_document varchar(100) NOT NULL DEFAULT '',
  warehouse_code varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE entry_inventory_transactions_item (
  no_document varchar(50) NOT NULL DEFAULT '',
  product_code varchar(50) NOT NULL DEFAULT '',
  quantity int NOT NULL DEFAULT 0
);
CREATE TABLE entry_lembar_hasil_inkaso (
  collector_code varchar(50) NOT NULL DEFAULT '',
  coordinator_code varchar(50) NOT NULL DEFAULT '',
  lhi_date date NOT NULL DEFAULT '9998-12-31',
  nomor varchar(50) NOT NULL DEFAULT '',
  nomor_lhi varchar(50) NOT NULL DEFAULT '',
  spv_code varchar(50) NOT NULL DEFAULT '',
  status_LHI varchar(10) NOT NULL DEFAULT '',
  verificator_code varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE entry_lembar_hasil_inkaso_item (
  nomor varchar(50) NOT NULL DEFAULT '',
  nomor_lhi varchar(50) NOT NULL DEFAULT '',
  outstanding double NOT NULL DEFAULT 0
);
CREATE TABLE entry_post_verification_order (
  spv_code varchar(50) NOT NULL DEFAULT '',
  coordinator_code varchar(50) NOT NULL DEFAULT '',
  verificator_code varchar(50) NOT NULL DEFAULT '',
  collector_code varchar(50) NOT NULL DEFAULT '',
  veri_date date NOT NULL DEFAULT '9998-12-31',
  due_date date NOT NULL DEFAULT '9998-12-31',
  memo_code varchar(50) NOT NULL DEFAULT '',
  note varchar(255) NOT NULL DEFAULT '',
  customer_code varchar(50) NOT NULL DEFAULT '',
  deli_date date NOT NULL DEFAULT '9998-12-31',
  dp double NOT NULL DEFAULT 0,
  kabupaten_code varchar(50) NOT NULL DEFAULT '',
  kode_desa varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_kecamatan varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  no_order varchar(50) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  nomor_sales_order varchar(50) NOT NULL DEFAULT '',
  province_code varchar(50) NOT NULL DEFAULT '',
  sp_date date NOT NULL DEFAULT '9998-12-31',
  status_post_verificator varchar(10) NOT NULL DEFAULT '',
  KEY (nomor)
);
CREATE TABLE entry_sales_order (
  nomor varchar(50) NOT NULL DEFAULT '',
  no_order varchar(50) NOT NULL DEFAULT '',
  deli_date date NOT NULL DEFAULT '9998-12-31',
  order_date date NOT NULL DEFAULT '9998-12-31',
  customer_code varchar(50) NOT NULL DEFAULT '',
  asm_code varchar(50) NOT NULL DEFAULT '',
  tm_code varchar(50) NOT NULL DEFAULT '',
  db_code varchar(50) NOT NULL DEFAULT '',
  twoinone_code varchar(50) NOT NULL DEFAULT '',
  pd_code varchar(50) NOT NULL DEFAULT '',
  canvas_code varchar(50) NOT NULL DEFAULT '',
  status_sales_order varchar(10) NOT NULL DEFAULT '',
  diskon double NOT NULL DEFAULT 0,
  total double NOT NULL DEFAULT 0,
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_kecamatan varchar(50) NOT NULL DEFAULT '',
  kode_desa varchar(50) NOT NULL DEFAULT '',
  dp double NOT NULL DEFAULT 0,
  kabupaten_code varchar(50) NOT NULL DEFAULT '',
  province_code varchar(50) NOT NULL DEFAULT '',
  taxable double NOT NULL DEFAULT 0
);
CREATE TABLE entry_sales_order_item (
  nomor varchar(50) NOT NULL DEFAULT '',
  no_urut int NOT NULL DEFAULT 0,
  product_code varchar(50) NOT NULL DEFAULT '',
  product_name varchar(100) NOT NULL DEFAULT '',
  vat varchar(100) NOT NULL DEFAULT '',
  quantity int NOT NULL DEFAULT 0,
  unit varchar(100) NOT NULL DEFAULT '',
  taxable double NOT NULL DEFAULT 0,
  code_term varchar(50) NOT NULL DEFAULT '',
  unit_price double NOT NULL DEFAULT 0,
  total double NOT NULL DEFAULT 0,
  category varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE entry_verificator_assignment (
  nomor_sales_order varchar(50) NOT NULL DEFAULT '',
  no_order varchar(50) NOT NULL DEFAULT '',
  spv_code varchar(50) NOT NULL DEFAULT '',
  coordinator_code varchar(50) NOT NULL DEFAULT '',
  verificator_code varchar(50) NOT NULL DEFAULT '',
  veri_date date NOT NULL DEFAULT '9998-12-31',
  status_verificator varchar(10) NOT NULL DEFAULT '',
  note varchar(255) NOT NULL DEFAULT '',
  customer_code varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_kecamatan varchar(50) NOT NULL DEFAULT '',
  kode_desa varchar(50) NOT NULL DEFAULT '',
  deli_date date NOT NULL DEFAULT '9998-12-31',
  sp_date date NOT NULL DEFAULT '9998-12-31',
  dp double NOT NULL DEFAULT 0
);
CREATE TABLE entry_warehouse_approve_branch (
  area_pengiriman varchar(100) NOT NULL DEFAULT '',
  company_code varchar(50) NOT NULL DEFAULT '',
  deli_date date NOT NULL DEFAULT '9998-12-31',
  deliveryman_code varchar(50) NOT NULL DEFAULT '',
  diskon double NOT NULL DEFAULT 0,
  dp double NOT NULL DEFAULT 0,
  driver_code varchar(50) NOT NULL DEFAULT '',
  no_order varchar(50) NOT NULL DEFAULT '',
  nomor_warehouse_order int NOT NULL DEFAULT 0,
  order_date date NOT NULL DEFAULT '9998-12-31',
  staff_code varchar(50) NOT NULL DEFAULT '',
  status_approve_branch varchar(50) NOT NULL DEFAULT '',
  supervisor_code varchar(50) NOT NULL DEFAULT '',
  total double NOT NULL DEFAULT 0,
  verificator_code varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE entry_warehouse_collection_item (
  nomor_lhi int NOT NULL DEFAULT 0,
  pay double NOT NULL DEFAULT 0
);
CREATE TABLE flora_kecamatan_foto (
  file_foto longblob,
  nomor int NOT NULL AUTO_INCREMENT,
  nomor_identitas int NOT NULL DEFAULT 0,
  PRIMARY KEY (nomor)
);
CREATE TABLE helper (
  helper_code varchar(50) NOT NULL DEFAULT '',
  helper_name varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE inventory_product (
  warehouse_code varchar(50) NOT NULL DEFAULT '',
  product_code varchar(50) NOT NULL DEFAULT '',
  qty_total double NOT NULL DEFAULT 0,
  qty_pembelian int NOT NULL DEFAULT 0,
  qty_retur_beli int NOT NULL DEFAULT 0,
  qty_in_lain2 int NOT NULL DEFAULT 0,
  qty_out_lain2 int NOT NULL DEFAULT 0,
  qty_penjualan int NOT NULL DEFAULT 0,
  qty_cn int NOT NULL DEFAULT 0
);
CREATE TABLE isi_kwitansi (
  judul_kwitansi varchar(100) NOT NULL DEFAULT '',
  nama_penanggung_jawab varchar(100) NOT NULL DEFAULT '',
  note varchar(255) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  kota_penerbitan_kwitansi varchar(100) NOT NULL DEFAULT '',
  note2 varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (nomor)
);
CREATE TABLE log_admin (
  tanggal datetime NOT NULL DEFAULT '9998-12-31 00:00:00',
  admin_id varchar(100) NOT NULL DEFAULT '',
  action varchar(100) NOT NULL DEFAULT '',
  note varchar(1000) NOT NULL DEFAULT '',
  IP_mac varchar(255) NOT NULL DEFAULT ''
);
CREATE TABLE master_background (
  background longblob,
  username varchar(100) NOT NULL DEFAULT '',
  PRIMARY KEY (username)
);
CREATE TABLE master_bank (
  kode_bank varchar(50) NOT NULL DEFAULT '',
  nama_bank varchar(100) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE master_cabang (
  kode_cabang varchar(50) NOT NULL DEFAULT '',
  nama_cabang varchar(100) NOT NULL DEFAULT '',
  invoice int NOT NULL DEFAULT 0,
  kuitansi int NOT NULL DEFAULT 0,
  lhi int NOT NULL DEFAULT 0,
  taxable varchar(10) NOT NULL DEFAULT '0',
  deposit_bank int NOT NULL DEFAULT 0,
  kode_bank varchar(50) NOT NULL DEFAULT '',
  durasi_duedate int NOT NULL DEFAULT 0,
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE master_desa (
  kode_desa varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_kecamatan varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  nama_desa varchar(100) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE master_group (
  group_name varchar(100) NOT NULL DEFAULT '',
  `2_in_1` varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  area varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  asm varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  bank_number varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  canvas varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  collection_assignment varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  collector varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  coordinator varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  customer varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  customer_assignment varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  cut_off_date_collector varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  cut_off_date_sales varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  db varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  deliveryman varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  deposit_bank_branch varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  deposit_bank_center varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  desa varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  entry_actual_of_sales varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  entry_basecamp_order varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  entry_collection varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  entry_consumen varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  entry_credit_notes varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  entry_deliveryman_assigment varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  entry_demokit_order varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  entry_lembar_hasil_inkaso varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  entry_post_veri_order varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  entry_sales_order varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  entry_verificator_assignment varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  export_data varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  export_data_kwitansi varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  export_data_warehouse varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  export_deposit varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  helper varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  import_data varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  import_data_kwitansi varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  import_deposit varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  incentice_asm varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  incentice_coordinator varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  incentive_2in1 varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  incentive_collection_scheme varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  incentive_collector varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  incentive_delevery_scheme varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  incentive_delivery_product varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  incentive_demo varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  incentive_demo_booker varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  incentive_sales_scheme varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  incentive_supervisor varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  incentive_team_manager varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  incentive_verificator varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  inquiry_statement_of_account varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  inventory_transaction varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  kabupaten varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  kecamatan varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  master_account_bank varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  master_bank varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  master_basecamp varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  master_basecampkit varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  master_cabang varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  master_demokit varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  memo varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  no_inv_kwt varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  office_company varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  office_employers varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  office_log_program varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  office_schedule_of_activity varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  pd varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  price_list varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  process_actual_of_sales_posting varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  process_approve_kwitansi varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  process_basecamp_order_posting varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  process_billing_posting varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  process_collection_posting varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  process_deli_assign_posting varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  process_demokit_order_posting varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  process_entry_credit_notes varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  process_inventory_transaction varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  process_old_data varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  process_post_veri_posting varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  process_sales_order_posting varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  process_veri_assign_posting varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  process_yearly_closing varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  product varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  product_set varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  prospect varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  provinsi varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_actual_of_sales varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_bank_deposit varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_bank_number varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_billing_process varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_closing_collection varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_closing_sales varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_collection varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_collection_analysis varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_deliveryman_assigment varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_entry_credit_notes varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_inventory_product varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_inventory_transaction varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_kwitansi varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_lembar_hasil_inkaso varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_population_product varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_post_of_billing varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_post_veri_order varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_sales_analysis varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_sales_order varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  report_verificator_assignment varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  sales_assignment varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  setting_background varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  setting_backup_data varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  setting_change_password varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  setting_content_kwitansi varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  setting_database_connection varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  setting_group_pengguna varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  setting_restore_data varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  setting_running_text varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  supervisor varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  term varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  tm varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  tools_keygen varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  truck varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  verificator varchar(15) NOT NULL DEFAULT '0|0|0|0|0',
  warehouse varchar(15) NOT NULL DEFAULT '0|0|0|0|0'
);
CREATE TABLE master_kabupaten (
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  nama_kabupaten varchar(100) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE master_karyawan (
  branch varchar(50) NOT NULL DEFAULT '',
  group1 varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  login_terakhir datetime NOT NULL DEFAULT '9998-12-31 00:00:00',
  password1 varchar(100) NOT NULL DEFAULT '',
  username varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE master_kecamatan (
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_kecamatan varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  nama_kecamatan varchar(100) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE master_login (
  check_update varchar(100) NOT NULL DEFAULT '',
  deposit_check varchar(100) NOT NULL DEFAULT '',
  early_lock_collection varchar(100) NOT NULL DEFAULT '',
  ftp_address varchar(255) NOT NULL DEFAULT '',
  kode_perusahaan varchar(100) NOT NULL DEFAULT '',
  login longblob
);
CREATE TABLE master_perusahaan (
  nama_perusahaan varchar(100) NOT NULL DEFAULT '',
  alamat varchar(255) NOT NULL DEFAULT '',
  pimpinan varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE master_provinsi (
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  nama_provinsi varchar(100) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE master_rekening_bank (
  nomor_rekening varchar(50) NOT NULL DEFAULT '',
  atas_nama varchar(100) NOT NULL DEFAULT '',
  kode_bank varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE memo (
  description varchar(255) NOT NULL DEFAULT '',
  memo_code varchar(50) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  RIC_Type varchar(100) NOT NULL DEFAULT '',
  PRIMARY KEY (nomor)
);
CREATE TABLE nomor_bank (
  bank_number varchar(50) NOT NULL DEFAULT '',
  tanggal_create date NOT NULL DEFAULT '9998-12-31',
  deposit double NOT NULL DEFAULT 0,
  deposit_kwitansi double NOT NULL DEFAULT 0,
  margin double NOT NULL DEFAULT 0,
  status varchar(10) NOT NULL DEFAULT '',
  cabang varchar(50) NOT NULL DEFAULT '',
  no_deposit varchar(50) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE operation_collector (
  kode_collector varchar(50) NOT NULL DEFAULT '',
  nama_collector varchar(100) NOT NULL DEFAULT '',
  kode_coordinator varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_spv varchar(50) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE operation_coordinator (
  kode_coordinator varchar(50) NOT NULL DEFAULT '',
  nama_coordinator varchar(100) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_spv varchar(50) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE operation_spv (
  spv_code varchar(50) NOT NULL DEFAULT '',
  spv_name varchar(100) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE operation_verificator (
  kode_verificator varchar(50) NOT NULL DEFAULT '',
  nama_verificator varchar(100) NOT NULL DEFAULT '',
  kode_coordinator varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_spv varchar(50) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE outstanding_collection (
  bulan varchar(100) NOT NULL DEFAULT '',
  bulan_angka varchar(10) NOT NULL DEFAULT '',
  tahun int NOT NULL DEFAULT 0,
  code_collector varchar(50) NOT NULL DEFAULT '',
  nama_collector varchar(100) NOT NULL DEFAULT '',
  duedatemin date NOT NULL DEFAULT '9998-12-31',
  duedatemax date NOT NULL DEFAULT '9998-12-31',
  invoice_number varchar(50) NOT NULL DEFAULT '',
  customer_code varchar(50) NOT NULL DEFAULT '',
  identitas_customer varchar(255) NOT NULL DEFAULT '',
  category varchar(100) NOT NULL DEFAULT '',
  total double NOT NULL DEFAULT 0
);
CREATE TABLE outstanding_collection_detail_lock (
  customer_code varchar(50) NOT NULL DEFAULT '',
  collector_code varchar(50) NOT NULL DEFAULT '',
  due_date date NOT NULL DEFAULT '9998-12-31',
  invoice_number varchar(50) NOT NULL DEFAULT '',
  nomor_sales_order varchar(50) NOT NULL DEFAULT '',
  total double NOT NULL DEFAULT 0,
  kwitansi_number varchar(50) NOT NULL DEFAULT '',
  installment int NOT NULL DEFAULT 0,
  verificator_code varchar(50) NOT NULL DEFAULT '',
  month varchar(100) NOT NULL DEFAULT '',
  year int NOT NULL DEFAULT 0,
  cabang varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE outstanding_collection_lock (
  bulan varchar(100) NOT NULL DEFAULT '',
  bulan_angka varchar(10) NOT NULL DEFAULT '',
  tahun int NOT NULL DEFAULT 0,
  code_collector varchar(50) NOT NULL DEFAULT '',
  nama_collector varchar(100) NOT NULL DEFAULT '',
  duedatemin date NOT NULL DEFAULT '9998-12-31',
  duedatemax date NOT NULL DEFAULT '9998-12-31',
  invoice_number varchar(50) NOT NULL DEFAULT '',
  customer_code varchar(50) NOT NULL DEFAULT '',
  identitas_customer varchar(255) NOT NULL DEFAULT '',
  category varchar(100) NOT NULL DEFAULT '',
  total double NOT NULL DEFAULT 0,
  month varchar(100) NOT NULL DEFAULT '',
  year int NOT NULL DEFAULT 0,
  cabang varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE piutang (
  nomor varchar(50) NOT NULL DEFAULT '',
  tanggal date NOT NULL DEFAULT '9998-12-31',
  akhir_tahun varchar(50) NOT NULL DEFAULT '',
  total_piutang double NOT NULL DEFAULT 0,
  cabang varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE population_product (
  tipe_data varchar(20) NOT NULL DEFAULT '',
  asm_code varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_kecamatan varchar(50) NOT NULL DEFAULT '',
  kode_desa varchar(50) NOT NULL DEFAULT '',
  tm_code varchar(50) NOT NULL DEFAULT '',
  db_code varchar(50) NOT NULL DEFAULT '',
  twoinone_code varchar(50) NOT NULL DEFAULT '',
  pd_code varchar(50) NOT NULL DEFAULT '',
  canvas_code varchar(50) NOT NULL DEFAULT '',
  customer_code varchar(50) NOT NULL DEFAULT '',
  periode_week varchar(60) NOT NULL DEFAULT '',
  periode_month varchar(60) NOT NULL DEFAULT '',
  week_ke varchar(10) NOT NULL DEFAULT '',
  periode varchar(60) NOT NULL DEFAULT '',
  product_code varchar(50) NOT NULL DEFAULT '',
  product_name varchar(100) NOT NULL DEFAULT '',
  qty_current_week double NOT NULL DEFAULT 0,
  price_current_week double NOT NULL DEFAULT 0,
  amount_current_week double NOT NULL DEFAULT 0,
  ppn_current_week double NOT NULL DEFAULT 0,
  qty_current_month double NOT NULL DEFAULT 0,
  price_current_month double NOT NULL DEFAULT 0,
  amount_current_month double NOT NULL DEFAULT 0,
  ppn_current_month double NOT NULL DEFAULT 0
);
CREATE TABLE price_list (
  category varchar(100) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  note varchar(255) NOT NULL DEFAULT '',
  price double NOT NULL DEFAULT 0,
  price_list_number varchar(50) NOT NULL DEFAULT '',
  product_code varchar(50) NOT NULL DEFAULT '',
  product_name varchar(100) NOT NULL DEFAULT '',
  term_code varchar(50) NOT NULL DEFAULT '',
  term_name varchar(100) NOT NULL DEFAULT '',
  valid_sales varchar(100) NOT NULL DEFAULT '',
  PRIMARY KEY (nomor)
);
CREATE TABLE product (
  low_shortname varchar(100) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  note varchar(255) NOT NULL DEFAULT '',
  product_code varchar(50) NOT NULL DEFAULT '',
  product_name varchar(100) NOT NULL DEFAULT '',
  taxable_product varchar(100) NOT NULL DEFAULT '',
  taxable_value double NOT NULL DEFAULT 0,
  top_shortname varchar(100) NOT NULL DEFAULT '',
  type_product varchar(100) NOT NULL DEFAULT '',
  unit varchar(100) NOT NULL DEFAULT '',
  PRIMARY KEY (nomor)
);
CREATE TABLE product_set (
  product_code varchar(50) NOT NULL DEFAULT '',
  product_set_code varchar(50) NOT NULL DEFAULT '',
  quantity int NOT NULL DEFAULT 0
);
CREATE TABLE prospect (
  area_code varchar(50) NOT NULL DEFAULT '',
  prospect_code varchar(50) NOT NULL DEFAULT '',
  rtrw_code varchar(50) NOT NULL DEFAULT '',
  RT varchar(100) NOT NULL DEFAULT '',
  RW varchar(100) NOT NULL DEFAULT '',
  potensi_KK varchar(100) NOT NULL DEFAULT '',
  RIC_Type varchar(100) NOT NULL DEFAULT '',
  memo_code varchar(50) NOT NULL DEFAULT '',
  last_update varchar(30) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE sales_analysis_product_interval (
  tipe_data varchar(20) NOT NULL DEFAULT '',
  asm_code varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  tm_code varchar(50) NOT NULL DEFAULT '',
  db_code varchar(50) NOT NULL DEFAULT '',
  twoinone_code varchar(50) NOT NULL DEFAULT '',
  pd_code varchar(50) NOT NULL DEFAULT '',
  canvas_code varchar(50) NOT NULL DEFAULT '',
  customer_code varchar(50) NOT NULL DEFAULT '',
  periode_label varchar(60) NOT NULL DEFAULT '',
  week_label varchar(60) NOT NULL DEFAULT '',
  week_ke varchar(10) NOT NULL DEFAULT '',
  combo_text varchar(100) NOT NULL DEFAULT '',
  product_code varchar(50) NOT NULL DEFAULT '',
  product_name varchar(100) NOT NULL DEFAULT '',
  qty_current_week double NOT NULL DEFAULT 0,
  price_current_week double NOT NULL DEFAULT 0,
  amount_current_week double NOT NULL DEFAULT 0,
  ppn_current_week double NOT NULL DEFAULT 0,
  qty_current_month double NOT NULL DEFAULT 0,
  price_current_month double NOT NULL DEFAULT 0,
  amount_current_month double NOT NULL DEFAULT 0,
  ppn_current_month double NOT NULL DEFAULT 0
);
CREATE TABLE sales_analysis_product_month (
  asm_code varchar(50) NOT NULL DEFAULT '',
  province_code varchar(50) NOT NULL DEFAULT '',
  kabupaten_code varchar(50) NOT NULL DEFAULT '',
  tm_code varchar(50) NOT NULL DEFAULT '',
  db_code varchar(50) NOT NULL DEFAULT '',
  twoinone_code varchar(50) NOT NULL DEFAULT '',
  pd_code varchar(50) NOT NULL DEFAULT '',
  customer_code varchar(50) NOT NULL DEFAULT '',
  periode_label varchar(60) NOT NULL DEFAULT '',
  week_label varchar(60) NOT NULL DEFAULT '',
  week_ke varchar(10) NOT NULL DEFAULT '',
  combo_text varchar(100) NOT NULL DEFAULT '',
  product_code varchar(50) NOT NULL DEFAULT '',
  product_name varchar(100) NOT NULL DEFAULT '',
  tot_qty double NOT NULL DEFAULT 0,
  tot_all double NOT NULL DEFAULT 0,
  amount double NOT NULL DEFAULT 0,
  ppn double NOT NULL DEFAULT 0
);
CREATE TABLE sales_asm (
  asm_code varchar(50) NOT NULL DEFAULT '',
  asm_name varchar(100) NOT NULL DEFAULT '',
  nik varchar(100) NOT NULL DEFAULT '',
  tempat_lahir varchar(100) NOT NULL DEFAULT '',
  tgl_lahir date NOT NULL DEFAULT '9998-12-31',
  alamat varchar(255) NOT NULL DEFAULT '',
  provinsi varchar(100) NOT NULL DEFAULT '',
  kabupaten varchar(100) NOT NULL DEFAULT '',
  kecamatan varchar(100) NOT NULL DEFAULT '',
  desa varchar(100) NOT NULL DEFAULT '',
  no_tlp varchar(50) NOT NULL DEFAULT '',
  status_perkawinan varchar(100) NOT NULL DEFAULT '',
  keterangan varchar(255) NOT NULL DEFAULT '',
  registration_date date NOT NULL DEFAULT '9998-12-31',
  last_sales_date date NOT NULL DEFAULT '9998-12-31',
  file_foto longblob
);
CREATE TABLE sales_canvas (
  canvas_code varchar(50) NOT NULL DEFAULT '',
  canvas_name varchar(100) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE sales_db (
  kode_db varchar(50) NOT NULL DEFAULT '',
  nama_db varchar(100) NOT NULL DEFAULT '',
  nik varchar(100) NOT NULL DEFAULT '',
  tempat_lahir varchar(100) NOT NULL DEFAULT '',
  tgl_lahir date NOT NULL DEFAULT '9998-12-31',
  alamat varchar(255) NOT NULL DEFAULT '',
  provinsi varchar(100) NOT NULL DEFAULT '',
  kabupaten varchar(100) NOT NULL DEFAULT '',
  kecamatan varchar(100) NOT NULL DEFAULT '',
  desa varchar(100) NOT NULL DEFAULT '',
  no_tlp varchar(50) NOT NULL DEFAULT '',
  status_perkawinan varchar(100) NOT NULL DEFAULT '',
  keterangan varchar(255) NOT NULL DEFAULT '',
  registration_date date NOT NULL DEFAULT '9998-12-31',
  last_sales_date date NOT NULL DEFAULT '9998-12-31',
  file_foto longblob,
  kode_asm varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_tm varchar(50) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE sales_pd (
  kode_pd varchar(50) NOT NULL DEFAULT '',
  nama_pd varchar(100) NOT NULL DEFAULT '',
  nik varchar(100) NOT NULL DEFAULT '',
  tempat_lahir varchar(100) NOT NULL DEFAULT '',
  tgl_lahir date NOT NULL DEFAULT '9998-12-31',
  alamat varchar(255) NOT NULL DEFAULT '',
  provinsi varchar(100) NOT NULL DEFAULT '',
  kabupaten varchar(100) NOT NULL DEFAULT '',
  kecamatan varchar(100) NOT NULL DEFAULT '',
  desa varchar(100) NOT NULL DEFAULT '',
  no_tlp varchar(50) NOT NULL DEFAULT '',
  status_perkawinan varchar(100) NOT NULL DEFAULT '',
  keterangan varchar(255) NOT NULL DEFAULT '',
  registration_date date NOT NULL DEFAULT '9998-12-31',
  last_sales_date date NOT NULL DEFAULT '9998-12-31',
  file_foto longblob,
  kode_asm varchar(50) NOT NULL DEFAULT '',
  kode_db varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_tm varchar(50) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE sales_tm (
  kode_tm varchar(50) NOT NULL DEFAULT '',
  nama_tm varchar(100) NOT NULL DEFAULT '',
  nik varchar(100) NOT NULL DEFAULT '',
  tempat_lahir varchar(100) NOT NULL DEFAULT '',
  tgl_lahir date NOT NULL DEFAULT '9998-12-31',
  alamat varchar(255) NOT NULL DEFAULT '',
  provinsi varchar(100) NOT NULL DEFAULT '',
  kabupaten varchar(100) NOT NULL DEFAULT '',
  kecamatan varchar(100) NOT NULL DEFAULT '',
  desa varchar(100) NOT NULL DEFAULT '',
  no_tlp varchar(50) NOT NULL DEFAULT '',
  status_perkawinan varchar(100) NOT NULL DEFAULT '',
  keterangan varchar(255) NOT NULL DEFAULT '',
  registration_date date NOT NULL DEFAULT '9998-12-31',
  last_sales_date date NOT NULL DEFAULT '9998-12-31',
  file_foto longblob,
  kode_asm varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE sales_twoinone (
  kode_twoinone varchar(50) NOT NULL DEFAULT '',
  nama_twoinone varchar(100) NOT NULL DEFAULT '',
  nik varchar(100) NOT NULL DEFAULT '',
  tempat_lahir varchar(100) NOT NULL DEFAULT '',
  tgl_lahir date NOT NULL DEFAULT '9998-12-31',
  alamat varchar(255) NOT NULL DEFAULT '',
  provinsi varchar(100) NOT NULL DEFAULT '',
  kabupaten varchar(100) NOT NULL DEFAULT '',
  kecamatan varchar(100) NOT NULL DEFAULT '',
  desa varchar(100) NOT NULL DEFAULT '',
  no_tlp varchar(50) NOT NULL DEFAULT '',
  status_perkawinan varchar(100) NOT NULL DEFAULT '',
  keterangan varchar(255) NOT NULL DEFAULT '',
  registration_date date NOT NULL DEFAULT '9998-12-31',
  last_sales_date date NOT NULL DEFAULT '9998-12-31',
  file_foto longblob,
  kode_asm varchar(50) NOT NULL DEFAULT '',
  kode_kabupaten varchar(50) NOT NULL DEFAULT '',
  kode_provinsi varchar(50) NOT NULL DEFAULT '',
  kode_tm varchar(50) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE scheme_bonus_2in1 (
  acuan_nilai_tertinggi double NOT NULL DEFAULT 0,
  bonus double NOT NULL DEFAULT 0,
  bonus_number varchar(50) NOT NULL DEFAULT '',
  bonus_persen double NOT NULL DEFAULT 0,
  bonus_prestasi double NOT NULL DEFAULT 0,
  mulai_achievement double NOT NULL DEFAULT 0,
  nilai_persen double NOT NULL DEFAULT 0,
  operator varchar(100) NOT NULL DEFAULT '',
  sampai_achievement double NOT NULL DEFAULT 0
);
CREATE TABLE scheme_bonus_asm (
  acuan_nilai_tertinggi double NOT NULL DEFAULT 0,
  bonus double NOT NULL DEFAULT 0,
  bonus_number varchar(50) NOT NULL DEFAULT '',
  bonus_persen double NOT NULL DEFAULT 0,
  jumlah_team int NOT NULL DEFAULT 0,
  mulai_achievement double NOT NULL DEFAULT 0,
  nilai_persen double NOT NULL DEFAULT 0,
  operator varchar(100) NOT NULL DEFAULT '',
  sampai_achievement double NOT NULL DEFAULT 0
);
CREATE TABLE scheme_bonus_collector (
  bonus double NOT NULL DEFAULT 0,
  bonus_number varchar(50) NOT NULL DEFAULT '',
  mulai_achievement double NOT NULL DEFAULT 0,
  mulai_range_achievement double NOT NULL DEFAULT 0,
  operator varchar(100) NOT NULL DEFAULT '',
  operator_range varchar(100) NOT NULL DEFAULT '',
  sampai_achievement double NOT NULL DEFAULT 0,
  sampai_range_achievement double NOT NULL DEFAULT 0
);
CREATE TABLE scheme_bonus_coordinator (
  bonus double NOT NULL DEFAULT 0,
  bonus_number varchar(50) NOT NULL DEFAULT '',
  mulai_achievement double NOT NULL DEFAULT 0,
  mulai_range_achievement double NOT NULL DEFAULT 0,
  operator varchar(100) NOT NULL DEFAULT '',
  operator_range varchar(100) NOT NULL DEFAULT '',
  sampai_achievement double NOT NULL DEFAULT 0,
  sampai_range_achievement double NOT NULL DEFAULT 0
);
CREATE TABLE scheme_bonus_demo LIKE scheme_bonus_2in1;
CREATE TABLE scheme_bonus_demo_booker LIKE scheme_bonus_2in1;
CREATE TABLE scheme_bonus_semester_2in1 (
  bonus double NOT NULL DEFAULT 0,
  bonus_number varchar(50) NOT NULL DEFAULT '',
  bulan_akhir_semester1 varchar(100) NOT NULL DEFAULT '',
  bulan_akhir_semester2 varchar(100) NOT NULL DEFAULT '',
  bulan_awal_semester1 varchar(100) NOT NULL DEFAULT '',
  bulan_awal_semester2 varchar(100) NOT NULL DEFAULT '',
  target_per_bulan double NOT NULL DEFAULT 0,
  value_cummulative varchar(50) NOT NULL DEFAULT '',
  year_akhir_semester1 int NOT NULL DEFAULT 0,
  year_akhir_semester2 int NOT NULL DEFAULT 0,
  year_awal_semester1 int NOT NULL DEFAULT 0,
  year_awal_semester2 int NOT NULL DEFAULT 0
);
CREATE TABLE scheme_bonus_semester_demo_booker (
  bonus_number varchar(50) NOT NULL DEFAULT '',
  year_awal_semester1 varchar(100) NOT NULL DEFAULT '',
  bulan_awal_semester1 varchar(100) NOT NULL DEFAULT '',
  year_akhir_semester1 varchar(100) NOT NULL DEFAULT '',
  bulan_akhir_semester1 varchar(100) NOT NULL DEFAULT '',
  year_awal_semester2 varchar(100) NOT NULL DEFAULT '',
  bulan_awal_semester2 varchar(100) NOT NULL DEFAULT '',
  year_akhir_semester2 varchar(100) NOT NULL DEFAULT '',
  bulan_akhir_semester2 varchar(100) NOT NULL DEFAULT '',
  target_per_bulan double NOT NULL DEFAULT 0,
  value_cummulative varchar(50) NOT NULL DEFAULT '',
  bonus double NOT NULL DEFAULT 0,
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE scheme_bonus_semester_demo LIKE scheme_bonus_semester_demo_booker;
CREATE TABLE scheme_bonus_semester_tm (
  bonus double NOT NULL DEFAULT 0,
  bonus_number varchar(50) NOT NULL DEFAULT '',
  bulan_akhir_semester1 varchar(100) NOT NULL DEFAULT '',
  bulan_akhir_semester2 varchar(100) NOT NULL DEFAULT '',
  bulan_awal_semester1 varchar(100) NOT NULL DEFAULT '',
  bulan_awal_semester2 varchar(100) NOT NULL DEFAULT '',
  target_per_bulan double NOT NULL DEFAULT 0,
  value_cummulative varchar(50) NOT NULL DEFAULT '',
  year_akhir_semester1 int NOT NULL DEFAULT 0,
  year_akhir_semester2 int NOT NULL DEFAULT 0,
  year_awal_semester1 int NOT NULL DEFAULT 0,
  year_awal_semester2 int NOT NULL DEFAULT 0
);
CREATE TABLE scheme_bonus_tm (
  acuan_nilai_tertinggi double NOT NULL DEFAULT 0,
  bonus double NOT NULL DEFAULT 0,
  bonus_extra double NOT NULL DEFAULT 0,
  bonus_number varchar(50) NOT NULL DEFAULT '',
  bonus_persen double NOT NULL DEFAULT 0,
  bonus_prestasi double NOT NULL DEFAULT 0,
  mulai_achievement double NOT NULL DEFAULT 0,
  nilai_persen double NOT NULL DEFAULT 0,
  operator varchar(100) NOT NULL DEFAULT '',
  sampai_achievement double NOT NULL DEFAULT 0
);
CREATE TABLE scheme_bonus_tm_syarat_prestasi (
  bonus_number varchar(50) NOT NULL DEFAULT '',
  jumlah_promotor int NOT NULL DEFAULT 0,
  persen_botton double NOT NULL DEFAULT 0
);
CREATE TABLE scheme_bonus_tm_target (
  bonus double NOT NULL DEFAULT 0,
  bonus_number varchar(50) NOT NULL DEFAULT '',
  kode_tm varchar(50) NOT NULL DEFAULT '',
  nama_tm varchar(100) NOT NULL DEFAULT '',
  promotor_target double NOT NULL DEFAULT 0
);
CREATE TABLE scheme_bonus_triwulan_demo_booker (
  bonus_number varchar(50) NOT NULL DEFAULT '',
  bulan_akhir_triwulan1 varchar(100) NOT NULL DEFAULT '',
  bulan_akhir_triwulan2 varchar(100) NOT NULL DEFAULT '',
  bulan_akhir_triwulan3 varchar(100) NOT NULL DEFAULT '',
  bulan_akhir_triwulan4 varchar(100) NOT NULL DEFAULT '',
  bulan_awal_triwulan1 varchar(100) NOT NULL DEFAULT '',
  bulan_awal_triwulan2 varchar(100) NOT NULL DEFAULT '',
  bulan_awal_triwulan3 varchar(100) NOT NULL DEFAULT '',
  bulan_awal_triwulan4 varchar(100) NOT NULL DEFAULT '',
  year_akhir_triwulan1 varchar(100) NOT NULL DEFAULT '',
  year_akhir_triwulan2 varchar(100) NOT NULL DEFAULT '',
  year_akhir_triwulan3 varchar(100) NOT NULL DEFAULT '',
  year_akhir_triwulan4 varchar(100) NOT NULL DEFAULT '',
  year_awal_triwulan1 varchar(100) NOT NULL DEFAULT '',
  year_awal_triwulan2 varchar(100) NOT NULL DEFAULT '',
  year_awal_triwulan3 varchar(100) NOT NULL DEFAULT '',
  year_awal_triwulan4 varchar(100) NOT NULL DEFAULT '',
  target_per_bulan double NOT NULL DEFAULT 0,
  value_cummulative varchar(50) NOT NULL DEFAULT '',
  bonus double NOT NULL DEFAULT 0,
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE scheme_bonus_triwulan_demo LIKE scheme_bonus_triwulan_demo_booker;
CREATE TABLE scheme_bonus_verifikator (
  bonus double NOT NULL DEFAULT 0,
  bonus_number varchar(50) NOT NULL DEFAULT '',
  mulai_achievement double NOT NULL DEFAULT 0,
  mulai_range_achievement double NOT NULL DEFAULT 0,
  operator varchar(100) NOT NULL DEFAULT '',
  operator_range varchar(100) NOT NULL DEFAULT '',
  sampai_achievement double NOT NULL DEFAULT 0,
  sampai_range_achievement double NOT NULL DEFAULT 0
);
CREATE TABLE scheme_bonus_year_2in1 (
  bonus_number varchar(50) NOT NULL DEFAULT '',
  year_awal_interval1 int NOT NULL DEFAULT 0,
  bulan_awal_interval1 varchar(100) NOT NULL DEFAULT '',
  year_akhir_interval1 int NOT NULL DEFAULT 0,
  bulan_akhir_interval1 varchar(100) NOT NULL DEFAULT '',
  target_per_bulan_interval1 double NOT NULL DEFAULT 0,
  value_cummulative_interval1 varchar(50) NOT NULL DEFAULT '',
  year_awal_interval2 int NOT NULL DEFAULT 0,
  bulan_awal_interval2 varchar(100) NOT NULL DEFAULT '',
  year_akhir_interval2 int NOT NULL DEFAULT 0,
  bulan_akhir_interval2 varchar(100) NOT NULL DEFAULT '',
  target_per_bulan_interval2 double NOT NULL DEFAULT 0,
  value_cummulative_interval2 varchar(50) NOT NULL DEFAULT '',
  masa_6bulan_100_bonus double NOT NULL DEFAULT 0,
  masa_6bulan_100_choice_target varchar(100) NOT NULL DEFAULT '',
  masa_6bulan_100_target_value double NOT NULL DEFAULT 0,
  masa_6bulan_150_bonus double NOT NULL DEFAULT 0,
  masa_6bulan_150_choice_target varchar(100) NOT NULL DEFAULT '',
  masa_6bulan_150_target_value double NOT NULL DEFAULT 0,
  masa_6bulan_200_bonus double NOT NULL DEFAULT 0,
  masa_6bulan_200_choice_target varchar(100) NOT NULL DEFAULT '',
  masa_6bulan_200_target_value double NOT NULL DEFAULT 0,
  masa_12bulan_100_bonus double NOT NULL DEFAULT 0,
  masa_12bulan_100_choice_target varchar(100) NOT NULL DEFAULT '',
  masa_12bulan_100_target_value double NOT NULL DEFAULT 0,
  masa_12bulan_150_bonus double NOT NULL DEFAULT 0,
  masa_12bulan_150_choice_target varchar(100) NOT NULL DEFAULT '',
  masa_12bulan_150_target_value double NOT NULL DEFAULT 0,
  masa_12bulan_200_bonus double NOT NULL DEFAULT 0,
  masa_12bulan_200_choice_target varchar(100) NOT NULL DEFAULT '',
  masa_12bulan_200_target_value double NOT NULL DEFAULT 0,
  masa_12bulan_value_cummulative varchar(50) NOT NULL DEFAULT '',
  masa_6bulan_value_cummulative varchar(50) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE scheme_bonus_year_asm (
  bonus_number varchar(50) NOT NULL DEFAULT '',
  bulan_akhir_interval1 varchar(100) NOT NULL DEFAULT '',
  bulan_akhir_interval2 varchar(100) NOT NULL DEFAULT '',
  bulan_awal_interval1 varchar(100) NOT NULL DEFAULT '',
  bulan_awal_interval2 varchar(100) NOT NULL DEFAULT '',
  masa_6bulan_100_bonus double NOT NULL DEFAULT 0,
  masa_6bulan_125_bonus double NOT NULL DEFAULT 0,
  masa_6bulan_150_bonus double NOT NULL DEFAULT 0,
  target_per_bulan_interval1 double NOT NULL DEFAULT 0,
  target_per_bulan_interval2 double NOT NULL DEFAULT 0,
  year_akhir_interval1 int NOT NULL DEFAULT 0,
  year_akhir_interval2 int NOT NULL DEFAULT 0,
  year_awal_interval1 int NOT NULL DEFAULT 0,
  year_awal_interval2 int NOT NULL DEFAULT 0
);
CREATE TABLE scheme_bonus_year_asm_detail (
  bonus_number varchar(50) NOT NULL DEFAULT '',
  jumlah_team int NOT NULL DEFAULT 0,
  masa_12bulan_100_bonus double NOT NULL DEFAULT 0,
  masa_12bulan_125_bonus double NOT NULL DEFAULT 0,
  masa_12bulan_150_bonus double NOT NULL DEFAULT 0,
  masa_12bulan_value_cummulative varchar(50) NOT NULL DEFAULT '',
  masa_6bulan_100_bonus double NOT NULL DEFAULT 0,
  masa_6bulan_125_bonus double NOT NULL DEFAULT 0,
  masa_6bulan_150_bonus double NOT NULL DEFAULT 0,
  masa_6bulan_value_cummulative varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE scheme_bonus_year_demo LIKE scheme_bonus_year_2in1;
CREATE TABLE scheme_bonus_year_demo_booker LIKE scheme_bonus_year_2in1;
CREATE TABLE scheme_bonus_year_tm (
  bonus_number varchar(50) NOT NULL DEFAULT '',
  year_awal_interval1 int NOT NULL DEFAULT 0,
  bulan_awal_interval1 varchar(100) NOT NULL DEFAULT '',
  year_akhir_interval1 int NOT NULL DEFAULT 0,
  bulan_akhir_interval1 varchar(100) NOT NULL DEFAULT '',
  target_per_bulan_interval1 double NOT NULL DEFAULT 0,
  year_awal_interval2 int NOT NULL DEFAULT 0,
  bulan_awal_interval2 varchar(100) NOT NULL DEFAULT '',
  year_akhir_interval2 int NOT NULL DEFAULT 0,
  bulan_akhir_interval2 varchar(100) NOT NULL DEFAULT '',
  target_per_bulan_interval2 double NOT NULL DEFAULT 0,
  masa_6bulan_100_bonus double NOT NULL DEFAULT 0,
  masa_6bulan_150_bonus double NOT NULL DEFAULT 0,
  masa_6bulan_200_bonus double NOT NULL DEFAULT 0,
  masa_6bulan_value_cummulative varchar(50) NOT NULL DEFAULT '',
  masa_12bulan_100_bonus double NOT NULL DEFAULT 0,
  masa_12bulan_150_bonus double NOT NULL DEFAULT 0,
  masa_12bulan_200_bonus double NOT NULL DEFAULT 0,
  masa_12bulan_value_cummulative varchar(50) NOT NULL DEFAULT '',
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE scheme_incentive_2in1 (
  incentive double NOT NULL DEFAULT 0,
  incentive_number varchar(50) NOT NULL DEFAULT '',
  mulai_achievement double NOT NULL DEFAULT 0,
  operator varchar(100) NOT NULL DEFAULT '',
  product varchar(100) NOT NULL DEFAULT '',
  sampai_achievement double NOT NULL DEFAULT 0
);
CREATE TABLE scheme_incentive_canvas (
  incentive_number varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE scheme_incentive_canvas_extra_target (
  incentive_number varchar(50) NOT NULL DEFAULT '',
  target_achievement double NOT NULL DEFAULT 0,
  nomor int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (nomor)
);
CREATE TABLE scheme_incentive_collector (
  category varchar(100) NOT NULL DEFAULT '',
  incentive double NOT NULL DEFAULT 0,
  incentive_number varchar(50) NOT NULL DEFAULT '',
  incentive_per varchar(100) NOT NULL DEFAULT '',
  mulai_angsuran int NOT NULL DEFAULT 0,
  nomor int NOT NULL AUTO_INCREMENT,
  non_target double NOT NULL DEFAULT 0,
  non_target_per varchar(100) NOT NULL DEFAULT '',
  operator_value_kuitansi varchar(100) NOT NULL DEFAULT '',
  sampai_angsuran double NOT NULL DEFAULT 0,
  value_kuitansi_atas double NOT NULL DEFAULT 0,
  value_kuitansi_bawah double NOT NULL DEFAULT 0,
  PRIMARY KEY (nomor)
);
CREATE TABLE scheme_incentive_collector_lain (
  incentive double NOT NULL DEFAULT 0,
  incentive_number varchar(50) NOT NULL DEFAULT '',
  kwitansi_value_botton varchar(100) NOT NULL DEFAULT '',
  kwitansi_value_up varchar(100) NOT NULL DEFAULT '',
  mulai_angsuran double NOT NULL DEFAULT 0,
  operator varchar(100) NOT NULL DEFAULT '',
  sampai_angsuran double NOT NULL DEFAULT 0
);
CREATE TABLE scheme_incentive_delivery (
  incentive double NOT NULL DEFAULT 0,
  incentive_number varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE scheme_incentive_demo LIKE scheme_incentive_2in1;
CREATE TABLE scheme_incentive_demo_booker LIKE scheme_incentive_2in1;
CREATE TABLE scheme_incentive_lain_2in1 (
  incentive double NOT NULL DEFAULT 0,
  incentive_number varchar(50) NOT NULL DEFAULT '',
  product varchar(100) NOT NULL DEFAULT '',
  title_incentive varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE scheme_incentive_lain_demo LIKE scheme_incentive_lain_2in1;
CREATE TABLE scheme_incentive_lain_demo_booker LIKE scheme_incentive_lain_2in1;
CREATE TABLE scheme_incentive_lain_tm (
  incentive double NOT NULL DEFAULT 0,
  incentive_number varchar(50) NOT NULL DEFAULT '',
  product varchar(100) NOT NULL DEFAULT '',
  title_incentive varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE scheme_incentive_tm (
  incentive double NOT NULL DEFAULT 0,
  incentive_number varchar(50) NOT NULL DEFAULT '',
  mulai_achievement double NOT NULL DEFAULT 0,
  operator varchar(100) NOT NULL DEFAULT '',
  product varchar(100) NOT NULL DEFAULT '',
  sampai_achievement double NOT NULL DEFAULT 0
);
CREATE TABLE scheme_incentive_tm_target (
  incentive double NOT NULL DEFAULT 0,
  incentive_number varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE scheme_incentive_verifikator_collection (
  incentive double NOT NULL DEFAULT 0,
  incentive_number varchar(50) NOT NULL DEFAULT '',
  mulai_angsuran double NOT NULL DEFAULT 0,
  sampai_angsuran double NOT NULL DEFAULT 0
);
CREATE TABLE scheme_incentive_verifikator_sp_verifikasi (
  incentive double NOT NULL DEFAULT 0,
  incentive_number varchar(50) NOT NULL DEFAULT '',
  mulai_value_sp int NOT NULL DEFAULT 0,
  operator varchar(100) NOT NULL DEFAULT '',
  sampai_value_sp varchar(100) NOT NULL DEFAULT '',
  sp_verifikasi varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE setoran_bank_checking (
  nomor varchar(100) NOT NULL DEFAULT '',
  nomor_urut_setoran varchar(50) NOT NULL DEFAULT '',
  tanggal_bank date NOT NULL DEFAULT '9998-12-31',
  jumlah_setoran_bank double NOT NULL DEFAULT 0,
  kode_bank varchar(50) NOT NULL DEFAULT '',
  nomor_rekening varchar(50) NOT NULL DEFAULT '',
  keterangan_setoran varchar(255) NOT NULL DEFAULT '',
  jumlah_pelunasan double NOT NULL DEFAULT 0,
  margin double NOT NULL DEFAULT 0,
  status varchar(10) NOT NULL DEFAULT '',
  cabang varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE setting_tampilan (
  tulisan_header varchar(255) NOT NULL DEFAULT '',
  tulisan_jalan varchar(255) NOT NULL DEFAULT ''
);
CREATE TABLE term (
  install_interval int NOT NULL DEFAULT 0,
  installment int NOT NULL DEFAULT 0,
  interval_unit varchar(100) NOT NULL DEFAULT '',
  note varchar(255) NOT NULL DEFAULT '',
  term_code varchar(50) NOT NULL DEFAULT '',
  term_name varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE truck (
  truck_number varchar(50) NOT NULL DEFAULT '',
  type_of_truck varchar(100) NOT NULL DEFAULT '',
  status varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse (
  warehouse_code varchar(50) NOT NULL DEFAULT '',
  warehouse_name varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_collector (
  kode_collector varchar(50) NOT NULL DEFAULT '',
  nama_collector varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_company (
  company_code varchar(50) NOT NULL DEFAULT '',
  company_name varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_coordinator (
  kode_coordinator varchar(50) NOT NULL DEFAULT '',
  nama_coordinator varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_deliveryman (
  deliveryman_code varchar(50) NOT NULL DEFAULT '',
  deliveryman_name varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_driver (
  driver_code varchar(50) NOT NULL DEFAULT '',
  driver_name varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_expedisi (
  expedisi_code varchar(50) NOT NULL DEFAULT '',
  expedisi_name varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_master_area_pengiriman (
  alamat varchar(255) NOT NULL DEFAULT '',
  area_pengiriman varchar(100) NOT NULL DEFAULT '',
  kode_cabang varchar(50) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_master_cabang (
  kode_cabang varchar(50) NOT NULL DEFAULT '',
  nama_cabang varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_master_inv_kwi (
  invoice int NOT NULL DEFAULT 0,
  kuitansi int NOT NULL DEFAULT 0,
  lhi int NOT NULL DEFAULT 0
);
CREATE TABLE warehouse_product (
  low_shortname varchar(100) NOT NULL DEFAULT '',
  product_code varchar(50) NOT NULL DEFAULT '',
  product_name varchar(100) NOT NULL DEFAULT '',
  taxable_product varchar(100) NOT NULL DEFAULT '',
  taxable_value double NOT NULL DEFAULT 0,
  top_shortname varchar(100) NOT NULL DEFAULT '',
  type_product varchar(100) NOT NULL DEFAULT '',
  unit varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_pusat (
  warehouse_code varchar(50) NOT NULL DEFAULT '',
  warehouse_name varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_staff (
  staff_code varchar(50) NOT NULL DEFAULT '',
  staff_name varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_supervisor (
  supervisor_code varchar(50) NOT NULL DEFAULT '',
  supervisor_name varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_supplier (
  supplier_code varchar(50) NOT NULL DEFAULT '',
  supplier_name varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_term (
  install_interval int NOT NULL DEFAULT 0,
  installment int NOT NULL DEFAULT 0,
  interval_unit varchar(100) NOT NULL DEFAULT '',
  note varchar(255) NOT NULL DEFAULT '',
  term_code varchar(50) NOT NULL DEFAULT '',
  term_name varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_truck (
  status varchar(100) NOT NULL DEFAULT '',
  truck_number varchar(50) NOT NULL DEFAULT '',
  type_of_truck varchar(100) NOT NULL DEFAULT ''
);
CREATE TABLE warehouse_verificator (
  verificator_code varchar(50) NOT NULL DEFAULT '',
  verificator_name varchar(100) NOT NULL DEFAULT ''
);

-- Copies with the columns of their table, in the same order: the code moves rows between them
-- with INSERT INTO x SELECT * FROM y (backup/restore, export/import between branches).
-- entry_actual_of_sales_item is filled from entry_sales_order_item the same way.
CREATE TABLE billing_backup LIKE billing;
CREATE TABLE billing_detail_backup LIKE billing_detail;
CREATE TABLE billing_detail_tampung LIKE billing_detail;
CREATE TABLE billing_pra_backup LIKE billing_pra;
CREATE TABLE billing_pra_tampung LIKE billing_pra;
CREATE TABLE billing_tampung LIKE billing;
-- filled with INSERT ... SELECT b.*, a.total_installment FROM billing a, billing_detail b
CREATE TABLE collection_target_billing_detail_tampung LIKE billing_detail;
ALTER TABLE collection_target_billing_detail_tampung ADD total_installment double NOT NULL DEFAULT 0;
CREATE TABLE collection_target_billing_detail_tampung2 LIKE collection_target_billing_detail_tampung;
CREATE TABLE collection_target_key_tampung LIKE collection_target_key;
CREATE TABLE customer_sub_tampung LIKE customer_sub;
CREATE TABLE customer_tampung LIKE customer;
CREATE TABLE cut_off_date_collector_tampung LIKE cut_off_date_collector;
CREATE TABLE cut_off_date_sales_tampung LIKE cut_off_date_sales;
CREATE TABLE deliveryman_tampung LIKE deliveryman;
CREATE TABLE entry_actual_of_sales_backup LIKE entry_actual_of_sales;
CREATE TABLE entry_actual_of_sales_backup_tampung LIKE entry_actual_of_sales;
CREATE TABLE entry_actual_of_sales_item LIKE entry_sales_order_item;
CREATE TABLE entry_actual_of_sales_item_backup LIKE entry_actual_of_sales_item;
CREATE TABLE entry_actual_of_sales_item_tampung LIKE entry_actual_of_sales_item;
CREATE TABLE entry_actual_of_sales_tampung LIKE entry_actual_of_sales;
CREATE TABLE entry_collection_backup LIKE entry_collection;
CREATE TABLE entry_collection_item_backup LIKE entry_collection_item;
CREATE TABLE entry_collection_item_tampung LIKE entry_collection_item;
CREATE TABLE entry_collection_tampung LIKE entry_collection;
CREATE TABLE entry_credit_notes_backup LIKE entry_credit_notes;
CREATE TABLE entry_credit_notes_detail_backup LIKE entry_credit_notes_detail;
CREATE TABLE entry_credit_notes_detail_tampung LIKE entry_credit_notes_detail;
CREATE TABLE entry_credit_notes_item_backup LIKE entry_credit_notes_item;
CREATE TABLE entry_credit_notes_item_tampung LIKE entry_credit_notes_item;
CREATE TABLE entry_credit_notes_tampung LIKE entry_credit_notes;
CREATE TABLE entry_deliveryman_assignment_backup LIKE entry_deliveryman_assignment;
CREATE TABLE entry_deliveryman_assignment_tampung LIKE entry_deliveryman_assignment;
CREATE TABLE entry_inventory_transactions_item_tampung LIKE entry_inventory_transactions_item;
CREATE TABLE entry_inventory_transactions_tampung LIKE entry_inventory_transactions;
CREATE TABLE entry_lembar_hasil_inkaso_backup LIKE entry_lembar_hasil_inkaso;
CREATE TABLE entry_lembar_hasil_inkaso_item_backup LIKE entry_lembar_hasil_inkaso_item;
CREATE TABLE entry_lembar_hasil_inkaso_item_tampung LIKE entry_lembar_hasil_inkaso_item;
CREATE TABLE entry_lembar_hasil_inkaso_tampung LIKE entry_lembar_hasil_inkaso;
CREATE TABLE entry_post_verification_order_backup LIKE entry_post_verification_order;
CREATE TABLE entry_post_verification_order_tampung LIKE entry_post_verification_order;
CREATE TABLE entry_sales_order_backup LIKE entry_sales_order;
CREATE TABLE entry_sales_order_item_backup LIKE entry_sales_order_item;
CREATE TABLE entry_sales_order_item_tampung LIKE entry_sales_order_item;
CREATE TABLE entry_sales_order_tampung LIKE entry_sales_order;
CREATE TABLE entry_verificator_assignment_backup LIKE entry_verificator_assignment;
CREATE TABLE entry_verificator_assignment_tampung LIKE entry_verificator_assignment;
CREATE TABLE helper_tampung LIKE helper;
CREATE TABLE inventory_product_tampung LIKE inventory_product;
CREATE TABLE log_admin_backup LIKE log_admin;
CREATE TABLE master_bank_tampung LIKE master_bank;
CREATE TABLE master_cabang_tampung LIKE master_cabang;
CREATE TABLE master_rekening_bank_tampung LIKE master_rekening_bank;
CREATE TABLE nomor_bank_backup LIKE nomor_bank;
CREATE TABLE nomor_bank_tampung LIKE nomor_bank;
CREATE TABLE operation_collector_tampung LIKE operation_collector;
CREATE TABLE operation_coordinator_tampung LIKE operation_coordinator;
CREATE TABLE operation_spv_tampung LIKE operation_spv;
CREATE TABLE operation_verificator_tampung LIKE operation_verificator;
CREATE TABLE outstanding_collection_detail_lock_tampung LIKE outstanding_collection_detail_lock;
CREATE TABLE outstanding_collection_lock_tampung LIKE outstanding_collection_lock;
CREATE TABLE piutang_tampung LIKE piutang;
CREATE TABLE price_list_tampung LIKE price_list;
CREATE TABLE product_set_tampung LIKE product_set;
CREATE TABLE product_tampung LIKE product;
CREATE TABLE sales_asm_tampung LIKE sales_asm;
CREATE TABLE sales_canvas_tampung LIKE sales_canvas;
CREATE TABLE sales_db_tampung LIKE sales_db;
CREATE TABLE sales_pd_tampung LIKE sales_pd;
CREATE TABLE sales_tm_tampung LIKE sales_tm;
CREATE TABLE sales_twoinone_tampung LIKE sales_twoinone;
CREATE TABLE setoran_bank_checking_tampung LIKE setoran_bank_checking;
CREATE TABLE term_tampung LIKE term;
CREATE TABLE truck_tampung LIKE truck;
CREATE TABLE warehouse_tampung LIKE warehouse;
-- Tables the code only empties or counts; their columns are not in this source.
CREATE TABLE incentive_bonus_collector_penampung (id int NOT NULL DEFAULT 0);
CREATE TABLE scheme_month_target_demo (bonus_number varchar(50) NOT NULL DEFAULT '');
CREATE TABLE outstanding_collection_detail LIKE outstanding_collection_detail_lock;

-- report_sales_order / report_sales_closing search "nomor = any (select nomor from entry_sales_item
-- where product_code/product_name like ...)": the items of a sales order.
CREATE VIEW entry_sales_item AS SELECT * FROM entry_sales_order_item;

-- f_terbilang(amount): the amount in Indonesian words, exactly as Terbilang1.Terbilang gives them
-- (process_approve_kwitansi.vb writes concat(f_terbilang(balance),' Rupiah') into billing_detail.terbilang,
-- the other paths Terbilang1.Terbilang(x) & " Rupiah"). The fraction is dropped; 0 is "Nol";
-- a negative amount is "Minus " and the words of its absolute value; each word capitalised;
-- 1000-1999 "Seribu ..."; 100-199 "Seratus ..."; 10 "Sepuluh", 11 "Sebelas", 12-19 "... Belas";
-- Juta/Miliar/Triliun always with a number ("Satu Juta"); a zero group is left out.
-- Amounts up to 999 Triliun (beyond that DOUBLE holds no exact whole rupiah anyway).
DELIMITER //
CREATE FUNCTION f_terbilang(x DOUBLE) RETURNS varchar(255) DETERMINISTIC
BEGIN
  DECLARE n DECIMAL(30,0) DEFAULT TRUNCATE(ABS(x), 0);
  DECLARE d DECIMAL(30,0) DEFAULT 1000000000000;
  DECLARE g, h, r INT;
  DECLARE w, s varchar(255) DEFAULT NULL;
  IF n = 0 THEN RETURN 'Nol'; END IF;
  WHILE d >= 1 DO
    SET g = IF(d = 1000000000000, n DIV d, (n DIV d) MOD 1000), h = g DIV 100, r = g MOD 100, w = NULL;
    IF g > 0 THEN
      IF h = 1 THEN SET w = 'Seratus';
      ELSEIF h > 1 THEN SET w = CONCAT(ELT(h, 'Satu','Dua','Tiga','Empat','Lima','Enam','Tujuh','Delapan','Sembilan'), ' Ratus');
      END IF;
      IF r >= 20 THEN
        SET w = CONCAT_WS(' ', w, ELT(r DIV 10, '','Dua','Tiga','Empat','Lima','Enam','Tujuh','Delapan','Sembilan'), 'Puluh',
                          ELT(r MOD 10, 'Satu','Dua','Tiga','Empat','Lima','Enam','Tujuh','Delapan','Sembilan'));
      ELSEIF r >= 12 THEN
        SET w = CONCAT_WS(' ', w, ELT(r - 10, '','Dua','Tiga','Empat','Lima','Enam','Tujuh','Delapan','Sembilan'), 'Belas');
      ELSEIF r > 0 THEN
        SET w = CONCAT_WS(' ', w, ELT(r, 'Satu','Dua','Tiga','Empat','Lima','Enam','Tujuh','Delapan','Sembilan','Sepuluh','Sebelas'));
      END IF;
      IF d = 1000 AND g = 1 THEN SET w = 'Seribu';
      ELSE SET w = CONCAT_WS(' ', w, CASE d WHEN 1000 THEN 'Ribu' WHEN 1000000 THEN 'Juta' WHEN 1000000000 THEN 'Miliar' WHEN 1000000000000 THEN 'Triliun' END);
      END IF;
      SET s = CONCAT_WS(' ', s, w);
    END IF;
    SET d = d DIV 1000;
  END WHILE;
  RETURN IF(TRUNCATE(x, 0) < 0, CONCAT('Minus ', s), s);
END//
DELIMITER ;
