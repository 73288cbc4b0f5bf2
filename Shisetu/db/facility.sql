-- The four tables of the facility family 橋梁 (工種番号 D010), in the facility DB and in the history DB.
-- Columns are those komoku lists for each table (same names, in 表示順), plus 整理番号２/３ where komoku
-- has none, so every table has all three 整理番号. Key-like columns are TEXT, numbers INTEGER or DOUBLE,
-- dates DATE (stored as ISO text).
CREATE TABLE [D010橋梁] (
  工事番号 TEXT, 工種番号 TEXT, 路線 TEXT, 現旧区分Ｃ TEXT, 整理番号１ TEXT, 現旧区分 TEXT,
  附図対応番号 TEXT, 工事区分Ｃ TEXT, 工事区分 TEXT, 名称 TEXT, 市区町村Ｃ TEXT, 市区町村 TEXT,
  百米標自 DOUBLE, 距離自 INTEGER, 橋長 DOUBLE, 幅員 DOUBLE, 架設年 INTEGER, 備考 TEXT,
  地建Ｃ TEXT, 地建 TEXT, 事務所Ｃ TEXT, 事務所 TEXT, 出張所Ｃ TEXT, 出張所 TEXT,
  初期登録日付 DATE, 修正日付 DATE, 出力フラグ TEXT, 整理番号２ TEXT, 整理番号３ TEXT
);
CREATE TABLE [D015橋梁上部工] (
  工事番号 TEXT, 工種番号 TEXT, 路線 TEXT, 現旧区分Ｃ TEXT, 整理番号１ TEXT, 現旧区分 TEXT,
  附図対応番号 TEXT, 整理番号２ TEXT, 構造体番号 TEXT, 工事区分Ｃ TEXT, 工事区分 TEXT, 上部工形式 TEXT,
  径間数 INTEGER, 地建Ｃ TEXT, 地建 TEXT, 事務所Ｃ TEXT, 事務所 TEXT, 出張所Ｃ TEXT,
  出張所 TEXT, 初期登録日付 DATE, 修正日付 DATE, 整理番号３ TEXT
);
CREATE TABLE [D017橋梁径間] (
  工事番号 TEXT, 工種番号 TEXT, 路線 TEXT, 現旧区分Ｃ TEXT, 整理番号１ TEXT, 現旧区分 TEXT,
  附図対応番号 TEXT, 整理番号２ TEXT, 整理番号３ TEXT, 構造体番号 TEXT, 径間番号 TEXT, 支間番号 TEXT,
  支間長 DOUBLE, 工事区分Ｃ TEXT, 工事区分 TEXT, 地建Ｃ TEXT, 地建 TEXT, 事務所Ｃ TEXT,
  事務所 TEXT, 出張所Ｃ TEXT, 出張所 TEXT, 初期登録日付 DATE, 修正日付 DATE
);
CREATE TABLE [D01A橋梁図面類] (
  工事番号 TEXT, 工種番号 TEXT, 路線 TEXT, 現旧区分Ｃ TEXT, 整理番号１ TEXT, 現旧区分 TEXT,
  附図対応番号 TEXT, 整理番号２ TEXT, 工事区分Ｃ TEXT, 工事区分 TEXT, 図面種別Ｃ TEXT, 図面種別 TEXT,
  図面名称 TEXT, 施設名称 TEXT, 表示出力順 TEXT, 作成年月 TEXT, 図面サイズ TEXT, ファイル名 TEXT,
  図面媒体名称 TEXT, 地建Ｃ TEXT, 地建 TEXT, 事務所Ｃ TEXT, 事務所 TEXT, 出張所Ｃ TEXT,
  出張所 TEXT, 初期登録日付 DATE, 修正日付 DATE, 整理番号３ TEXT
);
