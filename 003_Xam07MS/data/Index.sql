-- Sample index database of the mathematics program (Xam07MS), made for this project.
-- install.sh builds DIR/Mathematics/Index.mdb and Index_Master.mdb from this file with sqlite3;
-- the program reads them through the Jet/OleDb stand-in (stubs/OleDb), which hands on to SQLite.
--
-- Codes and names:
--   FileID  = 1 & exam serial (3 digits) & (2030 - year) & 0     e.g. 1001270 (2003), 1005240 (2006)
--   FileNo  = year letter (A-H = 2000-2007) & exam serial & "M1" & "0"         e.g. D001M10, G005M10
--   DaimonNo = first six characters of FileNo & question number (= DaimonID)  e.g. D001M11, D001M12
-- Material files (laid out under 003_Xam07MS/data/files/Data2003 and Data2006):
--   every question has its material files (PDF of the exam, TXT / Word of each question)
--   EXCEPT the question D004M11 (exam D004M10, 埼玉大学 2003): no material file at all.
-- Questions: DocExistCode (編集) 1 = edited, AnsExistCode (解答) 1 = with answer;
--   MainMemo: text = with memo, ' ' or NULL = without memo.
-- Saved queries 検索結果表示用クエリ and preView are views; the stand-in puts the view's own
-- FROM clause in place of its name.

CREATE TABLE ExistIndex (ExistID BIT PRIMARY KEY, ExistName VARCHAR(10));
INSERT INTO ExistIndex VALUES (1, '有');
INSERT INTO ExistIndex VALUES (0, '無');

CREATE TABLE KousyuIndex (KousyuCode INT PRIMARY KEY, KousyuName VARCHAR(20));
INSERT INTO KousyuIndex VALUES (0, 'センター');
INSERT INTO KousyuIndex VALUES (1, '私立');
INSERT INTO KousyuIndex VALUES (2, '国立');
INSERT INTO KousyuIndex VALUES (3, '公立');

-- PrefCode: first digit = region (3 関東, 5 近畿); 99 = センター (no prefecture)
CREATE TABLE PrefIndex (PrefCode INT PRIMARY KEY, PrefName VARCHAR(20), AreaName VARCHAR(20));
INSERT INTO PrefIndex VALUES (31, '埼玉県', '関東');
INSERT INTO PrefIndex VALUES (32, '千葉県', '関東');
INSERT INTO PrefIndex VALUES (33, '東京都', '関東');
INSERT INTO PrefIndex VALUES (34, '神奈川県', '関東');
INSERT INTO PrefIndex VALUES (51, '滋賀県', '近畿');
INSERT INTO PrefIndex VALUES (52, '京都府', '近畿');
INSERT INTO PrefIndex VALUES (53, '大阪府', '近畿');
INSERT INTO PrefIndex VALUES (54, '兵庫県', '近畿');
INSERT INTO PrefIndex VALUES (99, '全国', 'センター');

-- AiueoCode: あ行 101-105; other rows two digits, first digit = row (1 か行, 2 さ行, 3 た行)
CREATE TABLE AiueoIndex (AiueoCode INT PRIMARY KEY, AiueoName VARCHAR(10), GyouName VARCHAR(10));
INSERT INTO AiueoIndex VALUES (101, 'あ', 'あ行');
INSERT INTO AiueoIndex VALUES (102, 'い', 'あ行');
INSERT INTO AiueoIndex VALUES (103, 'う', 'あ行');
INSERT INTO AiueoIndex VALUES (104, 'え', 'あ行');
INSERT INTO AiueoIndex VALUES (105, 'お', 'あ行');
INSERT INTO AiueoIndex VALUES (11, 'か', 'か行');
INSERT INTO AiueoIndex VALUES (12, 'き', 'か行');
INSERT INTO AiueoIndex VALUES (13, 'く', 'か行');
INSERT INTO AiueoIndex VALUES (14, 'け', 'か行');
INSERT INTO AiueoIndex VALUES (15, 'こ', 'か行');
INSERT INTO AiueoIndex VALUES (21, 'さ', 'さ行');
INSERT INTO AiueoIndex VALUES (22, 'し', 'さ行');
INSERT INTO AiueoIndex VALUES (23, 'す', 'さ行');
INSERT INTO AiueoIndex VALUES (24, 'せ', 'さ行');
INSERT INTO AiueoIndex VALUES (25, 'そ', 'さ行');
INSERT INTO AiueoIndex VALUES (31, 'た', 'た行');
INSERT INTO AiueoIndex VALUES (32, 'ち', 'た行');
INSERT INTO AiueoIndex VALUES (33, 'つ', 'た行');
INSERT INTO AiueoIndex VALUES (34, 'て', 'た行');
INSERT INTO AiueoIndex VALUES (35, 'と', 'た行');

