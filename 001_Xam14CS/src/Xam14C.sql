-- Xam14C.mdb の構成（データなし）。sqlite3 Xam14C.mdb < Xam14C.sql で作る
CREATE TABLE FileIndex (FileID INTEGER PRIMARY KEY, NyushiInfo TEXT, Nendo INTEGER);
CREATE TABLE nBunruiIndex (bunruiID INTEGER PRIMARY KEY, bunruiName TEXT);
CREATE TABLE oBunruiIndex (bunruiID INTEGER PRIMARY KEY, bunruiName TEXT);
CREATE TABLE ExistIndex (ExistID INTEGER PRIMARY KEY, ExistName TEXT);
CREATE TABLE NanidoIndex (NanidoID INTEGER PRIMARY KEY, NanidoName TEXT);
CREATE TABLE KaihouIndex (KaihouID INTEGER PRIMARY KEY, KaihouName TEXT);
CREATE TABLE MainIndex (DaimonNo INTEGER PRIMARY KEY, FileID INTEGER, DaimonID INTEGER, CommonNo TEXT, MondaiText TEXT,
  nBunruiID1 INTEGER, nBunruiID2 INTEGER, nBunruiID3 INTEGER, nBunruiID4 INTEGER, nBunruiID5 INTEGER, nBunruiID6 INTEGER, nBunruiID7 INTEGER, nBunruiID8 INTEGER,
  oBunruiID1 INTEGER, oBunruiID2 INTEGER, oBunruiID3 INTEGER, oBunruiID4 INTEGER, oBunruiID5 INTEGER, oBunruiID6 INTEGER, oBunruiID7 INTEGER, oBunruiID8 INTEGER,
  HenshuID INTEGER, KaitouID INTEGER, NanidoID INTEGER, KaihouID INTEGER);
CREATE TABLE TestLogIndex (Date TEXT, SetName TEXT, DaimonNo INTEGER, TestMemo TEXT, FindItems TEXT);
CREATE TABLE KeyIndex (KeyID INTEGER PRIMARY KEY, KeyWord TEXT, Date TEXT);
CREATE VIEW 検索結果表示用クエリ新課程 AS SELECT *
FROM MainIndex INNER JOIN FileIndex ON MainIndex.FileID = FileIndex.FileID
  LEFT JOIN nBunruiIndex ON MainIndex.nBunruiID1 = nBunruiIndex.bunruiID
  LEFT JOIN nBunruiIndex AS nBunruiIndex_1 ON MainIndex.nBunruiID2 = nBunruiIndex_1.bunruiID
  LEFT JOIN nBunruiIndex AS nBunruiIndex_2 ON MainIndex.nBunruiID3 = nBunruiIndex_2.bunruiID
  LEFT JOIN nBunruiIndex AS nBunruiIndex_3 ON MainIndex.nBunruiID4 = nBunruiIndex_3.bunruiID
  LEFT JOIN nBunruiIndex AS nBunruiIndex_4 ON MainIndex.nBunruiID5 = nBunruiIndex_4.bunruiID
  LEFT JOIN nBunruiIndex AS nBunruiIndex_5 ON MainIndex.nBunruiID6 = nBunruiIndex_5.bunruiID
  LEFT JOIN nBunruiIndex AS nBunruiIndex_6 ON MainIndex.nBunruiID7 = nBunruiIndex_6.bunruiID
  LEFT JOIN nBunruiIndex AS nBunruiIndex_7 ON MainIndex.nBunruiID8 = nBunruiIndex_7.bunruiID
  LEFT JOIN ExistIndex ON MainIndex.HenshuID = ExistIndex.ExistID
  LEFT JOIN ExistIndex AS ExistIndex_1 ON MainIndex.KaitouID = ExistIndex_1.ExistID
  LEFT JOIN NanidoIndex ON MainIndex.NanidoID = NanidoIndex.NanidoID
  LEFT JOIN KaihouIndex ON MainIndex.KaihouID = KaihouIndex.KaihouID;
CREATE VIEW 検索結果表示用クエリ旧課程 AS SELECT *
FROM MainIndex INNER JOIN FileIndex ON MainIndex.FileID = FileIndex.FileID
  LEFT JOIN oBunruiIndex ON MainIndex.oBunruiID1 = oBunruiIndex.bunruiID
  LEFT JOIN oBunruiIndex AS oBunruiIndex_1 ON MainIndex.oBunruiID2 = oBunruiIndex_1.bunruiID
  LEFT JOIN oBunruiIndex AS oBunruiIndex_2 ON MainIndex.oBunruiID3 = oBunruiIndex_2.bunruiID
  LEFT JOIN oBunruiIndex AS oBunruiIndex_3 ON MainIndex.oBunruiID4 = oBunruiIndex_3.bunruiID
  LEFT JOIN oBunruiIndex AS oBunruiIndex_4 ON MainIndex.oBunruiID5 = oBunruiIndex_4.bunruiID
  LEFT JOIN oBunruiIndex AS oBunruiIndex_5 ON MainIndex.oBunruiID6 = oBunruiIndex_5.bunruiID
  LEFT JOIN oBunruiIndex AS oBunruiIndex_6 ON MainIndex.oBunruiID7 = oBunruiIndex_6.bunruiID
  LEFT JOIN oBunruiIndex AS oBunruiIndex_7 ON MainIndex.oBunruiID8 = oBunruiIndex_7.bunruiID
  LEFT JOIN ExistIndex ON MainIndex.HenshuID = ExistIndex.ExistID
  LEFT JOIN ExistIndex AS ExistIndex_1 ON MainIndex.KaitouID = ExistIndex_1.ExistID
  LEFT JOIN NanidoIndex ON MainIndex.NanidoID = NanidoIndex.NanidoID
  LEFT JOIN KaihouIndex ON MainIndex.KaihouID = KaihouIndex.KaihouID;
