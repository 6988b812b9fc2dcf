-- The tables of desktopmailer.mdb, in their plainest form. Ids are counters (INTEGER PRIMARY
-- KEY); columns that take dates hold the text that the program writes. When not on Windows the
-- build reads this into desktopmailer.mdb (an SQLite file, opened through the Jet stand-in).
CREATE TABLE tbl_lists (list_id INTEGER PRIMARY KEY, ListName TEXT);
CREATE TABLE tbl_ListEntries (entry_id INTEGER PRIMARY KEY, list_id INTEGER, FirstName TEXT, LastName TEXT, email TEXT, Company TEXT, Address1 TEXT, Address2 TEXT, City TEXT, State TEXT, Zip TEXT, Phone TEXT, Fax TEXT);
CREATE TABLE tbl_Templates (template_id INTEGER PRIMARY KEY, templateName TEXT, templateType INTEGER, HTML BLOB, PlainText BLOB, deleted INTEGER DEFAULT 0, lastsaved TEXT);
CREATE TABLE tbl_templatesMail (template_id INTEGER PRIMARY KEY, templatename TEXT, mt INTEGER, mb INTEGER, ml INTEGER, mr INTEGER, ls TEXT, templateCode BLOB);
CREATE TABLE tbl_campaigns (campaign_id INTEGER PRIMARY KEY, campaignname TEXT, created TEXT, totalsent INTEGER, good INTEGER, bad INTEGER, fromname TEXT, fromemail TEXT, executed TEXT);
CREATE TABLE tbl_MyInfo (info_id INTEGER PRIMARY KEY, FirstName TEXT, LastName TEXT);
CREATE TABLE tbl_labels (id INTEGER PRIMARY KEY, Name TEXT, mt TEXT, mb TEXT, ml TEXT, mr TEXT, pt TEXT, pb TEXT, pl TEXT, pr TEXT, vs TEXT, hs TEXT, prows TEXT, pcolumns TEXT, pw TEXT, ph TEXT, landscape TEXT);
INSERT INTO tbl_labels (name, mt, mb, ml, mr, pl, pr, pt, pb, vs, hs, prows, pcolumns, pw, ph, landscape) VALUES ('Avery Labels - 30 per page', '38', '65', '3', '38', '6', '6', '6', '6', '13', '0', '10', '3', '850', '1100', 'False');
INSERT INTO tbl_labels (name, mt, mb, ml, mr, pl, pr, pt, pb, vs, hs, prows, pcolumns, pw, ph, landscape) VALUES ('Avery Labels - 20 per page', '35', '63', '3', '38', '6', '6', '6', '6', '19', '0', '10', '2', '850', '1100', 'False');