CREATE TABLE UnivIndex (UnivCode INT PRIMARY KEY, UnivName VARCHAR(50), KousyuCode INT, PrefCode INT, AiueoCode INT);
INSERT INTO UnivIndex VALUES (1, '大学入試センター', 0, 99, 31);
INSERT INTO UnivIndex VALUES (2, '慶應義塾大学', 1, 33, 14);
INSERT INTO UnivIndex VALUES (3, '京都大学', 2, 52, 12);
INSERT INTO UnivIndex VALUES (4, '首都大学東京', 3, 33, 22);
INSERT INTO UnivIndex VALUES (5, '滋賀県立大学', 3, 51, 22);
INSERT INTO UnivIndex VALUES (6, '埼玉大学', 2, 31, 21);
INSERT INTO UnivIndex VALUES (7, '関西大学', 1, 53, 11);

-- KeitouCode: first digit = 系統 (3 理工系, 4 医療系); the row whose BunyaName is the 系統 itself is the 系統 as a whole
CREATE TABLE KeitouIndex (KeitouCode INT PRIMARY KEY, KeitouName VARCHAR(20), BunyaName VARCHAR(20));
INSERT INTO KeitouIndex VALUES (30, '理工系', '理工系');
INSERT INTO KeitouIndex VALUES (31, '理工系', '数学・理学');
INSERT INTO KeitouIndex VALUES (32, '理工系', '工学・情報');
INSERT INTO KeitouIndex VALUES (40, '医療系', '医療系');
INSERT INTO KeitouIndex VALUES (41, '医療系', '医学');
INSERT INTO KeitouIndex VALUES (42, '医療系', '看護・保健');

CREATE TABLE NanidoIndex (NanidoCode INT PRIMARY KEY, NanidoName VARCHAR(20));
INSERT INTO NanidoIndex VALUES (1, '難しい');
INSERT INTO NanidoIndex VALUES (2, 'やや難しい');
INSERT INTO NanidoIndex VALUES (3, 'ふつう');
INSERT INTO NanidoIndex VALUES (4, 'やさしい');

-- KaihouCode: one digit per answer format; two digits = two formats
CREATE TABLE KaihouIndex (KaihouCode INT PRIMARY KEY, KaihouName VARCHAR(20));
INSERT INTO KaihouIndex VALUES (1, '記述');
INSERT INTO KaihouIndex VALUES (2, '穴埋め');
INSERT INTO KaihouIndex VALUES (3, '選択');
INSERT INTO KaihouIndex VALUES (4, 'マーク');
INSERT INTO KaihouIndex VALUES (5, '論述');
INSERT INTO KaihouIndex VALUES (12, '記述・穴埋め');

-- BunruiCode: Lebel 3 大分類 ##00, Lebel 2 中分類 ###0, Lebel 1 小分類 ####;
-- subject (rdoKamoku_n) = ROUND((BunruiCode - 500) / 1000): 1 数学Ⅰ, 2 数学Ⅱ, 4 数学A, 5 数学B
CREATE TABLE BunruiIndex (BunruiCode INT PRIMARY KEY, BunruiName VARCHAR(50), BunruiName2 VARCHAR(50), Lebel INT, DaiBunruiCode INT, ChuBunruiCode INT);
INSERT INTO BunruiIndex VALUES (1100, '方程式と不等式', '方程式と不等式', 3, 1100, 0);
INSERT INTO BunruiIndex VALUES (1110, '二次方程式', '二次方程式', 2, 1100, 1110);
INSERT INTO BunruiIndex VALUES (1111, '解の公式', '解の公式', 1, 1100, 1110);
INSERT INTO BunruiIndex VALUES (1112, '判別式', '判別式', 1, 1100, 1110);
INSERT INTO BunruiIndex VALUES (1120, '不等式', '不等式', 2, 1100, 1120);
INSERT INTO BunruiIndex VALUES (1121, '一次不等式', '一次不等式', 1, 1100, 1120);
INSERT INTO BunruiIndex VALUES (2100, '微分法', '微分法', 3, 2100, 0);
INSERT INTO BunruiIndex VALUES (2110, '導関数', '導関数', 2, 2100, 2110);
INSERT INTO BunruiIndex VALUES (2111, '接線', '接線', 1, 2100, 2110);
INSERT INTO BunruiIndex VALUES (2200, '積分法', '積分法', 3, 2200, 0);
INSERT INTO BunruiIndex VALUES (2210, '定積分', '定積分', 2, 2200, 2210);
INSERT INTO BunruiIndex VALUES (2211, '面積', '面積', 1, 2200, 2210);
INSERT INTO BunruiIndex VALUES (4100, '場合の数と確率', '場合の数と確率', 3, 4100, 0);
INSERT INTO BunruiIndex VALUES (4110, '確率', '確率', 2, 4100, 4110);
INSERT INTO BunruiIndex VALUES (4111, '独立試行', '独立試行', 1, 4100, 4110);
INSERT INTO BunruiIndex VALUES (5100, 'ベクトル', 'ベクトル', 3, 5100, 0);
INSERT INTO BunruiIndex VALUES (5110, '平面ベクトル', '平面ベクトル', 2, 5100, 5110);
INSERT INTO BunruiIndex VALUES (5111, '内積', '内積', 1, 5100, 5110);

