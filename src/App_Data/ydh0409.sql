-- Schema of a meet's database and the demo meet ydh0409. The start command makes
-- App_Data/ydh0409.db from this file when it is missing (sqlite3 ydh0409.db < ydh0409.sql).
CREATE TABLE ydhinfo (编号 INTEGER PRIMARY KEY, mingcheng TEXT NOT NULL DEFAULT '', validdate TEXT NOT NULL DEFAULT '',
  guicheng TEXT NOT NULL DEFAULT '', adminpwd TEXT NOT NULL DEFAULT '');
CREATE TABLE zhushezhi (编号 INTEGER PRIMARY KEY);
CREATE TABLE groupinfo (索引序号 INTEGER PRIMARY KEY, 单位名称 TEXT NOT NULL DEFAULT '', 组别 TEXT NOT NULL DEFAULT '',
  man_min INTEGER NOT NULL DEFAULT 0, man_max INTEGER NOT NULL DEFAULT 0, women_min INTEGER NOT NULL DEFAULT 0,
  women_max INTEGER NOT NULL DEFAULT 0, 报名密码 TEXT NOT NULL DEFAULT '', zubieindex INTEGER NOT NULL DEFAULT 1,
  xz1 TEXT NOT NULL DEFAULT '0', xz2 TEXT NOT NULL DEFAULT '0', xz3 TEXT NOT NULL DEFAULT '0',
  领队 TEXT NOT NULL DEFAULT '', 教练 TEXT NOT NULL DEFAULT '', 医生 TEXT NOT NULL DEFAULT '',
  工作人员 TEXT NOT NULL DEFAULT '', 联系电话 TEXT NOT NULL DEFAULT '');
CREATE TABLE maininfo (运动员号码 INTEGER PRIMARY KEY, 单位名称 TEXT NOT NULL DEFAULT '', 姓名 TEXT NOT NULL DEFAULT '',
  性别 TEXT NOT NULL DEFAULT '', 参赛项目1 TEXT NOT NULL DEFAULT '', 参赛项目2 TEXT NOT NULL DEFAULT '',
  参赛项目3 TEXT NOT NULL DEFAULT '', 参赛项目4 TEXT NOT NULL DEFAULT '', id1 INTEGER NOT NULL DEFAULT 0,
  id2 INTEGER NOT NULL DEFAULT 0, id3 INTEGER NOT NULL DEFAULT 0, id4 INTEGER NOT NULL DEFAULT 0,
  组别 TEXT NOT NULL DEFAULT '', 参赛类型 TEXT NOT NULL DEFAULT '比赛', 出生日期 TEXT NOT NULL DEFAULT '',
  注册ID TEXT NOT NULL DEFAULT '');
CREATE TABLE xiangmushezhi (索引序号 INTEGER PRIMARY KEY, 开设项目 TEXT NOT NULL DEFAULT '', z1 TEXT NOT NULL DEFAULT '0', z2 TEXT NOT NULL DEFAULT '0', z3 TEXT NOT NULL DEFAULT '0', z4 TEXT NOT NULL DEFAULT '0', z5 TEXT NOT NULL DEFAULT '0', z6 TEXT NOT NULL DEFAULT '0', z7 TEXT NOT NULL DEFAULT '0', z8 TEXT NOT NULL DEFAULT '0', z9 TEXT NOT NULL DEFAULT '0', z10 TEXT NOT NULL DEFAULT '0', z11 TEXT NOT NULL DEFAULT '0', z12 TEXT NOT NULL DEFAULT '0', z13 TEXT NOT NULL DEFAULT '0', z14 TEXT NOT NULL DEFAULT '0', z15 TEXT NOT NULL DEFAULT '0', z16 TEXT NOT NULL DEFAULT '0', z17 TEXT NOT NULL DEFAULT '0', z18 TEXT NOT NULL DEFAULT '0', z19 TEXT NOT NULL DEFAULT '0', z20 TEXT NOT NULL DEFAULT '0', z21 TEXT NOT NULL DEFAULT '0', z22 TEXT NOT NULL DEFAULT '0', z23 TEXT NOT NULL DEFAULT '0', z24 TEXT NOT NULL DEFAULT '0');
CREATE TABLE allxm (xmid INTEGER PRIMARY KEY, xmname TEXT NOT NULL DEFAULT '');

