-- The site's database, read off the pages' SQL. The start command loads it with sqlite3 into
-- App_Data/Coins.db; the four views stand where the Access saved queries stood.
CREATE TABLE Coins (ID INTEGER PRIMARY KEY AUTOINCREMENT, Picture TEXT, Category TEXT, Title TEXT,
    Availability TEXT, Description TEXT, Condition TEXT, WebPage TEXT);
CREATE TABLE Comments (ID INTEGER PRIMARY KEY AUTOINCREMENT, Author TEXT, Subject TEXT, Message TEXT, CoinsID INTEGER);
CREATE TABLE Tags (ID INTEGER PRIMARY KEY AUTOINCREMENT, Tag TEXT);
CREATE TABLE CoinsTagJunction (TagsfkID INTEGER, CoinsfkID INTEGER);
CREATE TABLE CoinsLike (CoinsImageLike INTEGER, Reader TEXT);
CREATE TABLE CoinPageViews (DiscussionID INTEGER, DiscussionViewer TEXT);
CREATE TABLE UserRating (Rating INTEGER, Rater TEXT, CoinfkID INTEGER);
CREATE TABLE Videos (ID INTEGER PRIMARY KEY AUTOINCREMENT, VideoID TEXT, VideoTitle TEXT, VideoDesc TEXT);
CREATE TABLE CoinVideoLike (Videoid INTEGER, VideoViewer TEXT);
CREATE TABLE VideoView (VideoID INTEGER, Viewer TEXT);
CREATE TABLE UserVideoRating (Rating INTEGER, Rater TEXT, CoinVideofkID INTEGER);
CREATE TABLE Profiles (Use_Name TEXT PRIMARY KEY, First_Name TEXT, Last_Name TEXT, U_DOB TEXT,
    Use_Gender TEXT, Use_Desc TEXT, Use_Email TEXT, Use_Pic TEXT);

CREATE VIEW CoinLikeCount AS
    SELECT CoinsImageLike, COUNT(Reader) AS UserLikes FROM CoinsLike GROUP BY CoinsImageLike;
CREATE VIEW PageViewQuery AS
    SELECT DiscussionID, COUNT(DiscussionViewer) AS CountOfPageViews FROM CoinPageViews GROUP BY DiscussionID;
CREATE VIEW CoinVideoLikeCount AS
    SELECT Videoid, COUNT(VideoViewer) AS UserVideoLikes FROM CoinVideoLike GROUP BY Videoid;
CREATE VIEW VideoViewQuery AS
    SELECT VideoID, COUNT(Viewer) AS CountOfViews FROM VideoView GROUP BY VideoID;

-- A profile for each member of the sign-in stand-in (web.config), since no page creates one.
INSERT INTO Profiles (Use_Name, First_Name, Last_Name, Use_Email) VALUES ('anna', 'Anna', 'Berg', 'anna@example.org');
INSERT INTO Profiles (Use_Name, First_Name) VALUES ('ben', 'Ben');
