-- Schema of config/RSSXPress.mdb (an SQLite file under the Access name); the OleDb stand-in creates the file from it.
-- Yes/No columns are BOOLEAN, Date/Time DATETIME ('yyyy-MM-dd HH:mm:ss'), text compares without case as in Jet.
-- Feeds at the root ("My feeds") have folder 0; the built-in news feed's items have feed -1.
CREATE TABLE folders (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  folderName TEXT COLLATE NOCASE
);
CREATE TABLE feeds (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  folder INTEGER DEFAULT 0,
  title TEXT COLLATE NOCASE,
  url TEXT COLLATE NOCASE,
  description TEXT COLLATE NOCASE,
  imageUrl TEXT COLLATE NOCASE,
  websiteUrl TEXT COLLATE NOCASE,
  autorefresh BOOLEAN DEFAULT 0
);
CREATE TABLE items (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  feed INTEGER,
  title TEXT COLLATE NOCASE,
  description TEXT COLLATE NOCASE,
  link TEXT COLLATE NOCASE,
  category TEXT COLLATE NOCASE,
  datePub DATETIME,
  itemRead BOOLEAN DEFAULT 0,
  itemDeleted BOOLEAN DEFAULT 0,
  protected BOOLEAN DEFAULT 0
);
CREATE TABLE params (
  idUser INTEGER
);
INSERT INTO params (idUser) VALUES (0);
