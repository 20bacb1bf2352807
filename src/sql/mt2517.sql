-- MT2517 リアル店舗別売上状況：テーブルと初期データ
CREATE TABLE M_MSG (
    MSG_NO      INTEGER PRIMARY KEY,
    MSG_TEXT    VARCHAR(100) NOT NULL
);
CREATE TABLE M_TENPO (
    KAISYA      INTEGER NOT NULL,
    TENPO_CD    INTEGER NOT NULL,
    TENPO_NM    VARCHAR(40) NOT NULL,
    PRIMARY KEY (KAISYA, TENPO_CD)
);
CREATE TABLE M_TANTO (
    KAISYA      INTEGER NOT NULL,
    TANTO_CD    INTEGER NOT NULL,
    TANTO_NM    VARCHAR(40) NOT NULL,
    PASSWORD    INTEGER NOT NULL DEFAULT 0,
    TANTO_LEVEL INTEGER NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, TANTO_CD)
);
-- PRICE8：システム再計算フラグ（1 で売上状況を再集計）
CREATE TABLE M_SYSTEM (
    KAISYA      INTEGER PRIMARY KEY,
    PRICE8      NUMERIC(13, 2) NOT NULL DEFAULT 0
);
-- 汎用名称（区分 1：時間帯）
CREATE TABLE M_SNAME (
    KAISYA      INTEGER NOT NULL,
    SNAME_KBN   INTEGER NOT NULL,
    SNAME_CD    INTEGER NOT NULL,
    SNAME_NM    VARCHAR(40) NOT NULL,
    PRIMARY KEY (KAISYA, SNAME_KBN, SNAME_CD)
);
-- 売上（日付 yyyyMMdd、同じ店舗・日の行は合計される）
CREATE TABLE T_URIAGE (
    KAISYA        INTEGER NOT NULL,
    URI_DATE      INTEGER NOT NULL,
    TENPO         INTEGER NOT NULL,
    URI_ALL_KSUU  NUMERIC(13, 0) NOT NULL DEFAULT 0,
    URI_ALL_KOSU  NUMERIC(13, 0) NOT NULL DEFAULT 0,
    URI_ALL_URKEI NUMERIC(13, 0) NOT NULL DEFAULT 0
);
CREATE INDEX T_URIAGE_IX ON T_URIAGE (KAISYA, URI_DATE, TENPO);
-- 予算
CREATE TABLE T_YOSAN (
    KAISYA        INTEGER NOT NULL,
    YOS_DATE      INTEGER NOT NULL,
    TENPO         INTEGER NOT NULL,
    YOS_TEN_URKEI NUMERIC(13, 0) NOT NULL DEFAULT 0
);
CREATE INDEX T_YOSAN_IX ON T_YOSAN (KAISYA, YOS_DATE, TENPO);

INSERT INTO M_MSG VALUES
    (3,  'データの取得に失敗しました。'),
    (15, '該当するデータがありません。'),
    (16, '範囲の指定に誤りがあります。（開始＞終了）'),
    (17, '入力エラーが発生しています！'),
    (20, 'ＰＤＦ出力でエラーが発生しました。'),
    (21, 'ＰＤＦ出力を中止しました。'),
    (23, 'ファイルの種類が違います。'),
    (24, '直接印刷中です。'),
    (25, '直接印刷終了しました。'),
    (28, 'ＰＤＦ出力中です。'),
    (29, 'ＰＤＦ出力終了しました。'),
    (31, 'パスワードが違います。'),
    (37, '集計中です。しばらくお待ちください。'),
    (87, '担当者が登録されていません。'),
    (90, '画面定義ファイルが読み込めません。');
INSERT INTO M_TANTO (KAISYA, TANTO_CD, TANTO_NM) VALUES (1, 1, '管理者');
INSERT INTO M_SYSTEM (KAISYA) VALUES (1);
