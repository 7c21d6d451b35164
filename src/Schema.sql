-- ElmeVex database (SQL Server): the tables and columns that the program's SQL uses.
CREATE TABLE UserDetail (Userid varchar(50) NOT NULL PRIMARY KEY, Createby varchar(50) NULL)
CREATE TABLE GroupDetail (Groupid int NOT NULL, GroupName varchar(100) NULL, userid varchar(50) NULL)
CREATE TABLE ContactDetail (Contactid int NOT NULL, Groupid int NULL, ContactName varchar(100) NULL, AreaName varchar(100) NULL,
    ContactNo varchar(20) NULL, userid varchar(50) NULL, chkDob char(1) NULL, Dob datetime NULL, chkAnnv char(1) NULL, AnniDate datetime NULL)
CREATE TABLE SendSMSDetail (MobileNo varchar(200) NULL, MsgDet varchar(200) NULL, SMSDate datetime NULL, SMSTime datetime NULL, WapMob char(1) NULL)
CREATE TABLE SendDetail (SendDetid int IDENTITY(1,1) NOT NULL, userid varchar(50) NULL, MobileNo varchar(200) NULL, MsgDet nvarchar(4000) NULL,
    SMSDate datetime NULL, SMSTime datetime NULL, TextMode char(1) NULL)
CREATE TABLE SendSMS (userid varchar(50) NULL, MobileNo varchar(20) NULL, Msgdet nvarchar(4000) NULL, senddate datetime NULL, Credit int NULL, DelStatus int NULL)
CREATE TABLE SMSTRAN (USERID varchar(50) NULL, IssRec char(1) NULL, Noofsms int NULL)
CREATE TABLE RejectList (MobileNo varchar(20) NULL)
CREATE TABLE Reminder (Title varchar(100) NULL, Detail nvarchar(4000) NULL, RemDate datetime NULL, RemTime datetime NULL, RemOption varchar(10) NULL,
    BeforeDate datetime NULL, BeforeTime datetime NULL, Active char(1) NULL, SendSms char(1) NULL, MobileNo varchar(20) NULL, Userid varchar(50) NULL)

INSERT INTO UserDetail (Userid, Createby) VALUES ('ElmeVex Demo', 'ATOZ')
