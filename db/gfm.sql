-- Database gfm of the GPS server (this project's replacement for the server's database): the tables the
-- client's own SQL names, the tables the server (stubs/GpsServer) reads and writes, one super admin and a day of sample data.
-- Load as the MariaDB root user: mariadb -uroot < db/gfm.sql   (login: admin / admin123)
DROP DATABASE IF EXISTS gfm;
CREATE DATABASE gfm CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
CREATE DATABASE IF NOT EXISTS y2025 CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;  -- archive of suspended terminals
CREATE USER IF NOT EXISTS 'db_user'@'127.0.0.1' IDENTIFIED BY 'YOUR_DB_PASSWORD';
CREATE USER IF NOT EXISTS 'db_user'@'localhost' IDENTIFIED BY 'YOUR_DB_PASSWORD';
GRANT ALL PRIVILEGES ON gfm.* TO 'db_user'@'127.0.0.1';
GRANT ALL PRIVILEGES ON gfm.* TO 'db_user'@'localhost';
GRANT ALL PRIVILEGES ON y2025.* TO 'db_user'@'127.0.0.1';
GRANT ALL PRIVILEGES ON y2025.* TO 'db_user'@'localhost';
USE gfm;

CREATE TABLE users (
  id INT UNSIGNED NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `user` VARCHAR(15) NOT NULL UNIQUE,
  pass VARCHAR(15) NOT NULL,
  admin_level TINYINT UNSIGNED NOT NULL DEFAULT 0,      -- 0 user, 1 admin, 2 super admin
  grup VARCHAR(64) NOT NULL DEFAULT '',
  reports BIGINT UNSIGNED NOT NULL DEFAULT 1,           -- bit 0 route, bit i ReportType i
  `lock` TINYINT(1) NOT NULL DEFAULT 0,                 -- suspended
  data_min DATE NOT NULL DEFAULT '2012-01-01',
  deszapezire TINYINT(1) NOT NULL DEFAULT 0
);
CREATE TABLE users_terminals (
  id_user INT UNSIGNED NOT NULL,
  id_terminal INT UNSIGNED NOT NULL,
  PRIMARY KEY (id_user, id_terminal)
);
CREATE TABLE terminal_models (id TINYINT UNSIGNED NOT NULL PRIMARY KEY, model VARCHAR(32) NOT NULL, bit_pos TINYINT UNSIGNED NOT NULL);

