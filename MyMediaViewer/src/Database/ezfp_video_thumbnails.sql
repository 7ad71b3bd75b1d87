-- Schema of a video thumbnail cache file (ezfp_video_thumbnails.sdf inside the ezfp_video_thumbnails.zip
-- template resource), as VideoThumbnailTools reads and writes it. The same table is made in the main
-- database by doBackupCustomVideoThumbnails.
CREATE TABLE thumbnails (video nvarchar (500) NOT NULL, width int, height int, custom bit, img image);
CREATE UNIQUE INDEX idx_video ON thumbnails (video);