CREATE TABLE FileIndex (FileID INT PRIMARY KEY, FileNo VARCHAR(10), UnivCode INT, NitteiInfo VARCHAR(50), GakubuInfo VARCHAR(100), GakubuCode VARCHAR(50), NyushiInfo VARCHAR(100));
INSERT INTO FileIndex VALUES (1001270, 'D001M10', 1, '1/18', '本試験', '', '大学入試センター試験 数学Ⅰ・数学A');
INSERT INTO FileIndex VALUES (1002270, 'D002M10', 2, '2/14 A方式', '理工学部', '@31@32', '慶應義塾大学 一般入試');
INSERT INTO FileIndex VALUES (1003270, 'D003M10', 3, '2/25 前期', '医学部医学科', '@41', '京都大学 前期日程');
INSERT INTO FileIndex VALUES (1004270, 'D004M10', 6, '3/12 後期', '理学部数学科', '@31', '埼玉大学 後期日程');
INSERT INTO FileIndex VALUES (1005240, 'G005M10', 1, '1/21', '本試験', '', '大学入試センター試験 数学Ⅱ・数学B');
INSERT INTO FileIndex VALUES (1006240, 'G006M10', 7, '2/5 B方式', '総合情報学部', '@32', '関西大学 一般入試');
INSERT INTO FileIndex VALUES (1007240, 'G007M10', 4, '2/25 前期', '都市教養学部 理工系', '@31', '首都大学東京 前期日程');
INSERT INTO FileIndex VALUES (1008240, 'G008M10', 5, '3/8 C方式', '人間看護学部', '@42', '滋賀県立大学 一般入試');

CREATE TABLE MainIndex (FileID INT, DaimonID INT, DaimonNo VARCHAR(10) PRIMARY KEY, NendoCode INT,
  DocExistCode BIT, AnsExistCode BIT, NanidoCode INT, KaihouCode INT,
  Bunrui1 INT, Bunrui2 INT, Bunrui3 INT, Bunrui4 INT, Bunrui5 INT, Bunrui6 INT, Bunrui7 INT, Bunrui8 INT,
  MainMemo TEXT, ExtraMemo TEXT, ExamText TEXT);
