-- Schema and master rows of the program's database (Medic_ins.mdb, an SQLite file here).
-- The build makes Medic_ins_NEW.mdb from this every time, and Medic_ins.mdb where none is there yet.
CREATE TABLE T_設定 (type INT, kencd TEXT, tencd TEXT, no TEXT, eda TEXT, name TEXT, insurance INT,
  hospitalization INT, treatment INT, request DATETIME, path TEXT, Ver DOUBLE);
CREATE TABLE T_基本 (code TEXT, recipient TEXT, name TEXT, birthday DATETIME, n_insurance INT,
  n_insurance_no TEXT, n_ratio INT, PublicPay1 TEXT, PublicPay2 TEXT);
CREATE TABLE T_データ (code TEXT, recipient TEXT, diagnosis DATETIME, eda INT, total INT, payment INT,
  request DATETIME, insurance INT, insurance_no TEXT, hospitalization INT, ratio INT, treatment INT,
  PublicPay1 TEXT, PublicPay2 TEXT);
CREATE TABLE WK_データ (枝番 INT, 氏名 TEXT, 保険者番号 TEXT, 合計点数 INT, 自己負担支払額 INT);
CREATE TABLE T_市町村 (code INT, name TEXT);
CREATE TABLE T_元号 (code INT, name TEXT);
CREATE TABLE T_元号_生年月日 (code INT, name TEXT);
CREATE TABLE T_保険種別 (code INT, name TEXT);
CREATE TABLE T_入外区分 (code INT, name TEXT);
CREATE TABLE T_割合 (code INT, name TEXT);
CREATE TABLE T_診療科 (code INT, name TEXT);
CREATE TABLE T_機関種別 (code INT, name TEXT);

INSERT INTO T_設定 (type, path, Ver) VALUES (0, '', 1.12);
INSERT INTO T_市町村 VALUES (1, '鹿児島市'), (2, '鹿屋市'), (3, '枕崎市'), (4, '阿久根市'), (5, '出水市'),
  (6, '伊佐市'), (7, '指宿市'), (8, '西之表市'), (9, '垂水市'), (10, '薩摩川内市'), (50, '屋久島町'),
  (51, '南九州市'), (52, '姶良市');
INSERT INTO T_元号 VALUES (1, '明治'), (2, '大正'), (3, '昭和'), (4, '平成'), (5, '令和');
INSERT INTO T_元号_生年月日 VALUES (2, '大正'), (3, '昭和'), (4, '平成');
INSERT INTO T_保険種別 VALUES (1, '社保'), (2, '国保'), (3, '退職');
INSERT INTO T_入外区分 VALUES (1, '入院'), (2, '外来');
INSERT INTO T_割合 VALUES (1, '1割'), (2, '2割'), (3, '3割');
INSERT INTO T_診療科 VALUES (10, '内科'), (11, '小児科'), (12, '外科'), (13, '整形外科'), (14, '皮膚科'),
  (15, '眼科'), (16, '耳鼻咽喉科'), (17, '産婦人科'), (18, '歯科');
INSERT INTO T_機関種別 VALUES (1, '医療機関'), (2, '施術機関');
