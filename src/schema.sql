-- elmeTra schema: the server database cpm (versions and the clinics' applied conversions)
-- and the clinic's local database. Run again, it adds only what is missing.
CREATE DATABASE IF NOT EXISTS cpm CHARACTER SET utf8mb4;
CREATE TABLE IF NOT EXISTS cpm.versionlist (
    vl_version VARCHAR(20) NOT NULL,
    vl_gubun VARCHAR(3) NOT NULL,
    vl_note TEXT,
    vl_date DATETIME NOT NULL,
    vl_conversion TEXT,
    PRIMARY KEY (vl_version, vl_gubun, vl_date)
) DEFAULT CHARSET = utf8mb4;
CREATE TABLE IF NOT EXISTS cpm.versionlist_test LIKE cpm.versionlist;
CREATE TABLE IF NOT EXISTS cpm.proupdate (
    p_yoyangkiho VARCHAR(20) NOT NULL,
    p_etc1 VARCHAR(20),
    p_ymd DATETIME
) DEFAULT CHARSET = utf8mb4;

CREATE DATABASE IF NOT EXISTS clinic CHARACTER SET utf8mb4;
CREATE TABLE IF NOT EXISTS clinic.client_setup (
    cs_group VARCHAR(4) NOT NULL,
    cs_code VARCHAR(4) NOT NULL,
    cs_value VARCHAR(100),
    PRIMARY KEY (cs_group, cs_code)
) DEFAULT CHARSET = utf8mb4;
CREATE TABLE IF NOT EXISTS clinic.clinic (
    c_yoyangkiho VARCHAR(20) NOT NULL PRIMARY KEY,
    c_name VARCHAR(100)
) DEFAULT CHARSET = utf8mb4;

-- This clinic and two versions to convert to.
INSERT IGNORE INTO clinic.clinic VALUES ('12345678', '샘플의원');
INSERT IGNORE INTO cpm.versionlist VALUES
    ('V00020001', '001', '메모 테이블을 만듭니다.', '2026-01-05 09:00:00',
     'CREATE TABLE IF NOT EXISTS memo (m_text VARCHAR(100)); INSERT INTO memo VALUES (''V00020001'')'),
    ('V00020002', '001', '메모를 한 줄 더 넣습니다.', '2026-02-10 09:00:00', 'INSERT INTO memo VALUES (''V00020002'')');
