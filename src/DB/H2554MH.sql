-- H2554MH 歩積み変更入力 PostgreSQL スキーマ (Oracle サーバーの代わり)
CREATE TABLE m_system (
    kaisya integer PRIMARY KEY,
    max_gyo integer NOT NULL,           -- 伝票の最大行数
    budumi_hasu integer NOT NULL,       -- 歩積み端数処理 0:切捨 1:四捨五入 2:切上
    suryo_keta integer NOT NULL,        -- 1:数量小数桁あり
    color_type integer NOT NULL,        -- 1:カラーは名称入力
    size_type integer NOT NULL,         -- 1:サイズは名称入力
    syohn_tenpo_lock integer NOT NULL
);
CREATE TABLE m_tenpo (
    kaisya integer, tenpocd integer, tenponm varchar(40) NOT NULL,
    PRIMARY KEY (kaisya, tenpocd)
);
CREATE TABLE m_tanto (
    kaisya integer, tantocd integer, tantonm varchar(40) NOT NULL,
    level integer NOT NULL DEFAULT 0,
    password integer NOT NULL DEFAULT 0,    -- 0:パスワード無し
    PRIMARY KEY (kaisya, tantocd)
);
CREATE TABLE m_bumon (
    kaisya integer, bumoncd integer, bumonnm varchar(40) NOT NULL,
    budumip numeric(9,2) NOT NULL DEFAULT 0,    -- ％歩積み
    budumikin numeric(11,2) NOT NULL DEFAULT 0, -- 円歩積み
    PRIMARY KEY (kaisya, bumoncd)
);
CREATE TABLE m_maker (
    kaisya integer, makercd integer, makernm varchar(40) NOT NULL,
    PRIMARY KEY (kaisya, makercd)
);
CREATE TABLE m_siire (
    kaisya integer, siirecd integer, siirenm varchar(40) NOT NULL,
    PRIMARY KEY (kaisya, siirecd)
);
-- その他名称 kbn 3:季節 6:サイズ 8:カラー
CREATE TABLE m_sonota (
    kaisya integer, kbn integer, cd integer, nm varchar(40) NOT NULL,
    PRIMARY KEY (kaisya, kbn, cd)
);
-- 店別商品
CREATE TABLE m_syohn (
    kaisya integer, tenpo integer, jan bigint,
    nm varchar(60) NOT NULL,
    bumon integer NOT NULL DEFAULT 0, maker integer NOT NULL DEFAULT 0,
    hinban varchar(20) NOT NULL DEFAULT '',
    color varchar(20) NOT NULL DEFAULT '', ssize varchar(20) NOT NULL DEFAULT '',
    colono integer NOT NULL DEFAULT 0, sizeno integer NOT NULL DEFAULT 0, kisetu integer NOT NULL DEFAULT 0,
    uritax integer NOT NULL DEFAULT 0, sirtax integer NOT NULL DEFAULT 0,
    itak integer NOT NULL DEFAULT 0, setkub integer NOT NULL DEFAULT 0,
    teika numeric(11,2) NOT NULL DEFAULT 0, siire integer NOT NULL DEFAULT 0,
    ukins numeric(11,2) NOT NULL DEFAULT 0, ukin numeric(11,2) NOT NULL DEFAULT 0,
    dkins numeric(11,2) NOT NULL DEFAULT 0, dkin numeric(11,2) NOT NULL DEFAULT 0,
    sdkin numeric(11,2) NOT NULL DEFAULT 0,                 -- 素原価
    budumi_p numeric(9,2) NOT NULL DEFAULT 0,               -- ％歩積み
    budumi_pkin numeric(11,2) NOT NULL DEFAULT 0,           -- ％歩積み額
    budumi_kin numeric(11,2) NOT NULL DEFAULT 0,            -- 円歩積み
    budumi_flg integer NOT NULL DEFAULT 0,                  -- 1:歩積み設定あり
    genka integer NOT NULL DEFAULT 0, pres integer NOT NULL DEFAULT 0,
    zkosu numeric(11,2) NOT NULL DEFAULT 0,
    deldate integer NOT NULL DEFAULT 0,                     -- 削除日 0:有効
    PRIMARY KEY (kaisya, tenpo, jan)
);
-- 歩積み変更伝票 1行 = 1店舗の1明細
CREATE TABLE t_budumih (
    kaisya integer, sdate integer NOT NULL, denp integer, gyo integer,
    tenpo integer NOT NULL, tenpo2 integer NOT NULL DEFAULT 0,
    kubn integer NOT NULL, jan bigint NOT NULL DEFAULT 0, bumon integer NOT NULL DEFAULT 0,
    budumip_o numeric(9,2) NOT NULL DEFAULT 0, budumipkin_o numeric(11,2) NOT NULL DEFAULT 0,
    budumie_o numeric(11,2) NOT NULL DEFAULT 0,
    budumip_n numeric(9,2) NOT NULL DEFAULT 0, budumipkin_n numeric(11,2) NOT NULL DEFAULT 0,
    budumie_n numeric(11,2) NOT NULL DEFAULT 0,
    sdkin numeric(11,2) NOT NULL DEFAULT 0, budumi_flg integer NOT NULL DEFAULT 0,
    tanto integer NOT NULL DEFAULT 0, jikkou integer NOT NULL DEFAULT 0,
    tdates integer NOT NULL DEFAULT 0, tdatee integer NOT NULL DEFAULT 0,
    memo varchar(100) NOT NULL DEFAULT '',
    tnmtno integer NOT NULL DEFAULT 0, pgmid varchar(20) NOT NULL DEFAULT '',
    PRIMARY KEY (kaisya, denp, gyo)
);
CREATE SEQUENCE budumih_seq MINVALUE 1 MAXVALUE 99999999 CYCLE;