-- FileID, DaimonID, DaimonNo, NendoCode, 編集, 解答, 難易度, 解答方式, 分類1-8, メモ, 備考, 簡易表示
INSERT INTO MainIndex VALUES (1001270, 1, 'D001M11', 2003, 1, 1, 3, 4, 1111, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '二次方程式の基本', NULL, '二次方程式 x^2-5x+6=0 を解け。');
INSERT INTO MainIndex VALUES (1001270, 2, 'D001M12', 2003, 1, 1, 4, 4, 4111, 1112, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, 'さいころを2回投げるときの確率を求めよ。');
INSERT INTO MainIndex VALUES (1001270, 3, 'D001M13', 2003, 1, 0, 3, 3, 1121, NULL, NULL, NULL, NULL, NULL, NULL, NULL, ' ', NULL, '一次不等式 2x+1>5 を解け。');
INSERT INTO MainIndex VALUES (1002270, 1, 'D002M11', 2003, 1, 1, 2, 1, 2111, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '微分の応用', '授業で使用', '曲線 y=x^3 の接線の方程式を求めよ。');
INSERT INTO MainIndex VALUES (1002270, 2, 'D002M12', 2003, 0, 0, 1, 12, 2211, 2111, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '放物線と接線で囲まれた部分の面積を求めよ。');
INSERT INTO MainIndex VALUES (1003270, 1, 'D003M11', 2003, 1, 1, 1, 5, 5111, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '証明問題', NULL, 'ベクトルの内積を用いて垂直であることを証明せよ。');
INSERT INTO MainIndex VALUES (1003270, 2, 'D003M12', 2003, 1, 0, 2, 1, 1121, 1111, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '不等式を満たす整数の個数を求めよ。');
INSERT INTO MainIndex VALUES (1003270, 3, 'D003M13', 2003, 1, 1, 3, 2, 4111, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '反復試行の確率の空欄を埋めよ。');
INSERT INTO MainIndex VALUES (1004270, 1, 'D004M11', 2003, 0, 0, 3, 2, 1112, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '判別式を用いて実数解の個数を調べよ。');
INSERT INTO MainIndex VALUES (1005240, 1, 'G005M11', 2006, 1, 1, 3, 4, 2211, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '積分の計算', NULL, '定積分で面積を求めよ。');
INSERT INTO MainIndex VALUES (1005240, 2, 'G005M12', 2006, 1, 1, 4, 4, 5111, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '平面ベクトルの内積を求めよ。');
INSERT INTO MainIndex VALUES (1005240, 3, 'G005M13', 2006, 1, 1, 3, 4, 2111, 2211, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '追試と比較', '接線と面積の融合問題。');
INSERT INTO MainIndex VALUES (1006240, 1, 'G006M11', 2006, 1, 1, 3, 3, 4111, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '確率の値を選択肢から選べ。');
INSERT INTO MainIndex VALUES (1006240, 2, 'G006M12', 2006, 0, 1, 2, 3, 1111, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '選択式', NULL, '解の公式を用いる問題。');
INSERT INTO MainIndex VALUES (1007240, 1, 'G007M11', 2006, 1, 1, 2, 1, 1111, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '頻出', NULL, '二次方程式の解と係数の関係。');
INSERT INTO MainIndex VALUES (1007240, 2, 'G007M12', 2006, 1, 0, 1, 5, 2111, 5111, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '接線とベクトルの論述問題。');
INSERT INTO MainIndex VALUES (1007240, 3, 'G007M13', 2006, 1, 1, 4, 2, 1121, NULL, NULL, NULL, NULL, NULL, NULL, NULL, ' ', NULL, '不等式の空欄補充。');
INSERT INTO MainIndex VALUES (1008240, 1, 'G008M11', 2006, 1, 1, 4, 2, 1121, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '一次不等式の文章題。');
INSERT INTO MainIndex VALUES (1008240, 2, 'G008M12', 2006, 0, 0, 3, 12, 4111, 1112, NULL, NULL, NULL, NULL, NULL, NULL, '看護系頻出', NULL, '確率と判別式の記述・穴埋め。');
INSERT INTO MainIndex VALUES (1008240, 3, 'G008M13', 2006, 1, 1, 2, 1, 5111, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '内積の最大値を求めよ。');

CREATE TABLE KeyIndex (KeyID INT PRIMARY KEY, KeyWord VARCHAR(50), KeyDate DATETIME);
INSERT INTO KeyIndex VALUES (1, '接線', '2006/10/01 10:00:00');
INSERT INTO KeyIndex VALUES (2, '確率', '2006/10/02 10:00:00');
INSERT INTO KeyIndex VALUES (3, '面積', '2006/10/03 10:00:00');

CREATE TABLE TestLogIndex (TestKey INT, TestID INT, Date VARCHAR(20), FileNo VARCHAR(10), NendoCode VARCHAR(10),
  Daigakumei VARCHAR(50), NitteiHoushiki VARCHAR(50), GakubuGakka VARCHAR(100), MondaiNo VARCHAR(10),
  FindItems TEXT, TestMemo TEXT, DaimonNo VARCHAR(10), KousyuName VARCHAR(20), PrefName VARCHAR(20), SetName VARCHAR(50));
