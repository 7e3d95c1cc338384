-- Stand-in for the ORCA database: only the tables and columns that the program's SQL reads,
-- with a few sample patients to try it with. tbl_syskanri stands in for the payment-method
-- master (kanricd '1041': kbncd = code, kanritbl = name).
SET client_min_messages = warning;
DROP TABLE IF EXISTS tbl_ptinf, tbl_ptnum, tbl_jyurrk, tbl_syskanri;

CREATE TABLE tbl_ptinf (
    ptid        bigint PRIMARY KEY,
    kananame    varchar(100),
    name        varchar(100),
    sex         char(1),
    birthday    char(8),
    office_name varchar(100),
    office_tel  varchar(15),
    kisei_name  varchar(100),
    kisei_tel   varchar(15),
    nyukin_hoho char(2)
);
CREATE TABLE tbl_ptnum (ptid bigint, ptnum varchar(20));
CREATE TABLE tbl_jyurrk (ptid bigint, sryymd char(8), nyugaikbn char(1));
CREATE TABLE tbl_syskanri (kanricd char(4), kbncd varchar(8), kanritbl varchar(200));

INSERT INTO tbl_syskanri VALUES
    ('1041', '01', '現金'),
    ('1041', '02', '振込'),
    ('1041', '03', '口座振替'),
    ('1001', '01', '入金方法ではない');

INSERT INTO tbl_ptinf VALUES
    (1, 'ヤマダ タロウ', '山田 太郎', '1', '19650402', '山田商事', '03-1111-1111', '山田 一郎', '0791-11-1111', '01'),
    (2, 'ヤマダ ハナコ', '山田 花子', '2', '19700415', '大和運輸', '03-2222-2222', '', '', '02'),
    (3, 'サトウ イチロウ', '佐藤 一郎', '1', '19890108', '佐藤建設', '06-3333-3333', '佐藤 次郎', '0792-33-3333', '01'),
    (4, 'スズキ ケイコ', '鈴木 恵子', '2', '19890107', '', '', '鈴木 一', '0793-44-4444', '03'),
    (5, 'タナカ ジロウ', '田中 次郎', '1', '20190501', '', '', '', '', '01'),
    (6, 'イトウ サクラ', '伊藤 さくら', '2', '20190430', '伊藤商店', '03-6666-6666', '', '', '02'),
    (7, 'カトウ ミツル', '加藤 満', '1', '19300612', 'O''Neil商会', '045-777-7777', '', '', '01');

INSERT INTO tbl_ptnum VALUES
    (1, '00001'), (2, '00002'), (3, '00012'), (4, '00102'), (5, '00023'), (6, '00035'), (7, '00042');

INSERT INTO tbl_jyurrk VALUES
    (1, '20261101', '2'), (1, '20261120', '2'), (1, '20260901', '1'),
    (2, '20261015', '2'),
    (3, '20260805', '2'), (3, '20261201', '1'),
    (4, '20261120', '2'),
    (5, '20250310', '2'),
    (6, '20261130', '2');
