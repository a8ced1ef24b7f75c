-- Stand-in master data for the PostgreSQL stand-in database: one company, two stores, staff,
-- departments, reasons, colours, sizes and products. No slips.
INSERT INTO KAISYA (CD, NM, HASU_SYORI, ROUND_BAIKA, NEBIKI_HASU, SENMONTEN, COLOR_NAME_TYPE, SIZE_NAME_TYPE, SYOHN_TENPO_LOCK)
VALUES (1, '見本商事', 0, 1, 1, 0, 0, 0, 0);

INSERT INTO TENPO (KAISYA, CD, NM) VALUES (1, 1, '本店'), (1, 2, '駅前店');

INSERT INTO TANTO (KAISYA, CD, NM, PASSWORD, TLEVEL) VALUES (1, 1, '山田太郎', 0, 9), (1, 2, '佐藤花子', 1234, 1);

INSERT INTO BUMON (KAISYA, CD, NM, URITAX, TAXRITU, ZKUBN) VALUES
    (1, 10, '食品', 1, 8, 0), (1, 20, '雑貨', 2, 10, 0), (1, 30, '免税品', 0, 0, 0), (1, 40, '売変対象外', 1, 10, 3);

INSERT INTO KBN_MST (KAISYA, KBN, CD, NM) VALUES
    (1, 39, 1, '季節品'), (1, 39, 2, '見切り'), (1, 39, 3, '破損'),
    (1, 8, 1, '赤'), (1, 8, 2, '青'), (1, 6, 1, 'S'), (1, 6, 2, 'M');

INSERT INTO SYOHN (KAISYA, TENPO, CD, NM, HINBAN, BUMON, COLOR, SSIZE, COLONO, SIZENO, ZKOSU, DKIN, DKINS, UKIN, UKINS, URITAX, DELDATE)
SELECT 1, T.TENPO, P.* FROM (VALUES
    (1001, '緑茶ペットボトル', 'H-1001', 10, '赤', 'S', 1, 1, 5, 600, 648, 1000, 1080, 1, 0),
    (1002, 'ハンドタオル', 'H-1002', 20, '青', 'M', 2, 2, 10, 300, 330, 500, 500, 2, 0),
    (1003, '記念メダル', 'H-1003', 30, '赤', 'M', 1, 2, 3, 200, 200, 300, 300, 0, 0),
    (1004, 'クッキー詰合せ', 'H-1004', 10, '青', 'S', 2, 1, 7, 300, 324, 500, 540, 9, 0),
    (1005, '廃番菓子', 'H-1005', 10, '赤', 'S', 1, 1, 2, 100, 108, 200, 216, 1, 20240101),
    (1006, '商品券', 'H-1006', 40, '青', 'M', 2, 2, 4, 500, 550, 1000, 1100, 9, 0)
) AS P (CD, NM, HINBAN, BUMON, COLOR, SSIZE, COLONO, SIZENO, ZKOSU, DKIN, DKINS, UKIN, UKINS, URITAX, DELDATE)
CROSS JOIN (VALUES (1), (2)) AS T (TENPO);

INSERT INTO SYOHN (KAISYA, TENPO, CD, NM, HINBAN, BUMON, COLOR, SSIZE, COLONO, SIZENO, ZKOSU, DKIN, DKINS, UKIN, UKINS, URITAX, DELDATE)
SELECT 1, 1, N, '明細商品' || (N - 2000), 'H-' || N, 10, '赤', 'S', 1, 1, N - 2000, 60 * (N - 2000), 64.8 * (N - 2000), 100 * (N - 2000), 108 * (N - 2000), 1, 0
FROM generate_series(2001, 2013) AS N;