INSERT INTO TestLogIndex VALUES (1, 1, '2006/11/01 09:30:00', 'G005M11', '2006', '大学入試センター', '1/21', '本試験', '1', '>2006年', '積分の計算', 'G005M11', 'センター', '全国', '積分テスト');
INSERT INTO TestLogIndex VALUES (2, 1, '2006/11/01 09:30:00', 'G007M11', '2006', '首都大学東京', '2/25 前期', '都市教養学部 理工系', '1', '>2006年', '頻出', 'G007M11', '公立', '東京都', '積分テスト');
INSERT INTO TestLogIndex VALUES (3, 2, '2006/11/05 14:00:00', 'D001M10', '2003', '大学入試センター', '1/18', '本試験', '1', '>2003年', '二次方程式の基本', 'D001M11', 'センター', '全国', '復習テスト');

CREATE VIEW 検索結果表示用クエリ AS SELECT MainIndex.*, FileIndex.FileNo, UnivIndex.UnivName FROM
  MainIndex INNER JOIN FileIndex ON MainIndex.FileID = FileIndex.FileID
  INNER JOIN UnivIndex ON FileIndex.UnivCode = UnivIndex.UnivCode
  LEFT JOIN KousyuIndex ON UnivIndex.KousyuCode = KousyuIndex.KousyuCode
  LEFT JOIN PrefIndex ON UnivIndex.PrefCode = PrefIndex.PrefCode
  LEFT JOIN ExistIndex ON MainIndex.DocExistCode = ExistIndex.ExistID
  LEFT JOIN ExistIndex AS ExistIndex_1 ON MainIndex.AnsExistCode = ExistIndex_1.ExistID
  LEFT JOIN NanidoIndex ON MainIndex.NanidoCode = NanidoIndex.NanidoCode
  LEFT JOIN KaihouIndex ON MainIndex.KaihouCode = KaihouIndex.KaihouCode
  LEFT JOIN BunruiIndex ON MainIndex.Bunrui1 = BunruiIndex.BunruiCode
  LEFT JOIN BunruiIndex AS BunruiIndex_1 ON MainIndex.Bunrui2 = BunruiIndex_1.BunruiCode
  LEFT JOIN BunruiIndex AS BunruiIndex_2 ON MainIndex.Bunrui3 = BunruiIndex_2.BunruiCode
  LEFT JOIN BunruiIndex AS BunruiIndex_3 ON MainIndex.Bunrui4 = BunruiIndex_3.BunruiCode
  LEFT JOIN BunruiIndex AS BunruiIndex_4 ON MainIndex.Bunrui5 = BunruiIndex_4.BunruiCode
  LEFT JOIN BunruiIndex AS BunruiIndex_5 ON MainIndex.Bunrui6 = BunruiIndex_5.BunruiCode
  LEFT JOIN BunruiIndex AS BunruiIndex_6 ON MainIndex.Bunrui7 = BunruiIndex_6.BunruiCode
  LEFT JOIN BunruiIndex AS BunruiIndex_7 ON MainIndex.Bunrui8 = BunruiIndex_7.BunruiCode;

CREATE VIEW preView AS SELECT MainIndex.*, FileIndex.NitteiInfo, FileIndex.GakubuInfo, UnivIndex.UnivName FROM
  MainIndex INNER JOIN FileIndex ON MainIndex.FileID = FileIndex.FileID
  INNER JOIN UnivIndex ON FileIndex.UnivCode = UnivIndex.UnivCode
  LEFT JOIN NanidoIndex ON MainIndex.NanidoCode = NanidoIndex.NanidoCode
  LEFT JOIN KaihouIndex ON MainIndex.KaihouCode = KaihouIndex.KaihouCode
  LEFT JOIN BunruiIndex ON MainIndex.Bunrui1 = BunruiIndex.BunruiCode
  LEFT JOIN BunruiIndex AS BunruiIndex_1 ON MainIndex.Bunrui2 = BunruiIndex_1.BunruiCode
  LEFT JOIN BunruiIndex AS BunruiIndex_2 ON MainIndex.Bunrui3 = BunruiIndex_2.BunruiCode
  LEFT JOIN BunruiIndex AS BunruiIndex_3 ON MainIndex.Bunrui4 = BunruiIndex_3.BunruiCode
  LEFT JOIN BunruiIndex AS BunruiIndex_4 ON MainIndex.Bunrui5 = BunruiIndex_4.BunruiCode
  LEFT JOIN BunruiIndex AS BunruiIndex_5 ON MainIndex.Bunrui6 = BunruiIndex_5.BunruiCode
  LEFT JOIN BunruiIndex AS BunruiIndex_6 ON MainIndex.Bunrui7 = BunruiIndex_6.BunruiCode
  LEFT JOIN BunruiIndex AS BunruiIndex_7 ON MainIndex.Bunrui8 = BunruiIndex_7.BunruiCode;
