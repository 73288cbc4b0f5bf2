-- Parameter DB (Sisetu.ini [Sisetu] PRFileName): the facility tables (hyo), their items (komoku), the
-- code lists (CODE) and the cell map of the road-ledger template (EXCELDAICHOU), for one facility
-- family: 橋梁 D010, its child 橋梁上部工 D015 with grandchild 橋梁径間 D017, and the drawings child
-- 橋梁図面類 D01A. Flags are text as the program compares them ('1'); 表示順 and the digit counts are numbers.
-- komoku.入力対象有無フラグ: 0 not entered (written by the program or not at all), 1 entered, 2 the decoded
-- text of the code item before it, 3 copied from the parent row, 4 copied from the child row, 7/8/9 the
-- numbered 整理番号１/２/３. In every table 路線, 現旧区分Ｃ and 整理番号１ are the first three items that
-- are exported, so an import finds them at the same place in every table of the family.

CREATE TABLE hyo (
  ＤＢ表名 TEXT, 表番号 TEXT, 工種番号 TEXT, 工種名 TEXT, 表示施設名 TEXT, 親子孫関係フラグ TEXT,
  入力対象有無フラグ TEXT, 親ＤＢ表名 TEXT, 子ＤＢ表名 TEXT, 表示順 INTEGER, 名称欄出力項目フラグ TEXT,
  表属性フラグ TEXT
);
INSERT INTO hyo VALUES
  ('D010橋梁',       'D010', 'D010', '橋梁', '橋梁',       '1', '1', NULL,       NULL,             1, '1', '0'),
  ('D015橋梁上部工', 'D015', 'D010', '橋梁', '橋梁上部工', '2', '1', 'D010橋梁', NULL,             2, '0', '0'),
  ('D017橋梁径間',   'D017', 'D010', '橋梁', '橋梁径間',   '3', '1', 'D010橋梁', 'D015橋梁上部工', 3, '0', '0'),
  ('D01A橋梁図面類', 'D01A', 'D010', '橋梁', '橋梁図面類', '2', '1', 'D010橋梁', NULL,             4, '0', '0');

CREATE TABLE komoku (
  ＤＢ表名 TEXT, 表番号 TEXT, ＤＢ項目名 TEXT, 入力時項目名 TEXT, 入力対象有無フラグ TEXT, 表示順 INTEGER,
  コード変換表ＮＯ TEXT, 単位 TEXT, 標記形式 TEXT, [ヘルプ内容（施設情報）] TEXT, 項目実際タイプ TEXT,
  [項目実際桁数（全体）] INTEGER, [項目実際桁数（小数）] INTEGER, ＤＢ項目タイプ TEXT,
  電子納品出力有無フラグ TEXT, 施設名 TEXT
);

