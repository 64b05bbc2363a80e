-- TextEncDec template database, version 0005 (TEDDB_0005.sdf).
-- The program copies DATA\TEDDB_0005.sdf to the folder in My.Settings.DataBasePath
-- (D_DataBaseCreate). Here the .sdf is a SQLite file for the SqlServerCe stand-in; rebuild it
-- from this schema with:
--   rm -f TEDDB_0005.sdf && sqlite3 TEDDB_0005.sdf < TEDDB_0005.sql
-- Columns are in the order the code reads them by position. Every table has a primary key:
-- TcDbClassLite builds its adapter commands with a command builder, and GetNewId reads the ids
-- in key order.

-- 設定 (C_config): one row per setting, written by SetConfigToTable and the Set* methods.
CREATE TABLE T_CONFIG (
    CF_KEY          NVARCHAR(50)    NOT NULL PRIMARY KEY,
    CF_VALUE        NTEXT
);

-- 公開鍵リスト (C_keylist): id, comment, public key (stored encrypted).
CREATE TABLE T_PASSLIST (
    pl_id           INT             NOT NULL PRIMARY KEY,
    pl_comment      NVARCHAR(512),
    pl_public_key   NTEXT
);

-- グループ鍵 (C_GrpKeyManager): id, private key (stored encrypted), T_PASSLIST id.
CREATE TABLE T_GRPKEY (
    gk_id           INT             NOT NULL PRIMARY KEY,
    gk_key_private  NTEXT,
    gk_pl_id        INT
);

-- 指定アプリ (D_AplReg, F_EncZipViewer): id, in use, display name, path, arguments, sort number.
CREATE TABLE T_APLLIST (
    AL_ID           INT             NOT NULL PRIMARY KEY,
    AL_ISUSE        BIT,
    AL_DISPNAME     NVARCHAR(100),
    AL_FULLPATH     NVARCHAR(260),
    AL_ARGUMENT     NVARCHAR(260),
    AL_SORTNO       INT
);

-- アーカイバ (C_ArcList): id, archiver name, API name, path.
CREATE TABLE M_ARCLIST (
    AC_ID           INT             NOT NULL PRIMARY KEY,
    AC_NAME         NVARCHAR(100),
    AC_APINAME      NVARCHAR(100),
    AC_PATH         NVARCHAR(260)
);

-- 固定パスワード (C_FixPassList): id, password (encrypted with DEF_PASS), comment.
CREATE TABLE T_FIXPASSLIST (
    FP_ID           INT             NOT NULL PRIMARY KEY,
    FP_FIXPASSWORD  NTEXT,
    FP_COMMENT      NVARCHAR(512)
);

-- 解凍パスワード (C_ArcPassList): id, password (encrypted with DEF_PASS), comment.
CREATE TABLE T_ARCPASSLIST (
    AP_ID           INT             NOT NULL PRIMARY KEY,
    AP_ARCPASSWORD  NTEXT,
    AP_COMMENT      NVARCHAR(512)
);
