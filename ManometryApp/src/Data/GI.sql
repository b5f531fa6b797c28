-- Schema of the program's database Data\GI.mdb, as plain SQL. When GI.mdb is missing, the first
-- open creates it from this file, as an installer's empty database would.
-- Column order follows the places that read "select *" by index. Date-like columns that the
-- code fills with short-date text are TEXT; key text columns compare without case, as Jet does.
-- Column names marked PLACEHOLDER are never spelt out by the code (read by position or shown
-- from the grid's column names).

CREATE TABLE Patient (
    病人编号 TEXT COLLATE NOCASE, 病人名称 TEXT, 年龄 REAL, 性别 TEXT, 住址 TEXT, 联系方式 TEXT,
    体重 TEXT, 身高 TEXT, 出生年月 TEXT, 主要症状 TEXT, 其他症状 TEXT, 备注 TEXT, 住院号 TEXT,
    床号 TEXT, 科室名称 TEXT, 登记医生 TEXT,
    申请单号 TEXT, 条码号 TEXT, 卡号 TEXT, 发票号 TEXT, 收费 NUMERIC, 诊室号 TEXT, 号牌 TEXT,
    登记时间 TEXT, 当前状态 TEXT, 预约日期 TEXT,
    标识 INTEGER PRIMARY KEY AUTOINCREMENT
);

CREATE TABLE Person (
    编号 INTEGER PRIMARY KEY AUTOINCREMENT, 医生编号 TEXT COLLATE NOCASE, 医生名字 TEXT, 职务 TEXT,
    住址 TEXT, 联系方式 TEXT, 备注 TEXT
);

CREATE TABLE Study (
    病人编号 TEXT COLLATE NOCASE, 操作编号 TEXT COLLATE NOCASE, 操作类型 TEXT, 操作名称 TEXT,
    数据路径 TEXT, 医生 TEXT, 操作者 TEXT, 日期 TEXT, 分析 TEXT, 打印 TEXT, 开始时间 TEXT, 结束时间 TEXT
);

CREATE TABLE Eventlog (事件发生时间 TEXT COLLATE JETDATE, 功能模块 TEXT, 事件摘要 TEXT);

CREATE TABLE pz (编号 INTEGER, shang REAL, xia REAL);
INSERT INTO pz (编号, shang, xia) VALUES (1, 2, 2);

CREATE TABLE hd ("4" TEXT);

CREATE TABLE ESOLoadingData (
    StudyID TEXT COLLATE NOCASE, 病人ID TEXT COLLATE NOCASE, 病人姓名 TEXT,
    上端位置 TEXT, 平均长度 TEXT, 最大静息压 TEXT, 最小静息压 TEXT, 平均静息压 TEXT,
    呼气末端平均压 TEXT, 最大湿咽松弛压 TEXT, 最小湿咽松弛压 TEXT, 平均松弛压 TEXT,
    完全松弛压 TEXT, 平均值L TEXT, 最大值L TEXT, 最小值L TEXT, 平均宽度L TEXT,
    超低压临界值定义 TEXT, 收缩波超低压L TEXT, 超高压临界值定义 TEXT, 收缩波超高压L TEXT,
    平均值M TEXT, 最大值M TEXT, 最小值M TEXT, 平均宽度M TEXT, 超低压临界值定义M TEXT,
    收缩波超低压M TEXT, 超高压临界值定义M TEXT, 收缩波超高压M TEXT,
    正向传导L TEXT, 同步收缩L TEXT, 逆向传导L TEXT, 多峰波L TEXT,
    正向传导M TEXT, 同步收缩M TEXT, 逆向传导M TEXT, 多峰波M TEXT,
    正向传导U TEXT, 同步收缩U TEXT, 逆向传导U TEXT, 多峰波U TEXT,
    位置 TEXT, 长度 TEXT, 上最大值 TEXT, 上最小值 TEXT, 上平均值 TEXT, 上干咽松弛压力 TEXT,
    松弛运动协调 TEXT, 是否测定 TEXT, 推进速度 TEXT, 诊断结果 TEXT,
    湿咽成功率 TEXT, 其它 TEXT, 结论 TEXT,
    RAIR存在之最小容积 TEXT, 静息压 TEXT, 缩肛压力增加 TEXT, 缩肛持续时间 TEXT,
    冲击性最低有感扩张 TEXT, 连续性扩张测试第一次感觉 TEXT, 便意感 TEXT, 最大忍耐 TEXT,
    直肠压力增加 TEXT, 排便模拟松驰 TEXT, 排便模拟直肠压 TEXT, 建议 TEXT
);

CREATE TABLE ANOLoadingData (
    StudyID TEXT COLLATE NOCASE, 病人ID TEXT COLLATE NOCASE, 病人姓名 TEXT,
    肛门皮肤反射 TEXT, 长度 TEXT, 静息压 TEXT, 缩肛压力增加 TEXT, 缩肛持续时间 TEXT,
    RAIR存在之最小容积 TEXT, 直肠压力增加 TEXT, 肛门括约肌压 TEXT, 同样 TEXT, 减少 TEXT,
    矛盾性收缩 TEXT, 冲击性最低有感扩张 TEXT, 连续性扩张测试第一次感觉 TEXT, 便意感 TEXT,
    窘迫感 TEXT, 最大忍耐 TEXT, 病人性别 TEXT, 诊断结果 TEXT,
    排便模拟松驰 TEXT, 排便模拟直肠压 TEXT, 结论 TEXT, 建议 TEXT
);

-- Results read by the report part: comma lists, and wave pictures as 'relative\path|description'.
CREATE TABLE ESOMResult (
    StudyID TEXT COLLATE NOCASE, 病人ID TEXT COLLATE NOCASE, LES特性 TEXT, 食管收缩 TEXT, 食管传导 TEXT,
    UES特性 TEXT, 诊断结果 TEXT, 特征波1 TEXT, 特征波2 TEXT, 特征波3 TEXT, 建议 TEXT, 日期 TEXT
);

CREATE TABLE ANOMResult (
    StudyID TEXT COLLATE NOCASE, 病人ID TEXT COLLATE NOCASE, 括约肌特性 TEXT, 肛直肠特性 TEXT, 直肠特性 TEXT,
    诊断结果 TEXT, 特征波1 TEXT, 特征波2 TEXT, 建议 TEXT, 日期 TEXT
);

CREATE TABLE BIOMResult (
    StudyID TEXT COLLATE NOCASE, 病人ID TEXT COLLATE NOCASE, 序列 INTEGER,
    检查特性 TEXT, 训练特性 TEXT, 特征图 TEXT, 诊断结果 TEXT, 建议 TEXT, 训练数据 TEXT
);

-- Symptom questionnaires, one row per patient; columns after 病人名称 are PLACEHOLDER names.
CREATE TABLE ESOMDisease (
    病人编号 TEXT COLLATE NOCASE, 病人名称 TEXT,
    症状02 TEXT, 症状03 TEXT, 症状04 TEXT, 症状05 TEXT, 症状06 TEXT, 症状07 TEXT,
    症状08 TEXT, 症状09 TEXT, 症状10 TEXT, 症状11 TEXT, 症状12 TEXT, 症状13 TEXT,
    症状14 TEXT, 症状15 TEXT, 症状16 TEXT, 症状17 TEXT, 症状18 TEXT, 症状19 TEXT, 症状20 TEXT
);

CREATE TABLE ANOMDisease (
    病人编号 TEXT COLLATE NOCASE, 病人名称 TEXT,
    症状02 TEXT, 症状03 TEXT, 症状04 TEXT, 症状05 TEXT, 症状06 TEXT,
    症状07 TEXT, 症状08 TEXT, 症状09 TEXT, 症状10 TEXT, 症状11 TEXT, 症状12 TEXT,
    症状13 TEXT, 症状14 TEXT, 症状15 TEXT, 症状16 TEXT, 症状17 TEXT, 症状18 TEXT,
    症状19 TEXT, 症状20 TEXT, 症状21 TEXT, 症状22 TEXT, 症状23 TEXT, 症状24 TEXT, 症状25 TEXT
);

-- Catheters, read by position: number, name (also ini\<name>.ini), 导管类型, the sensor
-- positions of channels 8..1, and the channel flags joined with '+', channel 8 first.
-- Names other than 导管类型 are PLACEHOLDER.
CREATE TABLE Catheter (
    导管编号 TEXT COLLATE NOCASE, 导管名称 TEXT COLLATE NOCASE, 导管类型 TEXT,
    通道8位置 REAL, 通道7位置 REAL, 通道6位置 REAL, 通道5位置 REAL,
    通道4位置 REAL, 通道3位置 REAL, 通道2位置 REAL, 通道1位置 REAL,
    通道状态 TEXT
);

-- Research tables (PLACEHOLDER columns).
CREATE TABLE ESOMData (病人编号 TEXT COLLATE NOCASE);
CREATE TABLE ANOMData (病人编号 TEXT COLLATE NOCASE);

CREATE VIEW StudyDetail AS
SELECT Study.病人编号 AS 病人编号, Patient.病人名称 AS 病人名称, Patient.年龄 AS 年龄,
       Patient.性别 AS 性别, Study.操作编号 AS 操作编号, Study.医生 AS 医生,
       Study.操作者 AS 操作者, Study.数据路径 AS 数据路径
FROM Study LEFT JOIN Patient ON Patient.病人编号 = Study.病人编号;

CREATE VIEW ANO_CHECK AS
SELECT Patient.*, ANOLoadingData.结论 AS 结论
FROM Patient JOIN ANOLoadingData ON ANOLoadingData.病人ID = Patient.病人编号;

CREATE VIEW ESO_CHECK AS
SELECT Patient.*, ESOLoadingData.结论 AS 结论
FROM Patient JOIN ESOLoadingData ON ESOLoadingData.病人ID = Patient.病人编号;