INSERT INTO komoku VALUES
  ('D010橋梁', 'D010', '工事番号', '工事番号', '0', 1, NULL, NULL, NULL, NULL, 'X', 10, NULL, 'X', '0', '橋梁'),
  ('D010橋梁', 'D010', '工種番号', '工種番号', '0', 2, NULL, NULL, NULL, NULL, 'X', 4, NULL, 'X', '0', '橋梁'),
  ('D010橋梁', 'D010', '路線', '路線', '1', 3, NULL, NULL, NULL, '路線番号を４桁で入力します（例 0001）。', 'X', 4, NULL, 'X', '1', '橋梁'),
  ('D010橋梁', 'D010', '現旧区分Ｃ', '現旧区分（コード）', '1', 4, 'AM000102', NULL, NULL, '現旧区分を選択します。', 'C', 1, NULL, 'X', '1', '橋梁'),
  ('D010橋梁', 'D010', '整理番号１', '整理番号１', '7', 5, NULL, NULL, NULL, NULL, 'X', 8, NULL, 'X', '1', '橋梁'),
  ('D010橋梁', 'D010', '現旧区分', '現旧区分', '2', 6, NULL, NULL, NULL, NULL, 'N', 4, NULL, 'X', '1', '橋梁'),
  ('D010橋梁', 'D010', '附図対応番号', '附図対応番号', '1', 7, NULL, NULL, NULL, '施設対応番号（附図対応番号）を入力します。', 'X', 10, NULL, 'X', '1', '橋梁'),
  ('D010橋梁', 'D010', '工事区分Ｃ', '工事区分（コード）', '1', 8, 'AM000101', NULL, NULL, '工事区分（新設・改良・撤去）を選択します。', 'C', 1, NULL, 'X', '1', '橋梁'),
  ('D010橋梁', 'D010', '工事区分', '工事区分', '2', 9, NULL, NULL, NULL, NULL, 'N', 4, NULL, 'X', '1', '橋梁'),
  ('D010橋梁', 'D010', '名称', '名称', '1', 10, NULL, NULL, NULL, '橋梁の名称を全角２０文字以内で入力します。', 'N', 40, NULL, 'X', '1', '橋梁'),
  ('D010橋梁', 'D010', '市区町村Ｃ', '市区町村（コード）', '1', 11, 'AM999907', NULL, NULL, '所在地の市区町村を一覧から選択します。', 'C', 5, NULL, 'X', '1', '橋梁'),
  ('D010橋梁', 'D010', '市区町村', '市区町村', '2', 12, NULL, NULL, NULL, NULL, 'N', 20, NULL, 'X', '1', '橋梁'),
  ('D010橋梁', 'D010', '百米標自', '百米標（自）', '1', 13, NULL, 'km', NULL, '起点側の百米標（キロポスト）を入力します。', '9', 5, 1, '9', '1', '橋梁'),
  ('D010橋梁', 'D010', '距離自', '距離（自）', '1', 14, NULL, 'm', NULL, '百米標からの距離を入力します。', '9', 4, 0, '9', '1', '橋梁'),
  ('D010橋梁', 'D010', '橋長', '橋長', '1', 15, NULL, 'm', NULL, NULL, '9', 6, 1, '9', '1', '橋梁'),
  ('D010橋梁', 'D010', '幅員', '幅員', '1', 16, NULL, 'm', NULL, NULL, '9', 5, 2, '9', '1', '橋梁'),
  ('D010橋梁', 'D010', '架設年', '架設年', '1', 17, NULL, '年', '1999', '架設年を西暦４桁で入力します（台帳には和暦で出ます）。', '9', 4, 0, '9', '1', '橋梁'),
  ('D010橋梁', 'D010', '備考', '備考', '1', 18, NULL, NULL, NULL, NULL, 'N', 60, NULL, 'X', '1', '橋梁'),
  ('D010橋梁', 'D010', '地建Ｃ', '地建コード', '0', 19, NULL, NULL, NULL, NULL, 'X', 2, NULL, 'X', '0', '橋梁'),
  ('D010橋梁', 'D010', '地建', '地建', '0', 20, NULL, NULL, NULL, NULL, 'N', 40, NULL, 'X', '0', '橋梁'),
  ('D010橋梁', 'D010', '事務所Ｃ', '事務所コード', '0', 21, NULL, NULL, NULL, NULL, 'X', 2, NULL, 'X', '0', '橋梁'),
  ('D010橋梁', 'D010', '事務所', '事務所', '0', 22, NULL, NULL, NULL, NULL, 'N', 40, NULL, 'X', '0', '橋梁'),
  ('D010橋梁', 'D010', '出張所Ｃ', '出張所コード', '0', 23, NULL, NULL, NULL, NULL, 'X', 2, NULL, 'X', '0', '橋梁'),
  ('D010橋梁', 'D010', '出張所', '出張所', '0', 24, NULL, NULL, NULL, NULL, 'N', 40, NULL, 'X', '0', '橋梁'),
  ('D010橋梁', 'D010', '初期登録日付', '初期登録日付', '0', 25, NULL, NULL, NULL, NULL, 'D', 8, NULL, 'D', '0', '橋梁'),
  ('D010橋梁', 'D010', '修正日付', '修正日付', '0', 26, NULL, NULL, NULL, NULL, 'D', 8, NULL, 'D', '0', '橋梁'),
  ('D010橋梁', 'D010', '出力フラグ', '出力フラグ', '0', 27, NULL, NULL, NULL, NULL, 'X', 1, NULL, 'X', '0', '橋梁');

