-- MT2162 会計売上詳細表: the tables its jobs read (MariaDB, sessions in sql_mode=ORACLE).

-- レジ売上集計 (明細): read by the main query (mFrmMT2162.売上SQL.vb)
CREATE TABLE URTZT (
    KAISYA  INT            NOT NULL,
    TENPO   INT            NOT NULL,
    REGNO   INT            NOT NULL,
    S_DATE  INT            NOT NULL,   -- yyyymmdd
    KUBN    INT            NOT NULL,
    DKUBN   INT            NOT NULL,
    DENP    INT            NOT NULL DEFAULT 0,
    KYAKU   DECIMAL(13,0)  NOT NULL DEFAULT 0,
    DATA1   DECIMAL(13,0)  NOT NULL DEFAULT 0,
    DATA2   DECIMAL(13,0)  NOT NULL DEFAULT 0,
    DATA3   DECIMAL(13,0)  NOT NULL DEFAULT 0,
    DATA4   DECIMAL(13,0)  NOT NULL DEFAULT 0,
    DATA5   DECIMAL(13,0)  NOT NULL DEFAULT 0,
    DATA6   DECIMAL(13,0)  NOT NULL DEFAULT 0,
    DATA9   DECIMAL(13,0)  NOT NULL DEFAULT 0,
    DATA10  DECIMAL(13,0)  NOT NULL DEFAULT 0,
    DATA11  DECIMAL(13,0)  NOT NULL DEFAULT 0,
    DATA13  DECIMAL(13,0)  NOT NULL DEFAULT 0,
    DELDATE INT            NOT NULL DEFAULT 0,
    KEY (KAISYA, TENPO, REGNO, S_DATE)
);

-- レジ売上集計 (値引): read by the discount query (mFrmMT2162.値引SQL.vb)
CREATE TABLE URTZM (
    KAISYA   INT            NOT NULL,
    TENPO    INT            NOT NULL,
    REGNO    INT            NOT NULL,
    S_DATE   INT            NOT NULL,
    KUBN     INT            NOT NULL,
    MKUBN    INT            NOT NULL DEFAULT 0,
    NKUBN    INT            NOT NULL,
    NEBKS    DECIMAL(13,0)  NOT NULL DEFAULT 0,
    SKEIANBN DECIMAL(13,0)  NOT NULL DEFAULT 0,
    DELDATE  INT            NOT NULL DEFAULT 0,
    KEY (KAISYA, TENPO, REGNO, S_DATE)
);

-- 店舗マスタ (Frmプリント範囲.fncTenpo_Nm_Get)
CREATE TABLE TENMF (
    KAISYA INT          NOT NULL,
    CD     INT          NOT NULL,
    NM     VARCHAR(40)  NOT NULL,
    PRIMARY KEY (KAISYA, CD)
);

-- レジマスタ (clsREGMF)
CREATE TABLE REGMF (
    KAISYA INT          NOT NULL,
    TENPO  INT          NOT NULL,
    CD     INT          NOT NULL,
    NM     VARCHAR(40)  NOT NULL,
    PRIMARY KEY (KAISYA, TENPO, CD)
);

-- その他名称マスタ (clsSNAME)
CREATE TABLE SNAME (
    KAISYA INT            NOT NULL,
    MAIN   INT            NOT NULL,
    SUB    BIGINT         NOT NULL,
    NM     VARCHAR(40)    NOT NULL DEFAULT ' ',
    VALUE1 DECIMAL(13,2)  NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, MAIN, SUB)
);

-- システムマスタ (clsSYSTM): 期首月, 締日
CREATE TABLE SYSTM (
    KAISYA INT NOT NULL PRIMARY KEY,
    HAJIME INT NOT NULL,
    SIME   INT NOT NULL
);

-- 営業マスタ (clsEIGYO): 天気
CREATE TABLE EIGYO (
    KAISYA   INT          NOT NULL,
    TENPO    INT          NOT NULL,
    YMD      INT          NOT NULL,
    TENKINM1 VARCHAR(20)  NOT NULL,
    PRIMARY KEY (KAISYA, TENPO, YMD)
);

-- メッセージマスタ (cls共通処理.FncGET_MSG)
CREATE TABLE MSGMF (
    MSGNO INT           NOT NULL PRIMARY KEY,
    MSG   VARCHAR(200)  NOT NULL
);

-- 帳票連番 (cls共通処理.pfcGetRrinrSEQ_999)
CREATE TABLE RRINRSEQ (
    ID  INT  NOT NULL PRIMARY KEY,
    SEQ INT  NOT NULL
);

INSERT INTO RRINRSEQ (ID, SEQ) VALUES (999, 0);

INSERT INTO MSGMF (MSGNO, MSG) VALUES
 (15, '該当データがありません。'),
 (17, '入力内容に誤りがあります。確認してください。'),
 (20, 'ファイルの書込みでエラーが発生しました。'),
 (21, '処理を中止しました。'),
 (22, '指定されたフォルダがありません。'),
 (23, '指定されたフォルダがありません。'),
 (24, '印刷を開始します。'),
 (25, '印刷が終了しました。'),
 (26, 'ＣＳＶファイルの書出し先を指定してください。'),
 (27, 'ＣＳＶファイルの書出しが終了しました。'),
 (28, 'ＰＤＦファイルの書出し先を指定してください。'),
 (29, 'ＰＤＦファイルの書出しが終了しました。'),
 (37, '集計中です。しばらくお待ちください。'),
 (87, '名称なし'),
 (90, '画面定義ファイルが読めません。');
