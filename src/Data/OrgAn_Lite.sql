CREATE TABLE AppTbl(app_id TEXT PRIMARY KEY, app_val TEXT);
INSERT INTO AppTbl VALUES('user', '');
INSERT INTO AppTbl VALUES('cpu_id', '');
INSERT INTO AppTbl VALUES('app_name', 'OrgAnaLite');
CREATE TABLE Dis_Remedy(Name_Gr TEXT, Name_En TEXT, Remedy TEXT);
CREATE TABLE FindGrk(Grk TEXT, Eng TEXT);