-- Columns 1..31 in the order of the MTL message
CREATE TABLE terminals (
  id INT UNSIGNED NOT NULL AUTO_INCREMENT PRIMARY KEY,
  imei BIGINT UNSIGNED NOT NULL UNIQUE,
  name VARCHAR(64) NOT NULL,
  tip VARCHAR(3) NOT NULL DEFAULT 'FM',
  id_model TINYINT UNSIGNED NOT NULL DEFAULT 1,
  extra_save VARCHAR(512) NOT NULL DEFAULT '1;66;199;240;258;259',
  grup VARCHAR(64) NOT NULL DEFAULT '',
  driver_name VARCHAR(64) NOT NULL DEFAULT '',
  driver_tel VARCHAR(32) NOT NULL DEFAULT '',
  min_distance SMALLINT UNSIGNED NOT NULL DEFAULT 100,
  min_stand TINYINT UNSIGNED NOT NULL DEFAULT 3,
  engine_run SMALLINT UNSIGNED NOT NULL DEFAULT 0,
  odometru SMALLINT UNSIGNED NOT NULL DEFAULT 0,
  ind_cor_odo FLOAT NOT NULL DEFAULT 0,
  fuel_level SMALLINT UNSIGNED NOT NULL DEFAULT 0,
  ind_cor_refuel FLOAT NOT NULL DEFAULT 0,
  total_fuel SMALLINT UNSIGNED NOT NULL DEFAULT 0,
  ind_cor_total_fuel FLOAT NOT NULL DEFAULT 0,
  total_hours SMALLINT UNSIGNED NOT NULL DEFAULT 0,
  prag_ignora_dif SMALLINT UNSIGNED NOT NULL DEFAULT 120,
  nr_val_medie TINYINT UNSIGNED NOT NULL DEFAULT 3,
  nr_val_norm TINYINT UNSIGNED NOT NULL DEFAULT 25,
  cap_tank SMALLINT UNSIGNED NOT NULL DEFAULT 0,
  consum_mediu_norm FLOAT NOT NULL DEFAULT 0,
  tip_norma TINYINT UNSIGNED NOT NULL DEFAULT 0,
  io_stil_c VARCHAR(64) NOT NULL DEFAULT '',
  redirect TINYINT(1) NOT NULL DEFAULT 0,
  nr_vagon VARCHAR(32) NOT NULL DEFAULT '',
  tip_vehicul TINYINT UNSIGNED NOT NULL DEFAULT 0,
  uit_codes VARCHAR(1024) NULL,
  cui VARCHAR(32) NOT NULL DEFAULT '',
  na TINYINT(1) NOT NULL DEFAULT 0,                     -- 1 = suspended/removed: not listed
  `lock` TINYINT(1) NOT NULL DEFAULT 0,
  ht TINYINT(1) NOT NULL DEFAULT 0,
  data_susped DATE NULL
);
-- Template of the per-terminal tables terminal_<id>_data; `date` is UTC, the column order is fixed by the client's SQL
CREATE TABLE terminal_data_model (
  `date` DATETIME NOT NULL PRIMARY KEY,
  lon DOUBLE NOT NULL,
  lat DOUBLE NOT NULL,
  speed SMALLINT UNSIGNED NOT NULL DEFAULT 0,
  io VARCHAR(2048) NOT NULL                             -- id:value;id:value
);
CREATE TABLE terminals_norm_alim (
  id INT UNSIGNED NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_term INT UNSIGNED NOT NULL, `date` DATE NOT NULL, val DECIMAL(10,2) NOT NULL, tip CHAR(1) NOT NULL  -- S stock, A added, R returned
);
CREATE TABLE terminal_dislocari (id_terminal INT UNSIGNED NOT NULL PRIMARY KEY, baza VARCHAR(64) NOT NULL);
CREATE TABLE tokens (token VARCHAR(32) NOT NULL, id_terminal INT UNSIGNED NOT NULL, data_limit DATE NOT NULL, PRIMARY KEY (token, id_terminal));

CREATE TABLE io_common (                                -- lang: MyLanguageType (41 ro, 8 en, 23 it)
  tip VARCHAR(3) NOT NULL, id SMALLINT UNSIGNED NOT NULL, lang TINYINT UNSIGNED NOT NULL DEFAULT 8,
  name VARCHAR(64) NOT NULL, val_names VARCHAR(1024) NOT NULL DEFAULT '', for_models TINYINT UNSIGNED NOT NULL DEFAULT 255,
  PRIMARY KEY (lang, tip, id, for_models)
);
CREATE TABLE io_custom (
  id_term INT UNSIGNED NOT NULL, id SMALLINT UNSIGNED NOT NULL, name VARCHAR(64) NOT NULL,
  val_names VARCHAR(1024) NOT NULL DEFAULT '', function_text VARCHAR(255) NOT NULL DEFAULT '', alarm_text VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (id_term, id)
);
CREATE TABLE norm_common (tip VARCHAR(3) NOT NULL, id SMALLINT UNSIGNED NOT NULL, min_value INT NOT NULL, max_value INT NOT NULL,
  for_models TINYINT UNSIGNED NOT NULL DEFAULT 255, PRIMARY KEY (tip, id, for_models));
CREATE TABLE norm_custom (id_term INT UNSIGNED NOT NULL, id SMALLINT UNSIGNED NOT NULL, min_value INT NOT NULL, max_value INT NOT NULL,
  PRIMARY KEY (id_term, id));

CREATE TABLE poi_circle (id INT UNSIGNED NOT NULL PRIMARY KEY, name VARCHAR(128) NOT NULL, lon DOUBLE NOT NULL, lat DOUBLE NOT NULL,
  radius INT UNSIGNED NOT NULL, category VARCHAR(64) NOT NULL DEFAULT '', `lock` TINYINT(1) NOT NULL DEFAULT 0);