INSERT INTO komoku VALUES
  ('D015橋梁上部工', 'D015', '工事番号', '工事番号', '0', 1, NULL, NULL, NULL, NULL, 'X', 10, NULL, 'X', '0', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '工種番号', '工種番号', '0', 2, NULL, NULL, NULL, NULL, 'X', 4, NULL, 'X', '0', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '路線', '路線', '3', 3, NULL, NULL, NULL, NULL, 'X', 4, NULL, 'X', '1', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '現旧区分Ｃ', '現旧区分（コード）', '3', 4, 'AM000102', NULL, NULL, NULL, 'C', 1, NULL, 'X', '1', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '整理番号１', '整理番号１', '3', 5, NULL, NULL, NULL, NULL, 'X', 8, NULL, 'X', '1', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '現旧区分', '現旧区分', '3', 6, NULL, NULL, NULL, NULL, 'N', 4, NULL, 'X', '1', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '附図対応番号', '附図対応番号', '3', 7, NULL, NULL, NULL, NULL, 'X', 10, NULL, 'X', '1', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '整理番号２', '整理番号２', '8', 8, NULL, NULL, NULL, NULL, 'X', 4, NULL, 'X', '1', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '構造体番号', '構造体番号', '1', 9, NULL, NULL, NULL, '上部構造の番号（起点側から 1, 2, …）を入力します。', 'X', 3, NULL, 'X', '1', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '工事区分Ｃ', '工事区分（コード）', '1', 10, 'AM000101', NULL, NULL, '工事区分（新設・改良・撤去）を選択します。', 'C', 1, NULL, 'X', '1', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '工事区分', '工事区分', '2', 11, NULL, NULL, NULL, NULL, 'N', 4, NULL, 'X', '1', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '上部工形式', '上部工形式', '1', 12, NULL, NULL, NULL, NULL, 'N', 20, NULL, 'X', '1', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '径間数', '径間数', '1', 13, NULL, '径間', NULL, NULL, '9', 2, 0, '9', '1', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '地建Ｃ', '地建コード', '0', 14, NULL, NULL, NULL, NULL, 'X', 2, NULL, 'X', '0', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '地建', '地建', '0', 15, NULL, NULL, NULL, NULL, 'N', 40, NULL, 'X', '0', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '事務所Ｃ', '事務所コード', '0', 16, NULL, NULL, NULL, NULL, 'X', 2, NULL, 'X', '0', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '事務所', '事務所', '0', 17, NULL, NULL, NULL, NULL, 'N', 40, NULL, 'X', '0', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '出張所Ｃ', '出張所コード', '0', 18, NULL, NULL, NULL, NULL, 'X', 2, NULL, 'X', '0', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '出張所', '出張所', '0', 19, NULL, NULL, NULL, NULL, 'N', 40, NULL, 'X', '0', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '初期登録日付', '初期登録日付', '0', 20, NULL, NULL, NULL, NULL, 'D', 8, NULL, 'D', '0', '橋梁上部工'),
  ('D015橋梁上部工', 'D015', '修正日付', '修正日付', '0', 21, NULL, NULL, NULL, NULL, 'D', 8, NULL, 'D', '0', '橋梁上部工');

INSERT INTO komoku VALUES
  ('D017橋梁径間', 'D017', '工事番号', '工事番号', '0', 1, NULL, NULL, NULL, NULL, 'X', 10, NULL, 'X', '0', '橋梁径間'),
  ('D017橋梁径間', 'D017', '工種番号', '工種番号', '0', 2, NULL, NULL, NULL, NULL, 'X', 4, NULL, 'X', '0', '橋梁径間'),
  ('D017橋梁径間', 'D017', '路線', '路線', '3', 3, NULL, NULL, NULL, NULL, 'X', 4, NULL, 'X', '1', '橋梁径間'),
  ('D017橋梁径間', 'D017', '現旧区分Ｃ', '現旧区分（コード）', '3', 4, 'AM000102', NULL, NULL, NULL, 'C', 1, NULL, 'X', '1', '橋梁径間'),
  ('D017橋梁径間', 'D017', '整理番号１', '整理番号１', '3', 5, NULL, NULL, NULL, NULL, 'X', 8, NULL, 'X', '1', '橋梁径間'),
  ('D017橋梁径間', 'D017', '現旧区分', '現旧区分', '3', 6, NULL, NULL, NULL, NULL, 'N', 4, NULL, 'X', '1', '橋梁径間'),
  ('D017橋梁径間', 'D017', '附図対応番号', '附図対応番号', '3', 7, NULL, NULL, NULL, NULL, 'X', 10, NULL, 'X', '1', '橋梁径間'),
  ('D017橋梁径間', 'D017', '整理番号２', '整理番号２', '4', 8, NULL, NULL, NULL, NULL, 'X', 4, NULL, 'X', '1', '橋梁径間'),
  ('D017橋梁径間', 'D017', '整理番号３', '整理番号３', '9', 9, NULL, NULL, NULL, NULL, 'X', 4, NULL, 'X', '1', '橋梁径間'),
  ('D017橋梁径間', 'D017', '構造体番号', '構造体番号', '4', 10, NULL, NULL, NULL, NULL, 'X', 3, NULL, 'X', '1', '橋梁径間'),
  ('D017橋梁径間', 'D017', '径間番号', '径間番号', '1', 11, NULL, NULL, NULL, NULL, 'X', 3, NULL, 'X', '1', '橋梁径間'),
  ('D017橋梁径間', 'D017', '支間番号', '支間番号', '1', 12, NULL, NULL, NULL, NULL, 'X', 3, NULL, 'X', '1', '橋梁径間'),
  ('D017橋梁径間', 'D017', '支間長', '支間長', '1', 13, NULL, 'm', NULL, NULL, '9', 5, 1, '9', '1', '橋梁径間'),
  ('D017橋梁径間', 'D017', '工事区分Ｃ', '工事区分（コード）', '1', 14, 'AM000101', NULL, NULL, '工事区分（新設・改良・撤去）を選択します。', 'C', 1, NULL, 'X', '1', '橋梁径間'),
  ('D017橋梁径間', 'D017', '工事区分', '工事区分', '2', 15, NULL, NULL, NULL, NULL, 'N', 4, NULL, 'X', '1', '橋梁径間'),
  ('D017橋梁径間', 'D017', '地建Ｃ', '地建コード', '0', 16, NULL, NULL, NULL, NULL, 'X', 2, NULL, 'X', '0', '橋梁径間'),
  ('D017橋梁径間', 'D017', '地建', '地建', '0', 17, NULL, NULL, NULL, NULL, 'N', 40, NULL, 'X', '0', '橋梁径間'),
  ('D017橋梁径間', 'D017', '事務所Ｃ', '事務所コード', '0', 18, NULL, NULL, NULL, NULL, 'X', 2, NULL, 'X', '0', '橋梁径間'),
  ('D017橋梁径間', 'D017', '事務所', '事務所', '0', 19, NULL, NULL, NULL, NULL, 'N', 40, NULL, 'X', '0', '橋梁径間'),
  ('D017橋梁径間', 'D017', '出張所Ｃ', '出張所コード', '0', 20, NULL, NULL, NULL, NULL, 'X', 2, NULL, 'X', '0', '橋梁径間'),
  ('D017橋梁径間', 'D017', '出張所', '出張所', '0', 21, NULL, NULL, NULL, NULL, 'N', 40, NULL, 'X', '0', '橋梁径間'),
  ('D017橋梁径間', 'D017', '初期登録日付', '初期登録日付', '0', 22, NULL, NULL, NULL, NULL, 'D', 8, NULL, 'D', '0', '橋梁径間'),
  ('D017橋梁径間', 'D017', '修正日付', '修正日付', '0', 23, NULL, NULL, NULL, NULL, 'D', 8, NULL, 'D', '0', '橋梁径間');

