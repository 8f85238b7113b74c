-- The reader's database rssDB.sl3: the acts and the editors' messages it has received.
-- GroupID is RSSData.DocumentGroup (7 = editors' messages); Status is Data.Statuses (1 unread, 2 read).
CREATE TABLE News (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    GroupID INTEGER NOT NULL,
    Title TEXT NOT NULL,
    Type TEXT,
    Received DATETIME NOT NULL,
    Status INTEGER NOT NULL DEFAULT 1,
    IsFavourite BOOLEAN NOT NULL DEFAULT 0,
    IsRemoved BOOLEAN NOT NULL DEFAULT 0,
    Description TEXT
);
-- Every item of the server's feeds once received (its group and the server's ID), so that
-- a later update neither repeats it nor brings back one deleted for good.
CREATE TABLE ReceivedItems (
    GroupID INTEGER NOT NULL,
    ItemID INTEGER NOT NULL,
    PRIMARY KEY (GroupID, ItemID)
);