CREATE TABLE poi_poly (id INT UNSIGNED NOT NULL, nr_punct INT UNSIGNED NOT NULL, name VARCHAR(128) NOT NULL, lon DOUBLE NOT NULL,
  lat DOUBLE NOT NULL, category VARCHAR(64) NOT NULL DEFAULT '', `lock` TINYINT(1) NOT NULL DEFAULT 0, PRIMARY KEY (id, nr_punct));
CREATE TABLE postcodes (id INT UNSIGNED NOT NULL AUTO_INCREMENT PRIMARY KEY, code VARCHAR(16) NOT NULL, lon DOUBLE NOT NULL,
  lat DOUBLE NOT NULL, min_zoom TINYINT UNSIGNED NOT NULL DEFAULT 12, max_zoom TINYINT UNSIGNED NOT NULL DEFAULT 18, text_size TINYINT NOT NULL DEFAULT 10);
CREATE TABLE km_posts (id INT UNSIGNED NOT NULL AUTO_INCREMENT PRIMARY KEY, lon_enc INT UNSIGNED NOT NULL, lat_enc INT UNSIGNED NOT NULL,
  drum VARCHAR(32) NOT NULL, km SMALLINT UNSIGNED NOT NULL, judet VARCHAR(3) NOT NULL, tip_drum VARCHAR(2) NOT NULL, localitate VARCHAR(64) NOT NULL DEFAULT '');

CREATE TABLE drivers (id INT NOT NULL PRIMARY KEY, name VARCHAR(64) NOT NULL);
CREATE TABLE documents (id_term INT UNSIGNED NOT NULL, id_doc TINYINT UNSIGNED NOT NULL, name VARCHAR(45) NOT NULL,
  data_exp INT UNSIGNED NOT NULL, alert TINYINT(1) NOT NULL DEFAULT 1, PRIMARY KEY (id_term, id_doc));  -- data_exp: seconds since 2010-01-01 (local)
CREATE TABLE scheduled_events (id_term INT UNSIGNED NOT NULL, id_ev INT UNSIGNED NOT NULL, eveniment VARCHAR(64) NOT NULL,
  km_expira INT UNSIGNED NOT NULL, interval_km INT UNSIGNED NOT NULL DEFAULT 0, alert TINYINT(1) NOT NULL DEFAULT 1, PRIMARY KEY (id_term, id_ev));
CREATE TABLE messages (id INT UNSIGNED NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_user INT UNSIGNED NULL,                            -- recipient; NULL = sent by a user (SMA)
  text VARCHAR(1024) NOT NULL, created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP, read_at DATETIME NULL, read_note VARCHAR(128) NULL);

-- UIT transport codes, read and written directly by frmCodUIT; column order fixed by frmCodUIT.Editing.vb
CREATE TABLE uit_codes (
  id INT UNSIGNED NOT NULL PRIMARY KEY, uit_code VARCHAR(32) NOT NULL DEFAULT '', tr_cod VARCHAR(32) NOT NULL DEFAULT '',
  tr_den VARCHAR(128) NOT NULL DEFAULT '', nr_veh VARCHAR(64) NOT NULL DEFAULT '', nr_rem1 VARCHAR(64) NOT NULL DEFAULT '',
  id_term INT UNSIGNED NOT NULL DEFAULT 0, data_transp DATETIME NOT NULL, data_exp_uit DATETIME NOT NULL,
  loc_start VARCHAR(255) NOT NULL DEFAULT '', loc_start_alt VARCHAR(255) NOT NULL DEFAULT '', incarcat TINYINT(1) NOT NULL DEFAULT 0,
  tip_incarcare VARCHAR(64) NOT NULL DEFAULT '', cond_incarcare VARCHAR(128) NOT NULL DEFAULT '', loc_final VARCHAR(255) NOT NULL DEFAULT '',
  loc_final_alt VARCHAR(255) NOT NULL DEFAULT '', realizat TINYINT(1) NOT NULL DEFAULT 0, tip_realizare VARCHAR(64) NOT NULL DEFAULT '',
  cond_realizare VARCHAR(128) NOT NULL DEFAULT '', foto1 VARCHAR(255) NOT NULL DEFAULT '', den_decl VARCHAR(128) NOT NULL DEFAULT '',
  generat_auto TINYINT(1) NOT NULL DEFAULT 0, cod_decl VARCHAR(32) NULL
);