INSERT INTO komoku VALUES
  ('D01A橋梁図面類', 'D01A', '工事番号', '工事番号', '0', 1, NULL, NULL, NULL, NULL, 'X', 10, NULL, 'X', '0', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '工種番号', '工種番号', '0', 2, NULL, NULL, NULL, NULL, 'X', 4, NULL, 'X', '0', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '路線', '路線', '3', 3, NULL, NULL, NULL, NULL, 'X', 4, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '現旧区分Ｃ', '現旧区分（コード）', '3', 4, 'AM000102', NULL, NULL, NULL, 'C', 1, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '整理番号１', '整理番号１', '3', 5, NULL, NULL, NULL, NULL, 'X', 8, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '現旧区分', '現旧区分', '3', 6, NULL, NULL, NULL, NULL, 'N', 4, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '附図対応番号', '附図対応番号', '3', 7, NULL, NULL, NULL, NULL, 'X', 10, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '整理番号２', '整理番号２', '8', 8, NULL, NULL, NULL, NULL, 'X', 4, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '工事区分Ｃ', '工事区分（コード）', '1', 9, 'AM000101', NULL, NULL, '工事区分（新設・改良・撤去）を選択します。', 'C', 1, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '工事区分', '工事区分', '2', 10, NULL, NULL, NULL, NULL, 'N', 4, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '図面種別Ｃ', '図面種別（コード）', '1', 11, 'AM000103', NULL, NULL, NULL, 'C', 3, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '図面種別', '図面種別', '2', 12, NULL, NULL, NULL, NULL, 'N', 20, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '図面名称', '図面名称', '1', 13, NULL, NULL, NULL, NULL, 'N', 60, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '施設名称', '施設名称', '1', 14, NULL, NULL, NULL, NULL, 'N', 40, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '表示出力順', '表示出力順', '1', 15, NULL, NULL, NULL, NULL, 'X', 3, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '作成年月', '作成年月', '1', 16, NULL, NULL, NULL, '作成年月を西暦６桁で入力します（例 202404）。', 'X', 6, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '図面サイズ', '図面サイズ', '1', 17, NULL, NULL, NULL, NULL, 'X', 2, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', 'ファイル名', 'ファイル名', '1', 18, NULL, NULL, NULL, NULL, 'X', 12, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '図面媒体名称', '図面媒体名称', '1', 19, NULL, NULL, NULL, NULL, 'N', 20, NULL, 'X', '1', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '地建Ｃ', '地建コード', '0', 20, NULL, NULL, NULL, NULL, 'X', 2, NULL, 'X', '0', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '地建', '地建', '0', 21, NULL, NULL, NULL, NULL, 'N', 40, NULL, 'X', '0', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '事務所Ｃ', '事務所コード', '0', 22, NULL, NULL, NULL, NULL, 'X', 2, NULL, 'X', '0', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '事務所', '事務所', '0', 23, NULL, NULL, NULL, NULL, 'N', 40, NULL, 'X', '0', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '出張所Ｃ', '出張所コード', '0', 24, NULL, NULL, NULL, NULL, 'X', 2, NULL, 'X', '0', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '出張所', '出張所', '0', 25, NULL, NULL, NULL, NULL, 'N', 40, NULL, 'X', '0', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '初期登録日付', '初期登録日付', '0', 26, NULL, NULL, NULL, NULL, 'D', 8, NULL, 'D', '0', '橋梁図面類'),
  ('D01A橋梁図面類', 'D01A', '修正日付', '修正日付', '0', 27, NULL, NULL, NULL, NULL, 'D', 8, NULL, 'D', '0', '橋梁図面類');

CREATE TABLE CODE (コード変換表ＮＯ TEXT, コード TEXT, コード内容 TEXT, コード表示順 INTEGER);
-- AM000101 工事区分, AM000102 現旧区分, AM000103 図面種別 (435 = photo), AM999906 offices
-- (地建C+'0000', 地建C+事務所C+'00', 地建C+事務所C+出張所C), AM999907 市区町村.
INSERT INTO CODE VALUES
  ('AM000101', '1', '新設', 1), ('AM000101', '2', '改良', 2), ('AM000101', '3', '撤去', 3),
  ('AM000102', '1', '現道', 1), ('AM000102', '2', '旧道', 2), ('AM000102', '3', '新道', 3),
  ('AM000103', '401', '一般図', 1), ('AM000103', '402', '構造図', 2), ('AM000103', '435', '写真', 3),
  ('AM999906', '030000', '関東地方整備局', 1), ('AM999906', '031200', '東京国道事務所', 2),
  ('AM999906', '031205', '品川出張所', 3),
  ('AM999907', '13101', '千代田区', 1), ('AM999907', '13102', '中央区', 2), ('AM999907', '13103', '港区', 3),
  ('AM999907', '13104', '新宿区', 4), ('AM999907', '14100', '横浜市', 5);

CREATE TABLE EXCELDAICHOU (
  表番号 TEXT, ＤＢ表名 TEXT, ＤＢ項目名 TEXT, 台帳表示項目 TEXT, 台帳ファイル名 TEXT, 台帳シート名 TEXT,
  台帳セル番地 TEXT, デコードセル TEXT, 明細行 INTEGER, MAX明細行 INTEGER, MAX分割行 INTEGER,
  分割文字数 INTEGER, 備考 TEXT, 表示順 INTEGER
);
-- The ledger template TDAICHOU\D010橋梁.xls: one sheet per table (01橋梁 is sheet 1 and the first by name). A
-- row with 明細行 NULL is a header field of its sheet; the rows of a child or grandchild repeat on
-- 明細行 1..MAX明細行 of its sheet. 備考 is split over three rows of ten characters. 事務所 and 出張所 are
-- not entered (flag 0): the output greys and locks their cells. The drawing itself goes at B6 of 04図面.

INSERT INTO EXCELDAICHOU VALUES
  ('D010', 'D010橋梁', '路線', '路線', 'D010橋梁.xls', '01橋梁', 'B6', NULL, NULL, NULL, NULL, NULL, NULL, 1),
  ('D010', 'D010橋梁', '附図対応番号', '附図対応番号', 'D010橋梁.xls', '01橋梁', 'F6', NULL, NULL, NULL, NULL, NULL, NULL, 2),
  ('D010', 'D010橋梁', '現旧区分Ｃ', '現旧区分', 'D010橋梁.xls', '01橋梁', 'B7', 'C7', NULL, NULL, NULL, NULL, NULL, 3),
  ('D010', 'D010橋梁', '整理番号１', '整理番号１', 'D010橋梁.xls', '01橋梁', 'F7', NULL, NULL, NULL, NULL, NULL, NULL, 4),
  ('D010', 'D010橋梁', '工事区分Ｃ', '工事区分', 'D010橋梁.xls', '01橋梁', 'B8', 'C8', NULL, NULL, NULL, NULL, NULL, 5),
  ('D010', 'D010橋梁', '事務所', '事務所', 'D010橋梁.xls', '01橋梁', 'F8', NULL, NULL, NULL, NULL, NULL, NULL, 6),
  ('D010', 'D010橋梁', '名称', '名称', 'D010橋梁.xls', '01橋梁', 'B9', NULL, NULL, NULL, NULL, NULL, NULL, 7),
  ('D010', 'D010橋梁', '出張所', '出張所', 'D010橋梁.xls', '01橋梁', 'F9', NULL, NULL, NULL, NULL, NULL, NULL, 8),
  ('D010', 'D010橋梁', '市区町村Ｃ', '市区町村', 'D010橋梁.xls', '01橋梁', 'B10', 'C10', NULL, NULL, NULL, NULL, NULL, 9),
  ('D010', 'D010橋梁', '百米標自', '百米標（自）', 'D010橋梁.xls', '01橋梁', 'B11', NULL, NULL, NULL, NULL, NULL, NULL, 10),
  ('D010', 'D010橋梁', '距離自', '距離（自）', 'D010橋梁.xls', '01橋梁', 'F11', NULL, NULL, NULL, NULL, NULL, NULL, 11),
  ('D010', 'D010橋梁', '橋長', '橋長', 'D010橋梁.xls', '01橋梁', 'B12', NULL, NULL, NULL, NULL, NULL, NULL, 12),
  ('D010', 'D010橋梁', '幅員', '幅員', 'D010橋梁.xls', '01橋梁', 'F12', NULL, NULL, NULL, NULL, NULL, NULL, 13),
  ('D010', 'D010橋梁', '架設年', '架設年', 'D010橋梁.xls', '01橋梁', 'B13', NULL, NULL, NULL, NULL, NULL, NULL, 14),
  ('D010', 'D010橋梁', '備考', '備考', 'D010橋梁.xls', '01橋梁', 'B15', NULL, NULL, NULL, 3, 10, NULL, 15),
  ('D015', 'D015橋梁上部工', '整理番号２', '整理番号２', 'D010橋梁.xls', '02上部工', 'A4', NULL, 1, 3, NULL, NULL, NULL, 16),
  ('D015', 'D015橋梁上部工', '構造体番号', '構造体番号', 'D010橋梁.xls', '02上部工', 'B4', NULL, 1, 3, NULL, NULL, NULL, 17),
  ('D015', 'D015橋梁上部工', '工事区分Ｃ', '工事区分', 'D010橋梁.xls', '02上部工', 'C4', 'D4', 1, 3, NULL, NULL, NULL, 18),
  ('D015', 'D015橋梁上部工', '上部工形式', '上部工形式', 'D010橋梁.xls', '02上部工', 'E4', NULL, 1, 3, NULL, NULL, NULL, 19),
  ('D015', 'D015橋梁上部工', '径間数', '径間数', 'D010橋梁.xls', '02上部工', 'F4', NULL, 1, 3, NULL, NULL, NULL, 20),
  ('D015', 'D015橋梁上部工', '整理番号２', '整理番号２', 'D010橋梁.xls', '02上部工', 'A5', NULL, 2, 3, NULL, NULL, NULL, 21),
  ('D015', 'D015橋梁上部工', '構造体番号', '構造体番号', 'D010橋梁.xls', '02上部工', 'B5', NULL, 2, 3, NULL, NULL, NULL, 22),
  ('D015', 'D015橋梁上部工', '工事区分Ｃ', '工事区分', 'D010橋梁.xls', '02上部工', 'C5', 'D5', 2, 3, NULL, NULL, NULL, 23),
  ('D015', 'D015橋梁上部工', '上部工形式', '上部工形式', 'D010橋梁.xls', '02上部工', 'E5', NULL, 2, 3, NULL, NULL, NULL, 24),
  ('D015', 'D015橋梁上部工', '径間数', '径間数', 'D010橋梁.xls', '02上部工', 'F5', NULL, 2, 3, NULL, NULL, NULL, 25),
  ('D015', 'D015橋梁上部工', '整理番号２', '整理番号２', 'D010橋梁.xls', '02上部工', 'A6', NULL, 3, 3, NULL, NULL, NULL, 26),
  ('D015', 'D015橋梁上部工', '構造体番号', '構造体番号', 'D010橋梁.xls', '02上部工', 'B6', NULL, 3, 3, NULL, NULL, NULL, 27),
  ('D015', 'D015橋梁上部工', '工事区分Ｃ', '工事区分', 'D010橋梁.xls', '02上部工', 'C6', 'D6', 3, 3, NULL, NULL, NULL, 28),
  ('D015', 'D015橋梁上部工', '上部工形式', '上部工形式', 'D010橋梁.xls', '02上部工', 'E6', NULL, 3, 3, NULL, NULL, NULL, 29),
  ('D015', 'D015橋梁上部工', '径間数', '径間数', 'D010橋梁.xls', '02上部工', 'F6', NULL, 3, 3, NULL, NULL, NULL, 30),
  ('D017', 'D017橋梁径間', '整理番号２', '整理番号２', 'D010橋梁.xls', '03径間', 'A4', NULL, 1, 5, NULL, NULL, NULL, 31),
  ('D017', 'D017橋梁径間', '整理番号３', '整理番号３', 'D010橋梁.xls', '03径間', 'B4', NULL, 1, 5, NULL, NULL, NULL, 32),
  ('D017', 'D017橋梁径間', '構造体番号', '構造体番号', 'D010橋梁.xls', '03径間', 'C4', NULL, 1, 5, NULL, NULL, NULL, 33),
  ('D017', 'D017橋梁径間', '径間番号', '径間番号', 'D010橋梁.xls', '03径間', 'D4', NULL, 1, 5, NULL, NULL, NULL, 34),
  ('D017', 'D017橋梁径間', '支間番号', '支間番号', 'D010橋梁.xls', '03径間', 'E4', NULL, 1, 5, NULL, NULL, NULL, 35),
  ('D017', 'D017橋梁径間', '支間長', '支間長', 'D010橋梁.xls', '03径間', 'F4', NULL, 1, 5, NULL, NULL, NULL, 36),
  ('D017', 'D017橋梁径間', '工事区分Ｃ', '工事区分', 'D010橋梁.xls', '03径間', 'G4', 'H4', 1, 5, NULL, NULL, NULL, 37),
  ('D017', 'D017橋梁径間', '整理番号２', '整理番号２', 'D010橋梁.xls', '03径間', 'A5', NULL, 2, 5, NULL, NULL, NULL, 38),
  ('D017', 'D017橋梁径間', '整理番号３', '整理番号３', 'D010橋梁.xls', '03径間', 'B5', NULL, 2, 5, NULL, NULL, NULL, 39),
  ('D017', 'D017橋梁径間', '構造体番号', '構造体番号', 'D010橋梁.xls', '03径間', 'C5', NULL, 2, 5, NULL, NULL, NULL, 40),
  ('D017', 'D017橋梁径間', '径間番号', '径間番号', 'D010橋梁.xls', '03径間', 'D5', NULL, 2, 5, NULL, NULL, NULL, 41),
  ('D017', 'D017橋梁径間', '支間番号', '支間番号', 'D010橋梁.xls', '03径間', 'E5', NULL, 2, 5, NULL, NULL, NULL, 42),
  ('D017', 'D017橋梁径間', '支間長', '支間長', 'D010橋梁.xls', '03径間', 'F5', NULL, 2, 5, NULL, NULL, NULL, 43),
  ('D017', 'D017橋梁径間', '工事区分Ｃ', '工事区分', 'D010橋梁.xls', '03径間', 'G5', 'H5', 2, 5, NULL, NULL, NULL, 44),
  ('D017', 'D017橋梁径間', '整理番号２', '整理番号２', 'D010橋梁.xls', '03径間', 'A6', NULL, 3, 5, NULL, NULL, NULL, 45),
  ('D017', 'D017橋梁径間', '整理番号３', '整理番号３', 'D010橋梁.xls', '03径間', 'B6', NULL, 3, 5, NULL, NULL, NULL, 46),
  ('D017', 'D017橋梁径間', '構造体番号', '構造体番号', 'D010橋梁.xls', '03径間', 'C6', NULL, 3, 5, NULL, NULL, NULL, 47),
  ('D017', 'D017橋梁径間', '径間番号', '径間番号', 'D010橋梁.xls', '03径間', 'D6', NULL, 3, 5, NULL, NULL, NULL, 48),
  ('D017', 'D017橋梁径間', '支間番号', '支間番号', 'D010橋梁.xls', '03径間', 'E6', NULL, 3, 5, NULL, NULL, NULL, 49),
  ('D017', 'D017橋梁径間', '支間長', '支間長', 'D010橋梁.xls', '03径間', 'F6', NULL, 3, 5, NULL, NULL, NULL, 50),
  ('D017', 'D017橋梁径間', '工事区分Ｃ', '工事区分', 'D010橋梁.xls', '03径間', 'G6', 'H6', 3, 5, NULL, NULL, NULL, 51),
  ('D017', 'D017橋梁径間', '整理番号２', '整理番号２', 'D010橋梁.xls', '03径間', 'A7', NULL, 4, 5, NULL, NULL, NULL, 52),
  ('D017', 'D017橋梁径間', '整理番号３', '整理番号３', 'D010橋梁.xls', '03径間', 'B7', NULL, 4, 5, NULL, NULL, NULL, 53),
  ('D017', 'D017橋梁径間', '構造体番号', '構造体番号', 'D010橋梁.xls', '03径間', 'C7', NULL, 4, 5, NULL, NULL, NULL, 54),
  ('D017', 'D017橋梁径間', '径間番号', '径間番号', 'D010橋梁.xls', '03径間', 'D7', NULL, 4, 5, NULL, NULL, NULL, 55),
  ('D017', 'D017橋梁径間', '支間番号', '支間番号', 'D010橋梁.xls', '03径間', 'E7', NULL, 4, 5, NULL, NULL, NULL, 56),
  ('D017', 'D017橋梁径間', '支間長', '支間長', 'D010橋梁.xls', '03径間', 'F7', NULL, 4, 5, NULL, NULL, NULL, 57),
  ('D017', 'D017橋梁径間', '工事区分Ｃ', '工事区分', 'D010橋梁.xls', '03径間', 'G7', 'H7', 4, 5, NULL, NULL, NULL, 58),
  ('D017', 'D017橋梁径間', '整理番号２', '整理番号２', 'D010橋梁.xls', '03径間', 'A8', NULL, 5, 5, NULL, NULL, NULL, 59),
  ('D017', 'D017橋梁径間', '整理番号３', '整理番号３', 'D010橋梁.xls', '03径間', 'B8', NULL, 5, 5, NULL, NULL, NULL, 60),
  ('D017', 'D017橋梁径間', '構造体番号', '構造体番号', 'D010橋梁.xls', '03径間', 'C8', NULL, 5, 5, NULL, NULL, NULL, 61),
  ('D017', 'D017橋梁径間', '径間番号', '径間番号', 'D010橋梁.xls', '03径間', 'D8', NULL, 5, 5, NULL, NULL, NULL, 62),
  ('D017', 'D017橋梁径間', '支間番号', '支間番号', 'D010橋梁.xls', '03径間', 'E8', NULL, 5, 5, NULL, NULL, NULL, 63),
  ('D017', 'D017橋梁径間', '支間長', '支間長', 'D010橋梁.xls', '03径間', 'F8', NULL, 5, 5, NULL, NULL, NULL, 64),
  ('D017', 'D017橋梁径間', '工事区分Ｃ', '工事区分', 'D010橋梁.xls', '03径間', 'G8', 'H8', 5, 5, NULL, NULL, NULL, 65),
  ('D01A', 'D01A橋梁図面類', '整理番号２', '整理番号２', 'D010橋梁.xls', '04図面', 'B2', NULL, NULL, NULL, NULL, NULL, NULL, 66),
  ('D01A', 'D01A橋梁図面類', '工事区分Ｃ', '工事区分', 'D010橋梁.xls', '04図面', 'E2', 'F2', NULL, NULL, NULL, NULL, NULL, 67),
  ('D01A', 'D01A橋梁図面類', '図面種別Ｃ', '図面種別', 'D010橋梁.xls', '04図面', 'B3', 'C3', NULL, NULL, NULL, NULL, NULL, 68),
  ('D01A', 'D01A橋梁図面類', '図面名称', '図面名称', 'D010橋梁.xls', '04図面', 'E3', NULL, NULL, NULL, NULL, NULL, NULL, 69),
  ('D01A', 'D01A橋梁図面類', '施設名称', '施設名称', 'D010橋梁.xls', '04図面', 'B4', NULL, NULL, NULL, NULL, NULL, NULL, 70),
  ('D01A', 'D01A橋梁図面類', '表示出力順', '表示出力順', 'D010橋梁.xls', '04図面', 'E4', NULL, NULL, NULL, NULL, NULL, NULL, 71),
  ('D01A', 'D01A橋梁図面類', '図面媒体名称', '図面媒体名称', 'D010橋梁.xls', '04図面', 'H4', NULL, NULL, NULL, NULL, NULL, NULL, 72),
  ('D01A', 'D01A橋梁図面類', '作成年月', '作成年月', 'D010橋梁.xls', '04図面', 'B5', NULL, NULL, NULL, NULL, NULL, NULL, 73),
  ('D01A', 'D01A橋梁図面類', '図面サイズ', '図面サイズ', 'D010橋梁.xls', '04図面', 'E5', NULL, NULL, NULL, NULL, NULL, NULL, 74),
  ('D01A', 'D01A橋梁図面類', 'ファイル名', 'ファイル名', 'D010橋梁.xls', '04図面', 'H5', NULL, NULL, NULL, NULL, NULL, NULL, 75);
