-- rssData.mdb: the feeds, their categories and sub-categories (SQLite, opened through the OLE DB stand-in).
CREATE TABLE rssData(ID INTEGER PRIMARY KEY AUTOINCREMENT, URL TEXT, WebName TEXT, AddDate TEXT, TypeId TEXT);
CREATE TABLE TypeName(ID INTEGER PRIMARY KEY AUTOINCREMENT, CategoryName TEXT);
CREATE TABLE NextType(ID INTEGER PRIMARY KEY AUTOINCREMENT, TypeId INTEGER REFERENCES TypeName(ID), NextName TEXT);
INSERT INTO TypeName(ID, CategoryName) VALUES(1, '新闻'), (2, '科技'), (3, '娱乐');
INSERT INTO NextType(TypeId, NextName) VALUES(1, '国内'), (1, '国际'), (2, '互联网'), (2, '数码'), (3, '电影'), (3, '音乐');