-- ---------------------------------------------------------------- first login and sample data
INSERT INTO users (`user`, pass, admin_level, grup, reports, data_min) VALUES ('admin', 'admin123', 2, 'Transport', 262143, '2012-01-01');
INSERT INTO terminal_models VALUES (1, 'FM1100', 0), (2, 'FM4200', 1), (3, 'EC8000', 2);
INSERT INTO terminals (id, imei, name, tip, id_model, extra_save, grup, driver_name, driver_tel, engine_run, fuel_level, cap_tank, consum_mediu_norm, tip_norma, cui)
VALUES (1, 356307042441013, 'B-01-GFM', 'FM', 1, '1;9;66;199;240;255;256;258;259', 'Transport', 'Ion Pop', '0722000001', 1, 9, 400, 30, 1, 'RO123456'),
       (2, 356307042441021, 'B-02-GFM', 'FM', 1, '1;9;66;199;240;255;256;258;259', 'Transport', 'Ana Dan', '0722000002', 1, 9, 400, 30, 1, 'RO123456');
-- Records come every 5 minutes: a stop counts from 10 minutes; terminal 1 reports its driving style on IO 1 and 240.
UPDATE terminals SET min_stand = 10;
UPDATE terminals SET io_stil_c = '1;240' WHERE id = 1;
-- The attendance register (CondicaPrezenta) asks for the records of terminal 'GCP': the clock-in device, not listed,
-- whose records carry the employee id as their first IO value.
INSERT INTO terminals (id, imei, name, grup, na) VALUES (3, 356307042441039, 'GCP', 'Transport', 1);
INSERT INTO users_terminals VALUES (1, 1), (1, 2), (1, 3);
CREATE TABLE terminal_3_data LIKE terminal_data_model;
INSERT INTO terminal_3_data VALUES (UTC_DATE() - INTERVAL 1 DAY + INTERVAL 7 HOUR, 26.1025, 44.4268, 0, '1:1001'),
  (UTC_DATE() - INTERVAL 1 DAY + INTERVAL 8 HOUR, 26.1025, 44.4268, 0, '1:1002'),
  (UTC_DATE() - INTERVAL 1 DAY + INTERVAL 930 MINUTE, 26.1025, 44.4268, 0, '1:1001'),
  (UTC_DATE() - INTERVAL 1 DAY + INTERVAL 16 HOUR, 26.1025, 44.4268, 0, '1:1002');
CREATE TABLE terminal_1_data LIKE terminal_data_model;
CREATE TABLE terminal_2_data LIKE terminal_data_model;
-- Yesterday (UTC) every 5 min: parked at the depot until 06:00, drives east to the POI 'Client Alfa' (06:00-09:00), stops there
-- with the engine off (09:00-10:00, alarm at 09:30), refuels with the engine on (10:00-10:15), drives back (10:15-13:15), parked after.
-- IO: 1 ignition, 9 fuel level, 66 supply mV, 199 distance m, 240 movement, 255/256 alarm, 258 direction, 259 satellites
INSERT INTO terminal_1_data
WITH RECURSIVE m(n) AS (SELECT 0 UNION ALL SELECT n + 5 FROM m WHERE n < 1435),
p AS (SELECT n, CASE WHEN n >= 360 AND n < 540 THEN 1 WHEN n >= 615 AND n < 795 THEN 2 ELSE 0 END AS mv,
  CASE WHEN n < 360 THEN 0 WHEN n < 540 THEN (n - 360) / 180 WHEN n < 615 THEN 1 WHEN n < 795 THEN 1 - (n - 615) / 180 ELSE 0 END AS f FROM m)
SELECT UTC_DATE() - INTERVAL 1 DAY + INTERVAL n MINUTE, 26.1025 + 0.3 * f, 44.4268 + 0.05 * f, IF(mv > 0, 60, 0),
  CONCAT('1:', IF(mv > 0 OR (n >= 600 AND n < 615), 1, 0), ';9:',
         CASE WHEN n < 360 THEN 300 WHEN n < 600 THEN 300 - ROUND(40 * f) WHEN n < 615 THEN 600 WHEN n < 795 THEN 560 + ROUND(40 * f) ELSE 520 END,
         ';66:', IF(mv > 0 OR (n >= 600 AND n < 615), 28000, 13000), ';199:', IF(mv > 0, 5000, 0), ';240:', IF(mv > 0, 1, 0),
         IF(n = 570, ';255:1;256:2', ';256:0'), ';258:', IF(mv = 1, 80, IF(mv = 2, 260, 0)), ';259:9')
