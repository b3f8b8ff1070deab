-- Back.sql: the database <compcode>BK<yy><yy> (pending messages, SMS archive; the code adds its own scratch tables).
CREATE TABLE Authentication (
  Rno int IDENTITY(1,1) PRIMARY KEY, AcceptDate datetime, AcceptOper_Code numeric(18,0), AcceptTime datetime,
  AcceptYN varchar(10), AgentName varchar(100), Details varchar(500), InsertDate datetime, InsertTime datetime,
  Node_Id varchar(20), Oper_Code numeric(18,0), RejectReason varchar(500));
CREATE TABLE LANVALIOMessage (
  Rno int IDENTITY(1,1) PRIMARY KEY, Adjt varchar(10), AdjtDate datetime, AdjtOper_Code numeric(18,0),
  AdjtTime datetime, InsertDate datetime, InsertTime datetime, Message varchar(2000), Node_Id varchar(20));
CREATE TABLE SMSTable (
  Rno int IDENTITY(1,1) PRIMARY KEY, Message varchar(2000), InsertDate datetime, InsertTime datetime,
  Send varchar(10), PortNo varchar(20), Node_Id varchar(20), CusCode numeric(18,0), Mobile varchar(50),
  De varchar(10), DeDated datetime, DeStaff numeric(18,0), DeTime datetime, Edi varchar(10), Edidated datetime,
  EdiStaff numeric(18,0), EdiTime datetime, ErrMsg varchar(500), SendDate datetime, SendTime datetime,
  Transfered varchar(10), UpStaff numeric(18,0));
