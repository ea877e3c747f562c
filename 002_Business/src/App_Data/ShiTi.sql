-- The ShiTi database (SQLite; stubs/SqlServer creates it from this script when its file is missing).
-- Column types are SQL Server's names; the stand-in reports them to the client as such.
CREATE TABLE [user] (
  [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [姓名] NVARCHAR(50) NOT NULL,
  [性别] NVARCHAR(10),
  [职务] NVARCHAR(50),
  [电话] NVARCHAR(50),
  [主页] NVARCHAR(200),
  [QQ] NVARCHAR(50),
  [添加试题数] INT NOT NULL DEFAULT 0,
  [生成试卷数] INT NOT NULL DEFAULT 0,
  [上传文件数] INT NOT NULL DEFAULT 0,
  [下载文件数] INT NOT NULL DEFAULT 0,
  [照片] IMAGE,
  [收藏夹] NTEXT
);
CREATE TABLE [usermsg] (
  [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [姓名] NVARCHAR(50) NOT NULL,
  [发送者] NVARCHAR(50),
  [消息] NTEXT,
  [日期] DATETIME
);
CREATE TABLE [shiti] (
  [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [添加者] NVARCHAR(50),
  [范围1] NVARCHAR(50),
  [范围2] NVARCHAR(50),
  [范围3] NVARCHAR(50),
  [范围4] NVARCHAR(50),
  [题型] NVARCHAR(50),
  [难度] NVARCHAR(50),
  [来源] NVARCHAR(200),
  [修改日期] DATETIME,
  [添加日期] DATETIME,
  [描述] NTEXT,
  [知识点] NTEXT,
  [问题] IMAGE,
  [答案] IMAGE
);
CREATE TABLE [file] (
  [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [上传者] NVARCHAR(50),
  [类别] NVARCHAR(50),
  [文件名] NVARCHAR(200),
  [文件] IMAGE,
  [描述] NTEXT,
  [上传日期] DATETIME,
  [下载次数] INT NOT NULL DEFAULT 0
);
CREATE TABLE [filegroup] (
  [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [类别] NVARCHAR(50) NOT NULL
);
INSERT INTO [filegroup] ([类别]) VALUES ('默认分类');
CREATE TABLE [SiteLink] (
  [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [显示文本] NVARCHAR(100),
  [链结] NVARCHAR(200)
);
CREATE TABLE [SiteNews] (
  [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [NewsTitle] NVARCHAR(200),
  [NewsContent] NTEXT,
  [AddDate] DATETIME
);
-- The licence class SN keeps the serial number and the unit (app) name in the one row here.
CREATE TABLE [SysInfo] (
  [ID] INTEGER PRIMARY KEY,
  [SN] NVARCHAR(100),
  [AppName] NVARCHAR(100)
);
INSERT INTO [SysInfo] ([ID]) VALUES (1);