FROM p;
INSERT INTO terminal_2_data SELECT `date` + INTERVAL 30 MINUTE, lon + 0.05, lat - 0.1, speed, io FROM terminal_1_data;
INSERT INTO terminals_norm_alim (id_term, `date`, val, tip) VALUES (1, UTC_DATE() - INTERVAL 1 DAY, 300, 'S'), (1, UTC_DATE() - INTERVAL 1 DAY, 300, 'A');

INSERT INTO io_common (tip, id, lang, name, val_names) VALUES
  ('FM', 1, 8, 'Stare Contact', '0:Oprit;1:Pornit'), ('FM', 9, 8, 'Nivel Combustibil', ''), ('FM', 66, 8, 'Tensiune Baterie', ''),
  ('FM', 199, 8, 'Odometru Virtual', ''), ('FM', 240, 8, 'Senzor Miscare', '0:Stationar;1:Miscare'), ('FM', 255, 8, 'Eveniment Alarma', ''),
  ('FM', 256, 8, 'Alarma', '0:Normal;2:Alarma'), ('FM', 258, 8, 'Directie', ''), ('FM', 259, 8, 'Sateliti', ''),
  ('RT', 5, 8, 'Stare Contact', '0:Oprit;1:Pornit'), ('RT', 29, 8, 'Tensiune Baterie', ''), ('RT', 77, 8, 'Odometru Virtual', ''),
  ('RT', 173, 8, 'Senzor Miscare', '');
INSERT INTO io_custom (id_term, id, name, val_names, function_text, alarm_text) VALUES (1, 9, 'Combustibil', '', 'x', '');
INSERT INTO norm_common (tip, id, min_value, max_value) VALUES ('FM', 9, 0, 1000);
INSERT INTO norm_custom VALUES (1, 9, 0, 1000);

INSERT INTO poi_circle VALUES (1, 'Depou', 26.1025, 44.4268, 300, 'Baza', 0), (2, 'Client Alfa', 26.4025, 44.4768, 500, 'Clienti', 0);
INSERT INTO poi_poly VALUES (1, 1, 'Parcare Nord', 26.1500, 44.4500, 'Baza', 0), (1, 2, 'Parcare Nord', 26.1600, 44.4500, 'Baza', 0),
  (1, 3, 'Parcare Nord', 26.1600, 44.4400, 'Baza', 0), (1, 4, 'Parcare Nord', 26.1500, 44.4400, 'Baza', 0);
INSERT INTO postcodes (code, lon, lat) VALUES ('010011', 26.1000, 44.4350), ('077190', 26.4000, 44.4800);
INSERT INTO km_posts (lon_enc, lat_enc, drum, km, judet, tip_drum, localitate) VALUES (938792051, 123210987, 'DN1', 12, 'IF', 'DN', 'Otopeni');
INSERT INTO drivers VALUES (1001, 'Ion Pop'), (1002, 'Ana Dan');
INSERT INTO documents VALUES (1, 1, 'ITP', TIMESTAMPDIFF(SECOND, '2010-01-01', CURDATE() + INTERVAL 1 YEAR), 1);
INSERT INTO scheduled_events VALUES (1, 1, 'Revizie', 500000, 15000, 1);
INSERT INTO terminal_dislocari VALUES (1, 'Baza Bucuresti');
INSERT INTO uit_codes (id, uit_code, tr_cod, tr_den, nr_veh, id_term, data_transp, data_exp_uit, loc_start, loc_final)
VALUES (12345678, '8A1B2C3D4E5F6G7H', 'RO123456', 'Transport SRL', 'B-01-GFM', 1, UTC_DATE(), UTC_DATE() + INTERVAL 5 DAY, 'Bucuresti', 'Ploiesti');
