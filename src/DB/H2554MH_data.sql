-- H2554MH 歩積み変更入力 サンプルマスタ (会社 1)
INSERT INTO m_system VALUES (1, 30, 1, 0, 1, 1, 0);
INSERT INTO m_tenpo VALUES (1, 1, '本店'), (1, 2, '駅前店'), (1, 3, '港町店'), (1, 5, '山手店');
INSERT INTO m_tanto VALUES (1, 1, '山田 太郎', 9, 0), (1, 2, '佐藤 花子', 5, 1234);
INSERT INTO m_bumon VALUES (1, 10, '食品', 2.00, 0), (1, 20, '日用品', 3.50, 10), (1, 30, '衣料', 0, 0);
INSERT INTO m_maker VALUES (1, 100, '山田食品'), (1, 200, '港製作所');
INSERT INTO m_siire VALUES (1, 1001, '東京商事'), (1, 1002, '大阪物産');
INSERT INTO m_sonota VALUES (1, 3, 1, '春夏'), (1, 3, 2, '秋冬'),
    (1, 6, 1, 'S'), (1, 6, 2, 'M'), (1, 6, 3, 'L'),
    (1, 8, 1, '白'), (1, 8, 2, '黒');
-- 商品 (店 1～3)　JAN はチェックデジット正
INSERT INTO m_syohn (kaisya, tenpo, jan, nm, bumon, maker, hinban, color, ssize, colono, sizeno, kisetu,
    teika, siire, ukins, ukin, dkins, dkin, sdkin, budumi_p, budumi_pkin, budumi_kin, budumi_flg)
SELECT 1, t.tenpo, p.jan, p.nm, p.bumon, p.maker, p.hinban, p.color, p.ssize, p.colono, p.sizeno, p.kisetu,
    p.teika, p.siire, p.teika, p.teika, p.sdkin, p.sdkin, p.sdkin, p.budumi_p, p.budumi_pkin, p.budumi_kin, p.budumi_flg
FROM (VALUES (1), (2), (3)) AS t(tenpo),
(VALUES
    (4901234567894, '醤油 1L',          10, 100, '',      '',   '',  0, 0, 0, 300, 1001, 1000, 2.00, 20, 5, 1),
    (4901234000018, 'Tシャツ 白 M',     30, 200, 'TS-100', '白', 'M', 1, 2, 1, 1980, 1002, 1000, 0,   0,  0, 0),
    (4901234000025, 'Tシャツ 黒 L',     30, 200, 'TS-100', '黒', 'L', 2, 3, 1, 1980, 1002, 1200, 3.00, 36, 0, 1),
    (4901234000032, 'セーター 白 M',    30, 200, 'SW-200', '白', 'M', 1, 2, 2, 4980, 1002, 2500, 0,   0,  0, 0),
    (4901234000049, '洗剤 詰替',        20, 100, '',      '',   '',  0, 0, 0, 398, 1001, 250,  1.00, 3,  0, 1),
    (49123456,      'ガム',             10, 100, '',      '',   '',  0, 0, 0, 100, 1001, 60,   0,   0,  2, 1)
) AS p(jan, nm, bumon, maker, hinban, color, ssize, colono, sizeno, kisetu, teika, siire, sdkin,
       budumi_p, budumi_pkin, budumi_kin, budumi_flg);
-- 削除済商品 (店 1 のみ)
INSERT INTO m_syohn (kaisya, tenpo, jan, nm, bumon, sdkin, deldate) VALUES (1, 1, 4901234000056, '廃番品', 10, 100, 20250101);
