-- Schema of the EazyFlixPix library database (mmvdb.sdf inside the mmvdb.zip template resource).
-- Columns are those the code reads and writes. Text columns compare without case as in SQL CE (the
-- SQLite stand-in adds COLLATE NOCASE to them when it creates a table).
-- IDs are assigned by the program (max + 1, see the getNext*Id functions in module2.Database.vb).
CREATE TABLE movies (ID int NOT NULL PRIMARY KEY, fullpath nvarchar(500) NOT NULL, filename nvarchar(255) NOT NULL, filesize float, filedate datetime, extension nvarchar(20), width int, height int, kbps int, length int, lengthstring nvarchar(20), hasthumbs bit, deleteit bit, lastviewdate datetime, rating tinyint, plays smallint, renamed bit, addedDate datetime, checksum nvarchar(32), title nvarchar(255), fps numeric(18,3), thumbname nvarchar(255), categoryid int, mpaa nvarchar(20), imdb float, rottentomatoes tinyint, metacritic tinyint, imdb_url nvarchar(500), rottentomatoes_url nvarchar(500), metacritic_url nvarchar(500), lastposition int);
CREATE TABLE pictures (ID int NOT NULL PRIMARY KEY, rootpath nvarchar(500), fullpath nvarchar(500), filename nvarchar(255), filesize float, filedate datetime, width int, height int, hasthumbs bit, deleteit bit, lastviewdate datetime, rating tinyint, views smallint, category nvarchar(255), picfolder nvarchar(500), checksum nvarchar(32), title nvarchar(255), categoryid int);
CREATE TABLE keyword (ID int NOT NULL PRIMARY KEY, keyword nvarchar(255) NOT NULL, type tinyint, remoteID int, GUID nvarchar(32), fullpath nvarchar(500), filename nvarchar(255), keytags nvarchar(4000));
CREATE TABLE paths (ID int, path nvarchar(500), mtype smallint, categoryid int, refresh int, refreshonce int);
CREATE TABLE categories (id int, category nvarchar(255), mtype smallint);
CREATE TABLE searchcriteria (ID int NOT NULL PRIMARY KEY, movie nvarchar(255) NOT NULL, category nvarchar(255) NOT NULL, value1 nvarchar(4000));
CREATE TABLE savedsearches (ID int NOT NULL PRIMARY KEY, searchname nvarchar(255) NOT NULL);
CREATE TABLE configsettings (parameter nvarchar(255) NOT NULL PRIMARY KEY, value1 nvarchar(4000));
CREATE TABLE Slideshow (ID int NOT NULL PRIMARY KEY, name1 nvarchar(255) NOT NULL, value1 nvarchar(255) NOT NULL);
CREATE TABLE search_settings (ID int, searchtype int, settings ntext);
CREATE TABLE mediaart (ID int NOT NULL PRIMARY KEY, remoteID int, mediatype tinyint, imagetype int, position int, description nvarchar(4000), category nvarchar(255), tag nvarchar(255), name1 nvarchar(255), name2 nvarchar(255), flag nchar(1), img image);
CREATE TABLE descriptions (mtype int, remoteid int, keyword nvarchar(255), description ntext);
CREATE TABLE favoritefolders (ID int NOT NULL PRIMARY KEY, fullpath nvarchar(500), category nvarchar(255), mtype smallint);
CREATE TABLE foldersort (fullpath nvarchar(500), mediatype int, sortkey nvarchar(100), sortasc int);
CREATE TABLE qa_imagefolders (path nvarchar(500));
CREATE TABLE picturefolders (path nvarchar(500));
CREATE TABLE tmp_keyword (tmpkeyword nvarchar(500));
CREATE TABLE tmp_keyword2 (tmpkeyword nvarchar(500));
CREATE TABLE videoclips (ID int NOT NULL PRIMARY KEY, checksum nvarchar(32), videoid int, description nvarchar(255), fullpath nvarchar(500), filename nvarchar(255), starttime int, endtime int);
CREATE TABLE videoplaylists (ID int NOT NULL PRIMARY KEY, bookmarkid int, videoid int, checksum nvarchar(32), fullpath nvarchar(500), filename nvarchar(255), description nvarchar(255), position int);
CREATE TABLE videoscenes (id int NOT NULL PRIMARY KEY, videoid int, secs int, interval nvarchar(20), img image);
CREATE TABLE videopreview (id int NOT NULL PRIMARY KEY, videoid int, secs int, img image);
CREATE TABLE videowatchlater (ID int NOT NULL PRIMARY KEY, videoid int);
CREATE TABLE videobookmarks (ID int, videoid int);
CREATE TABLE videotransform (ID int, videoid int);
CREATE TABLE videosettings (item nvarchar(500), itype nchar(1), demuxer nvarchar(255), video nvarchar(255), audio nvarchar(255));
CREATE TABLE customplayersettings (mediaplayername nvarchar(255), exename nvarchar(500), commandline nvarchar(1000), clipcommandline nvarchar(1000), instancetype nvarchar(20), hotkey nvarchar(50), active int);
CREATE TABLE cliptovideo_queue (ID int NOT NULL PRIMARY KEY, sourcefile nvarchar(500), outputfile nvarchar(500), videotoclipdestinationfile nvarchar(500), txtcliptovideoname nvarchar(255), totalseconds float, cmd nvarchar(4000));
CREATE TABLE image_archive_main (archivename nvarchar(500), archivetype int, filesize bigint);
CREATE TABLE image_archive_detail (imagename nvarchar(500), archivename nvarchar(500));
CREATE TABLE tagimages (category nvarchar(255), filename nvarchar(255), img image);
CREATE TABLE thumbnails (video nvarchar (500) NOT NULL, width int, height int, custom bit, img image);
CREATE UNIQUE INDEX idx_video ON thumbnails (video);
CREATE TABLE registration (regkey nvarchar(25) NOT NULL Primary Key, license nvarchar(1), expirationdate datetime, expired bit);