INSERT INTO ydhinfo VALUES (1, '2026年市中小学生田径运动会', '2030-06-30',
  '一、比赛时间：另行通知。
二、每个单位每个单项限报2人；每位运动员个人项目限报2项，接力项目限报1项。
三、运动员须按规定时间检录，过时不候。', 'admin888');
INSERT INTO zhushezhi VALUES (1);

INSERT INTO groupinfo (索引序号, 单位名称, 组别, man_min, man_max, women_min, women_max, 报名密码, zubieindex, xz1, xz2, xz3) VALUES
  (1, '第一中学', '甲组', 1001, 1006, 1101, 1106, '111111', 1, '2', '2', '1'),
  (2, '第二中学', '甲组', 1201, 1206, 1301, 1306, '222222', 1, '2', '2', '1'),
  (3, '实验小学', '乙组', 2001, 2006, 2101, 2106, '333333', 2, '2', '2', '1');
INSERT INTO maininfo (运动员号码, 单位名称, 性别, 组别) VALUES
  (1001, '第一中学', '男', '甲组'),
  (1002, '第一中学', '男', '甲组'),
  (1003, '第一中学', '男', '甲组'),
  (1004, '第一中学', '男', '甲组'),
  (1005, '第一中学', '男', '甲组'),
  (1006, '第一中学', '男', '甲组'),
  (1101, '第一中学', '女', '甲组'),
  (1102, '第一中学', '女', '甲组'),
  (1103, '第一中学', '女', '甲组'),
  (1104, '第一中学', '女', '甲组'),
  (1105, '第一中学', '女', '甲组'),
  (1106, '第一中学', '女', '甲组'),
  (1201, '第二中学', '男', '甲组'),
  (1202, '第二中学', '男', '甲组'),
  (1203, '第二中学', '男', '甲组'),
  (1204, '第二中学', '男', '甲组'),
  (1205, '第二中学', '男', '甲组'),
  (1206, '第二中学', '男', '甲组'),
  (1301, '第二中学', '女', '甲组'),
  (1302, '第二中学', '女', '甲组'),
  (1303, '第二中学', '女', '甲组'),
  (1304, '第二中学', '女', '甲组'),
  (1305, '第二中学', '女', '甲组'),
  (1306, '第二中学', '女', '甲组'),
  (2001, '实验小学', '男', '乙组'),
  (2002, '实验小学', '男', '乙组'),
  (2003, '实验小学', '男', '乙组'),
  (2004, '实验小学', '男', '乙组'),
  (2005, '实验小学', '男', '乙组'),
  (2006, '实验小学', '男', '乙组'),
  (2101, '实验小学', '女', '乙组'),
  (2102, '实验小学', '女', '乙组'),
  (2103, '实验小学', '女', '乙组'),
  (2104, '实验小学', '女', '乙组'),
  (2105, '实验小学', '女', '乙组'),
  (2106, '实验小学', '女', '乙组');
INSERT INTO xiangmushezhi (索引序号, 开设项目, z1, z2, z3, z4) VALUES
  (0, '未选择', '1', '1', '1', '1'),
  (1, '100米', '1', '1', '1', '1'),
  (2, '200米', '1', '1', '0', '0'),
  (3, '跳远', '1', '1', '1', '1'),
  (4, '铅球', '1', '0', '1', '0'),
  (5, '跳高', '0', '1', '0', '1'),
  (6, '4×100米接力', '1', '1', '1', '1'),
  (7, '4×400米接力', '1', '1', '0', '0');
INSERT INTO allxm VALUES
  (1, '100米'),
  (2, '200米'),
  (3, '跳远'),
  (4, '铅球'),
  (5, '跳高'),
  (101, '4×100米接力'),
  (102, '4×400米接力');
