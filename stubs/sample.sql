-- Sample master data (stand-in): stands in for the masters that the suite's other programs keep
-- (stores, staff, makers, items, products, その他名). No discount (HINWARI/HINWANM) rows.

-- 店舗 (会社 1)
insert into TENPO (KAISYA, CD, NM) values (1, 1, '本店');
insert into TENPO (KAISYA, CD, NM) values (1, 2, '駅前店');
insert into TENPO (KAISYA, CD, NM) values (1, 3, '郊外店');

-- 担当者
insert into TANTO (KAISYA, CD, NM, PASSWD, TLEVEL) values (1, 1, '山田 太郎', 0, 9);
insert into TANTO (KAISYA, CD, NM, PASSWD, TLEVEL) values (1, 2, '佐藤 花子', 1234, 5);

-- メーカー
insert into MAKER (KAISYA, CD, NM) values (1, 1, '東京衣料');
insert into MAKER (KAISYA, CD, NM) values (1, 2, '大阪繊維');
insert into MAKER (KAISYA, CD, NM) values (1, 3, '京都雑貨');

-- 部門/アイテム
insert into BUMON (KAISYA, CD, NM) values (1, 1, 'トップス');
insert into BUMON (KAISYA, CD, NM) values (1, 2, 'ボトムス');
insert into BUMON (KAISYA, CD, NM) values (1, 3, '小物');

-- 商品 (KAISYA, TENPO, MAKER, HINBAN, NM, BUMON, DKIN, DKINS, UKIN, UKINS, ZKOSU, DELDATE)
insert into SYOHN values (1, 1, 1, 'A-1001', 'ブラウス 白', 1, 900, 900, 1980, 1980, 5, 0);
insert into SYOHN values (1, 1, 1, 'A-1002', 'ブラウス 紺', 1, 900, 900, 1980, 1980, 3, 0);
insert into SYOHN values (1, 1, 1, 'A-1003', 'Tシャツ', 1, 450, 450, 998, 998, 12, 0);
insert into SYOHN values (1, 1, 1, 'A-1004', 'カーディガン', 1, 1400, 1400, 3000, 3000, 0, 0);
insert into SYOHN values (1, 1, 1, 'A-1005', 'ブラウス 旧型', 1, 800, 800, 1980, 1980, 2, 20250101);
insert into SYOHN values (1, 1, 1, 'A-2001', 'チノパンツ', 2, 1400, 1400, 3000, 3000, 4, 0);
insert into SYOHN values (1, 1, 2, 'B-2001', 'スカート', 2, 1300, 1300, 3000, 3000, 6, 0);
insert into SYOHN values (1, 1, 3, 'C-3001', 'ソックス', 3, 400, 400, 998, 998, 20, 0);
insert into SYOHN values (1, 2, 1, 'A-1001', 'ブラウス 白', 1, 900, 900, 1980, 1980, 2, 0);
insert into SYOHN values (1, 2, 1, 'A-1003', 'Tシャツ', 1, 450, 450, 998, 998, 0, 0);
insert into SYOHN values (1, 2, 2, 'B-2001', 'スカート', 2, 1300, 1300, 3000, 3000, 3, 0);

-- その他名 (999/40 商品店舗ロック日付, 999/65 割引端数処理)
insert into SNAME (KAISYA, MAIN, SUB, NM, VALUE1) values (1, 999, 40, '商品店舗ロック日付', 0);
insert into SNAME (KAISYA, MAIN, SUB, NM, VALUE1) values (1, 999, 65, '割引端数処理', 0);

commit;
