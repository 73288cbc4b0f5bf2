-- Facility DB (Sisetu.ini [Sisetu] DBFileName), empty: the 工事 records (KOJI), the registered images
-- and location maps (IMAGE, 種別 1 drawing, 2 photo, 3 location-map PDF) and the per-工事 list of tables
-- that hold data (koshu). facility.sql, loaded before this file, makes the facility tables.
CREATE TABLE KOJI (
  工事名称 TEXT, 工事番号 TEXT, 工事年度 TEXT, 発注者名 TEXT, 請負会社名 TEXT, 請負責任者名 TEXT,
  請負者電話番号 TEXT, 供用未供用 TEXT, 供用年 TEXT, 供用月 TEXT, 現場代理人 TEXT, 主任技術者 TEXT,
  請負者電話 TEXT, 請負者FAX番号 TEXT, 請負者EMAIL TEXT, 監督部署 TEXT, 主任監督員 TEXT, 監督員 TEXT,
  発注担当課長 TEXT, 工期FROM TEXT, 工期TO TEXT, 登録日付 DATE, ファイル出力日付 DATE
);
CREATE TABLE IMAGE (
  工事番号 TEXT, 工種番号 TEXT, 附図対応番号 TEXT, 整理番号１ TEXT, 種別 INTEGER, ファイル名 TEXT
);
CREATE TABLE koshu (
  作成データ年度 TEXT, 工事番号 TEXT, 工種番号 TEXT, 工種名 TEXT, 表番号 TEXT, ＤＢ表名 TEXT,
  親子孫関係フラグ TEXT, 表属性フラグ TEXT, 親ＤＢ表名 TEXT, 子ＤＢ表名 TEXT, チェック日付 DATE,
  エラー有無フラグ TEXT
);
