-- Sample data for company 1, store 1, terminal 1: purchases early this month and sales over the
-- ten weeks that follow, dated from the day it is loaded.
INSERT INTO SYSTM VALUES (1, 3, 0, 0);
INSERT INTO TANTO VALUES (1, 1, '山田 太郎');
INSERT INTO SNAME VALUES (1, 999, 48, 'JANヘッド', '', 49), (1, 999, 49, 'カラー区分', '', 0), (1, 999, 50, 'サイズ区分', '', 0),
                         (1, 999, 329, '画像パス', 'images\', 0), (1, 999, 330, 'メーカー/仕入先', '', 0),
                         (1, 8, 1, 'ブラック', '', 0), (1, 8, 2, 'ホワイト', '', 0), (1, 6, 1, 'S', '', 0), (1, 6, 2, 'M', '', 0);
INSERT INTO MAKER VALUES (1, 101, 'サンプル衣料'), (1, 102, 'テスト靴下');
INSERT INTO SIIRE VALUES (1, 201, '東京商事'), (1, 202, '大阪物産');
INSERT INTO BUMON VALUES (1, 10, '紳士衣料', 1), (1, 20, '婦人衣料', 1), (1, 30, '靴下', 2);
INSERT INTO SYOHN (KAISYA, CD, MAKER, BUMON, SIIRE, HINBAN, UKIN, TEIKA, COLONO, SIZENO, COLOR, SSIZE) VALUES
  (1, 4900000000011, 101, 10, 201, 'A-100', 2900, 3900, 1, 1, 'BK', 'S'),
  (1, 4900000000012, 101, 10, 201, 'A-100', 2900, 3900, 1, 2, 'BK', 'M'),
  (1, 4900000000013, 101, 10, 201, 'A-100', 2900, 3900, 2, 2, 'WH', 'M'),
  (1, 4900000000021, 101, 20, 202, 'B-200', 4900, 5900, 3, 0, 'RD', ' '),
  (1, 4900000000031, 102, 30, 202, 'S-300', 500, 700, 0, 0, ' ', ' ');
WITH P(JAN, D, KOSU) AS (VALUES (4900000000011, 2, 10), (4900000000012, 2, 20), (4900000000013, 3, 10), (4900000000021, 4, 8), (4900000000031, 5, 50))
INSERT INTO SITZM (KAISYA, TENPO, JAN, S_DATE, KUBN, MKUBN, KOSU)
  SELECT 1, 1, JAN, CAST(strftime('%Y%m%d', 'now', 'localtime', 'start of month', '+' || D || ' days') AS INTEGER), 1, 0, KOSU FROM P;
WITH S(JAN, D, KOSU) AS (VALUES (4900000000011, 3, 2), (4900000000011, 10, 3), (4900000000011, 24, 1), (4900000000012, 6, 5),
                                (4900000000012, 20, 6), (4900000000012, 40, 4), (4900000000013, 12, 1), (4900000000021, 8, 2),
                                (4900000000021, 30, 3), (4900000000021, 60, 3), (4900000000031, 7, 10), (4900000000031, 14, 10),
                                (4900000000031, 21, 10), (4900000000031, 28, 10))
INSERT INTO URIAGE (KAISYA, TENPO, JAN, S_DATE, SYUTOKU, KOSU)
  SELECT 1, 1, JAN, CAST(strftime('%Y%m%d', 'now', 'localtime', 'start of month', '+' || D || ' days') AS INTEGER), 1, KOSU FROM S;
