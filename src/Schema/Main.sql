-- Main.sql: the company database <compcode>MAIN (masters, operators, settings), run once on a fresh database.
CREATE TABLE AgentMaster (
  Rno int IDENTITY(1,1) PRIMARY KEY, AgentName varchar(100), Salutation varchar(100), Sof varchar(100),
  Cof varchar(100), DoorNo varchar(100), Add1 varchar(100), Add2 varchar(100), Add3 varchar(100),
  Area varchar(100), City varchar(100), State varchar(100), PinCode varchar(50), Phone varchar(50),
  Cell varchar(50), Email varchar(100), Category varchar(100), Religion varchar(100), CusCode numeric(18,0),
  BadDebts varchar(10), UpDated datetime, UpTime datetime, Edi varchar(10), De varchar(10),
  AgentCode numeric(18,0), BR1 varchar(10), DeDated datetime, DeTime datetime, Edidated datetime,
  EdiTime datetime, Transfered varchar(10));
CREATE TABLE AreaMaster (
  Active varchar(10), AreaCode numeric(18,0), AreaName varchar(100), De varchar(10));
CREATE TABLE Attnd (
  MCode numeric(18,0), Adate datetime, ASLNO numeric(18,2), ATime datetime, AIFlg varchar(10),
  AInOut varchar(10), AFLAG varchar(10), ART_TIME numeric(18,2), ART_SHF numeric(18,2), SHFLAG varchar(10),
  ardr numeric(18,2));
CREATE TABLE BackUpDataBases (
  DataBaseName varchar(100), LUpdated datetime, LUpdateTime datetime, LStartTime datetime, LEndTime datetime,
  UpStaff numeric(18,0), UpStatus varchar(50), Reason varchar(500), Release varchar(10), Active varchar(10),
  LEndTime1 datetime);
CREATE TABLE BankMaster (
  Active varchar(10), BankAcCode numeric(18,0), BankName varchar(100), De varchar(10));
CREATE TABLE Branch (
  Active varchar(10), Branch varchar(100), BranchCode numeric(18,0), Cell varchar(50), CompCode varchar(20),
  De varchar(10), Email1 varchar(100), Flag varchar(10), ServerName varchar(100));
CREATE TABLE CashCounter (
  Active varchar(10), BranchCode numeric(18,0), CashCounter varchar(100), CashCounterCode numeric(18,0), De varchar(10),
  Node_Id varchar(20), OutStandIssueNo numeric(18,0), OutStandReceiptNo numeric(18,0));
CREATE TABLE Code (
  AgentCode numeric(18,0), CusCode numeric(18,0), Operator numeric(18,0));
CREATE TABLE Customer (
  Rno int IDENTITY(1,1) PRIMARY KEY, CusName varchar(100), Salutation varchar(20), Cof varchar(100),
  NameT nvarchar(100), DoorNo varchar(100), Add1 varchar(100), Add2 varchar(100), Add3 varchar(100),
  Area varchar(100), City varchar(100), State varchar(50), PinCode varchar(50), Phone varchar(50),
  Cell varchar(50), CusOrder numeric(18,0), ContactPerson varchar(100), ContactPersonCell varchar(50),
  Email varchar(100), Category varchar(100), BadDebts varchar(10), CreditDays numeric(18,0),
  ITCPer numeric(18,2), Itc varchar(10), CreditAmtLimit numeric(18,2), UpDated datetime, UpStaff numeric(18,0),
  UpTime datetime, Edi varchar(10), De varchar(10), Accounts varchar(10), AgentCode numeric(18,0),
  AreaCode numeric(18,0), Branch numeric(18,0), PanNo varchar(100), TinNo varchar(100), ServiceTaxNo varchar(50),
  CSTNo varchar(100), GSTNos varchar(100), AadharNo varchar(100), BankName varchar(100), IFSCCode varchar(100),
  BankAcNo varchar(100), CusCode numeric(18,0), AttnCode varchar(20), Gender varchar(20), Sof varchar(100),
  Religion varchar(50), baddebtsReason varchar(500), sms varchar(10), CreditAllow varchar(10),
  WholeSaleRate numeric(18,2), Oper_ShName varchar(100), BankBranchName varchar(100), BckUp varchar(10),
  BR1 varchar(10), DeDated datetime, DelReason varchar(500), DeStaff numeric(18,0), DeTime datetime,
  Edidated datetime, EdiStaff numeric(18,0), EdiTime datetime, Transfered varchar(10));
CREATE TABLE CustomerDetails (
  Rno int IDENTITY(1,1) PRIMARY KEY, CusCode numeric(18,0), Person varchar(50), PersonName varchar(100),
  BloodGroup varchar(20), WeddingDate datetime, DateOfBirth datetime, Occupation varchar(100), UpDated datetime,
  UpStaff numeric(18,0), UpTime datetime, Edi varchar(10), De varchar(10), BckUp varchar(10), DeDated datetime,
  DeStaff numeric(18,0), DeTime datetime, Transfered varchar(10));
CREATE TABLE Department (
  Active varchar(10), Cell varchar(50), De varchar(10), Department varchar(100), DepartmentCode numeric(18,0),
  DesignationCode numeric(18,0), Email1 varchar(100));
CREATE TABLE Dept (
  MDept numeric(18,0), DName varchar(100), Dflag varchar(10));
CREATE TABLE Desg (
  DesCode numeric(18,0), Design varchar(100), Desflg varchar(10));
CREATE TABLE Designation (
  Active varchar(10), De varchar(10), Designation varchar(100), DesignationCode numeric(18,0));
CREATE TABLE HoliDays (
  Rno int IDENTITY(1,1) PRIMARY KEY, Oper_Code numeric(18,0), Shifts numeric(18,0), RDate datetime,
  Types varchar(50), Nos numeric(18,2), Remarks varchar(500), UpStaff numeric(18,0), UpDated datetime,
  UpTime datetime, Edi varchar(10), De varchar(10), DeDated datetime, DeStaff numeric(18,0), DeTime datetime,
  Transfered varchar(10));
CREATE TABLE LinkAcBankDetails (
  Rno int IDENTITY(1,1) PRIMARY KEY, Active varchar(10), CusCode numeric(18,0), BankName varchar(100),
  IFSCCode varchar(100), UpDated datetime, UpStaff numeric(18,0), UpTime datetime, BankAcNo varchar(100),
  De varchar(10));
CREATE TABLE LinkAcHead (
  Active varchar(10), CusCode numeric(18,0), ProjectCode numeric(18,0), Branch numeric(18,0));
CREATE TABLE Mattd (
  MCode numeric(18,0), MName varchar(100), MDept numeric(18,0), MDesg numeric(18,0), Empcd varchar(100),
  MGRADE numeric(18,2), MDIVI numeric(18,2), shift_no numeric(18,2), MATT_FLG varchar(10), MATT_ANY varchar(10),
  MATT_TIM numeric(18,2), MWeek_Off numeric(18,2), DOCNO numeric(18,2), RESIGNED varchar(10),
  EUNIT numeric(18,2), ETYPE varchar(100), EBANK varchar(100), EPAYT numeric(18,2), EPFIND varchar(10),
  EPFNo numeric(18,2), EESINO numeric(18,2), EEPFPER numeric(18,2), EBLGRP varchar(100), ESEX varchar(100),
  EMART varchar(100), EUNION varchar(100), EBIRTH datetime, EJOIN datetime, ECONFIRM datetime, ERESGDT datetime,
  EHRAPER numeric(18,2), EHRACEL numeric(18,2), EHRDPER numeric(18,2), EESIFLG varchar(10), F_NAME varchar(100),
  EOTY_N varchar(10), ESHFGY_N varchar(10), MSECT numeric(18,2), EADD1 varchar(100), EEDUQFY varchar(100),
  ECHIDMA numeric(18,2), ECHIDFE numeric(18,2), ESPLTRN varchar(100), ECATE varchar(100), EAGE numeric(18,2),
  RetDate datetime, Eptax numeric(18,2), Econv varchar(100), BType varchar(50), Bper1 numeric(18,2),
  Bper2 numeric(18,2), Add1 varchar(100), Add2 varchar(100), Add3 varchar(100), PAdd1 varchar(100),
  PAdd2 varchar(100), PAdd3 varchar(100));
CREATE TABLE Operator (
  Rno int IDENTITY(1,1) PRIMARY KEY, OperName varchar(100), OperPass nvarchar(50), Active varchar(10),
  AttnCode varchar(20), Gender varchar(20), OperType varchar(20), Qualy varchar(100), JDate datetime,
  Branch numeric(18,0), DepartmentCode numeric(18,0), DesignationCode numeric(18,0), Retd varchar(10),
  RDate datetime, MCWOG varchar(100), MCWG varchar(100), LMV varchar(100), Batch varchar(100), HTV varchar(100),
  MCWOGDate datetime, MCWGDate datetime, LMVDate datetime, BatchDate datetime, HTVDate datetime,
  UpStaff numeric(18,0), UpDated datetime, UpTime datetime, Edi varchar(10), De varchar(10), Sof varchar(100),
  Cof varchar(100), DoorNo varchar(100), Add1 varchar(100), Add2 varchar(100), Add3 varchar(100),
  Area varchar(100), City varchar(100), PinCode varchar(50), Phone varchar(50), Cell varchar(50),
  Email varchar(100), Introducer varchar(100), IDProof varchar(100), BloodGroup varchar(20), BDate datetime,
  CusCode numeric(18,0), Oper_Code numeric(18,0), Pictpath varchar(500), LicensePath varchar(500),
  OperLevel varchar(10), UANNo varchar(100), EPFNo varchar(100), EPFJDate datetime, ESINo varchar(50),
  Oper_ShName varchar(50), LunchHrs numeric(18,2), WeekOff numeric(18,0), FInTime datetime, FOutTime datetime,
  SInTime datetime, SOutTime datetime, Nationality varchar(100), TechnicalQualification varchar(100),
  LanguageKnown varchar(100), WorkingExperience varchar(100), ReferenceDetails varchar(500),
  CommPer numeric(18,2), AUser varchar(10), BatchNo varchar(100), BR1 varchar(10), Edidated datetime,
  EdiStaff numeric(18,0), EdiTime datetime, LicenseNo varchar(100), LicenseType varchar(100), Lok char(1),
  Transfered varchar(10), ValidDate datetime);
CREATE TABLE OperatorLog (
  Rno int IDENTITY(1,1) PRIMARY KEY, OperName varchar(50), Oper_Code numeric(20,5), ServerDate datetime,
  UpDated datetime, UpTime datetime, Node_Id varchar(4), InOut char(1), Remarks varchar(50),
  ReleaseOper_Code numeric(20,5), Transfered char(1), TransferedDate datetime, TransferedTime datetime);
CREATE TABLE OperDepartment (
  OperLevel varchar(10), Active varchar(10), JDate datetime, Branch numeric(18,0), DepartmentCode numeric(18,0),
  DesignationCode numeric(18,0), Retd varchar(10), EndDate datetime, UpStaff numeric(18,0), UpDated datetime,
  UpTime datetime, Edi varchar(10), De varchar(10), Oper_Code numeric(18,0), BR1 varchar(10), DeDated datetime,
  DeStaff numeric(18,0), DeTime datetime, Edidated datetime, EdiStaff numeric(18,0), EdiTime datetime,
  Transfered varchar(10));
CREATE TABLE ParamControl (
  Active varchar(10), De varchar(10), ParamCode varchar(50), ParamLong numeric(18,2), ParamText varchar(500));
CREATE TABLE Params (
  Active varchar(10), Area varchar(100), BloodGroup varchar(100), Category varchar(100), City varchar(100), Remarks varchar(100),
  Code numeric(18,0), IssBranch varchar(100), Member varchar(100), Occupation varchar(100), PinCode varchar(50),
  Religion varchar(100), State varchar(100), De varchar(10));
CREATE TABLE Project (
  Active varchar(10), ProjectCode numeric(18,0), ProjectName varchar(100));
CREATE TABLE SalaryMaster (
  Rno int IDENTITY(1,1) PRIMARY KEY, Oper_Code numeric(18,0), Post varchar(100), DesignationCode numeric(18,0),
  Basic numeric(18,2), Da numeric(18,2), HRA numeric(18,2), PFDeduct numeric(18,2), ESIDeduct numeric(18,2),
  OtherDuDuct numeric(18,2), PF numeric(18,2), ESI numeric(18,2), Others numeric(18,2), Conveyance numeric(18,2),
  Total numeric(18,2), NetAmt numeric(18,2), LeaveCl numeric(18,2), LeaveSl numeric(18,2), LeaveEl numeric(18,2),
  LeaveMl numeric(18,2), LeaveTakenCl numeric(18,2), LeaveTakenSL numeric(18,2), LeaveTakenEl numeric(18,2),
  LeaveTakenMl numeric(18,2), LeavePerMonth numeric(18,2), LeaveBonusPerDay numeric(18,2), Active varchar(10),
  UpStaff numeric(18,0), UpDated datetime, UpTime datetime, Edi varchar(10), De varchar(10),
  CashPayment varchar(10), FromDate datetime, ToDate datetime, CusCode numeric(18,0), BankAmt numeric(18,2),
  Fixed varchar(10), DeDated datetime, DeStaff numeric(18,0), DeTime datetime);
CREATE TABLE SalaryTran (
  Rno int IDENTITY(1,1) PRIMARY KEY, Oper_Code numeric(18,0), Post varchar(100), Salary numeric(18,2),
  Basic numeric(18,2), Da numeric(18,2), HRA numeric(18,2), PFDeduct numeric(18,2), ESIDeduct numeric(18,2),
  OtherDuDuct numeric(18,2), Credit numeric(18,2), CrBal numeric(18,2), ReasonDeduct varchar(500),
  PF numeric(18,2), ESI numeric(18,2), Others numeric(18,2), ReasonAdd varchar(500), Conveyance numeric(18,2),
  CONVEYDAY numeric(18,2), Total numeric(18,2), NetAmt numeric(18,2), LeaveCl numeric(18,2),
  LeaveSl numeric(18,2), LeaveEl numeric(18,2), LeaveMl numeric(18,2), LeaveTakenCl numeric(18,2),
  LeaveTakenSL numeric(18,2), LeaveTakenEl numeric(18,2), LeaveTakenMl numeric(18,2),
  LeavePerMonth numeric(18,2), LeaveBonusPerDay numeric(18,2), SalaryPerDay numeric(18,2),
  LeaveBonus numeric(18,2), LeaveSalaryAddDed numeric(18,2), NoOfLeave numeric(18,2),
  NoOfDaysMonth numeric(18,2), LeaveSalary numeric(18,2), Active varchar(10), UpStaff numeric(18,0),
  UpDated datetime, UpTime datetime, Edi varchar(10), De varchar(10), FromDate datetime, ToDate datetime,
  CusCode numeric(18,0), RDate datetime, BillDate datetime, BillNo varchar(100), RefNo numeric(18,0),
  RecIssNo numeric(18,0), YearControl varchar(20), EntryPoint varchar(50), Node_Id varchar(20),
  CashCounterCode numeric(18,0), Branch numeric(18,0), ProjectCode numeric(18,0), DeDated datetime,
  DeStaff numeric(18,0), DeTime datetime, Transfered varchar(10));
CREATE TABLE SecurityMast (
  Oper_Code numeric(18,0), FrDate datetime, ToDate datetime, ControlCode varchar(100), Visible varchar(10),
  Access varchar(10), Active varchar(10), UpStaff numeric(18,0), UpDated datetime, UpTime datetime,
  Edi varchar(10), De varchar(10), MainMenuName varchar(100), SubMenuName varchar(100), MenuName varchar(100));
CREATE TABLE Shifts (
  Active varchar(10), De varchar(10), ShiftCode numeric(18,0), ShiftName varchar(100));
CREATE TABLE sksunyear (
  Rno int IDENTITY(1,1) PRIMARY KEY, Active varchar(10), FromDate datetime, ToDate datetime);
CREATE TABLE SMSTable (
  Rno int IDENTITY(1,1) PRIMARY KEY, Message varchar(2000), InsertDate datetime, InsertTime datetime,
  Send varchar(10), PortNo varchar(20), Node_Id varchar(20), CusCode numeric(18,0), Mobile varchar(50),
  De varchar(10), DeDated datetime, DeStaff numeric(18,0), DeTime datetime, Edi varchar(10), Edidated datetime,
  EdiStaff numeric(18,0), EdiTime datetime, ErrMsg varchar(500), SendDate datetime, SendTime datetime,
  Transfered varchar(10), UpStaff numeric(18,0));
CREATE TABLE StaffAttnd (
  Rno int IDENTITY(1,1) PRIMARY KEY, Oper_Code numeric(18,0), DesignationCode numeric(18,0), InOut varchar(10),
  SubCode numeric(18,0), StartHrs numeric(18,2), EndHrs numeric(18,2), Shifts numeric(18,0), AInOut varchar(10),
  Adate datetime, ATime datetime, Remarks varchar(500), AutoManual varchar(10), UpStaff numeric(18,0),
  UpDated datetime, UpTime datetime, Edi varchar(10), De varchar(10), ATimeINOUT datetime, DeDated datetime,
  DelReason varchar(500), DeStaff numeric(18,0), DeTime datetime, RecIssNo numeric(18,0),
  Supervisor numeric(18,0), Transfered varchar(10));
CREATE TABLE StaffAttndDetailss (
  Oper_Code numeric(18,0), AttnCode varchar(20), FrDate datetime, ToDate datetime, Branch numeric(18,0),
  Designation varchar(100), Dayss numeric(18,2), Present numeric(18,2), W_Off numeric(18,2), ExDw numeric(18,2),
  ExNW numeric(18,2), Extra numeric(18,2), Overs numeric(18,2), NightP numeric(18,2), NightM numeric(18,2),
  Nights numeric(18,2), WorkWeekOff numeric(18,2), UpStaff numeric(18,0), UpDated datetime, UpTime datetime,
  De varchar(10), DeDated datetime, DelReason varchar(500), DeStaff numeric(18,0), DeTime datetime);
CREATE TABLE StaffAttnds (
  Rno int IDENTITY(1,1) PRIMARY KEY, Oper_Code numeric(18,0), Shifts numeric(18,0), RDate datetime,
  AttndType varchar(50), Nos numeric(18,2), Remarks varchar(500), UpStaff numeric(18,0), UpDated datetime,
  UpTime datetime, Edi varchar(10), De varchar(10), DeDated datetime, DeStaff numeric(18,0), DeTime datetime,
  Transfered varchar(10));
CREATE TABLE StaffESIPF (
  Rno int IDENTITY(1,1) PRIMARY KEY, Oper_Code numeric(18,0), FrDate datetime, ToDate datetime,
  Branch numeric(18,0), Designation varchar(100), Basic numeric(18,2), CusCode numeric(18,0),
  BasicDA numeric(18,2), HRA numeric(18,2), Conveyance numeric(18,2), LeaveAmt numeric(18,2),
  EMPLOYER_PF numeric(18,2), EMPLOYER_ESI numeric(18,2), EMPLOYEE_PF numeric(18,2), EMPLOYERE_ESI numeric(18,2),
  Salary numeric(18,2), Deduct numeric(18,2), Payment numeric(18,2), Paid numeric(18,2), Bank numeric(18,2),
  Cash numeric(18,2), CashBank varchar(20), Da numeric(18,2), UpStaff numeric(18,0), UpDated datetime,
  UpTime datetime, AttnCode varchar(20), HRABasic numeric(18,2), BasicO numeric(18,2), DAO numeric(18,2),
  BataAmt numeric(18,2), LDeduct numeric(18,2), LDeductAmt numeric(18,2), AdjAdvance numeric(18,2),
  ExSalDays numeric(18,2), ExSalAmt numeric(18,2), NHDays numeric(18,2), NHAmt numeric(18,2),
  ProTax numeric(18,2), DepartmentCode numeric(18,0), De varchar(10), DeDated datetime, DelReason varchar(500),
  DesignationCode numeric(18,0), DeStaff numeric(18,0), DeTime datetime);
CREATE TABLE StaffLatePay (
  Rno int IDENTITY(1,1) PRIMARY KEY, RDate datetime, Branch numeric(18,0), Designation varchar(100),
  Department varchar(100), Oper_Code numeric(18,0), AttnCode varchar(20), FInTime datetime, FOutTime datetime,
  SInTime datetime, SOutTime datetime, Couns numeric(18,2), Extra numeric(18,2), AMLate numeric(18,2),
  PMLate numeric(18,2), LuLate numeric(18,2), NILate numeric(18,2), ActWages numeric(18,2), Wages numeric(18,2),
  DepartmentCode numeric(18,0), UpStaff numeric(18,0), UpDated datetime, UpTime datetime, De varchar(10),
  DeDated datetime, DelReason varchar(500), DeStaff numeric(18,0), DeTime datetime);
CREATE TABLE StaffPerfomance (
  Rno int IDENTITY(1,1) PRIMARY KEY, Oper_Code numeric(18,0), FrDate datetime, ToDate datetime,
  Branch numeric(18,0), Designation varchar(100), BasicAmt numeric(18,2), CusCode numeric(18,0),
  OpeLeave numeric(18,2), CurLeave numeric(18,2), TotLeave numeric(18,2), BalLeave numeric(18,2),
  AdjtP numeric(18,2), AdjtM numeric(18,2), Nights numeric(18,2), BataAmt numeric(18,2), SalPerDay numeric(18,2),
  LeaveAmt numeric(18,2), TotalP numeric(18,2), TotalM numeric(18,2), Cash numeric(18,2), Bank numeric(18,2),
  UpStaff numeric(18,0), UpDated datetime, UpTime datetime, AttnCode varchar(20), NoP numeric(18,2),
  HolidayRem varchar(500), Adjt varchar(10), De varchar(10), DeDated datetime, DelReason varchar(500),
  DeStaff numeric(18,0), DeTime datetime);
CREATE TABLE StaffSalary (
  Rno int IDENTITY(1,1) PRIMARY KEY, Oper_Code numeric(18,0), FrDate datetime, ToDate datetime,
  Branch numeric(18,0), Designation varchar(100), Basic numeric(18,2), CusCode numeric(18,0),
  Salary numeric(18,2), BataAmt numeric(18,2), TotalSalary numeric(18,2), Advance numeric(18,2),
  Jewels numeric(18,2), LeaveAmt numeric(18,2), Sal_diff numeric(18,2), TotalDeduct numeric(18,2),
  AdjtBank numeric(18,2), Balance numeric(18,2), Da numeric(18,2), OpeAdvance numeric(18,2),
  CurAdvance numeric(18,2), AdjAdvance numeric(18,2), BalAdvance numeric(18,2), OpeJewel numeric(18,2),
  CurJewel numeric(18,2), AdjJewel numeric(18,2), BalJewel numeric(18,2), DepartmentCode numeric(18,0),
  ExAddLess numeric(18,2), UpStaff numeric(18,0), UpDated datetime, UpTime datetime, AttnCode varchar(20),
  De varchar(10), DeDated datetime, DelReason varchar(500), DeStaff numeric(18,0), DeTime datetime);
CREATE TABLE StaffShifts (
  Rno int IDENTITY(1,1) PRIMARY KEY, Oper_Code numeric(18,0), Shifts numeric(18,0), RDate datetime,
  Remarks varchar(500), AutoManual varchar(10), UpStaff numeric(18,0), UpDated datetime, UpTime datetime,
  Edi varchar(10), De varchar(10), CusCode numeric(18,0), DeDated datetime, DeStaff numeric(18,0),
  DeTime datetime, Transfered varchar(10));
CREATE TABLE StaffTimeMaster (
  RDate datetime, Branch numeric(18,0), DepartmentCode numeric(18,0), DesignationCode numeric(18,0),
  LunchHrs numeric(18,2), WeekOff numeric(18,0), FInTime datetime, FOutTime datetime, SInTime datetime,
  SOutTime datetime, Gender varchar(20), UpStaff numeric(18,0), UpDated datetime, UpTime datetime,
  Edi varchar(10), De varchar(10), BR1 varchar(10), DeDated datetime, DeStaff numeric(18,0), DeTime datetime);
CREATE TABLE SubProduct (
  Active varchar(10), Category varchar(100), SubCode numeric(18,0), SubProName varchar(100));
CREATE TABLE VehicleScheme (
  SchemeCode numeric(18,0), SchemeName varchar(100));
CREATE TABLE ViewMaster (
  ViewName varchar(100), ViewCode numeric(18,0), Node_Id varchar(20), ViewName1 varchar(100));
CREATE TABLE WorkHours (
  Rno int IDENTITY(1,1) PRIMARY KEY, Oper_Code numeric(18,0), Adate datetime, StartTime datetime,
  EndTime datetime, Hrs numeric(18,2), CompanyName varchar(100), Remarks varchar(500), WorkType varchar(50),
  ProjectCode numeric(18,0), UpStaff numeric(18,0), UpDated datetime, UpTime datetime, Edi varchar(10),
  De varchar(10), Adjt varchar(10), AdjtDate datetime, Adjtstaff numeric(18,0), AdjtTime datetime,
  DeDated datetime, DeStaff numeric(18,0), DeTime datetime);
INSERT INTO Branch (BranchCode, Branch, CompCode, Flag, ServerName, Active) VALUES
(1, 'HEAD OFFICE', 'KPAYR', 'H', '127.0.0.1', 'Y');
INSERT INTO Operator (Oper_Code, OperName, OperPass, OperLevel, Active, Retd, Branch, JDate, UpStaff, UpDated, Edi, De) VALUES
(1, 'ADMIN', 'ëìíî', 'Y', 'Y', 'N', 1, '2026-04-01', 1, '2026-04-01', 'N', 'N');
INSERT INTO Code (CusCode, Operator, AgentCode) VALUES
(7, 1, 0);
INSERT INTO Customer (CusCode, CusName, Category, Accounts, Branch, UpStaff, UpDated, Edi, De) VALUES
(1, 'CASH', 'ACCOUNTS', 'Y', 1, 1, '2026-04-01', 'N', 'N'),
(2, 'CREDIT', 'ACCOUNTS', 'Y', 1, 1, '2026-04-01', 'N', 'N'),
(3, 'DISCOUNT', 'ACCOUNTS', 'Y', 1, 1, '2026-04-01', 'N', 'N'),
(4, 'SALARY', 'ACCOUNTS', 'Y', 1, 1, '2026-04-01', 'N', 'N'),
(5, 'BANK', 'ACCOUNTS', 'Y', 1, 1, '2026-04-01', 'N', 'N'),
(6, 'CREDIT CARD', 'ACCOUNTS', 'Y', 1, 1, '2026-04-01', 'N', 'N'),
(7, 'DRIVER BATA', 'ACCOUNTS', 'Y', 1, 1, '2026-04-01', 'N', 'N');
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES
('DEFAULTBRANCHCODE', 1, NULL), ('CASHCODE', 1, NULL), ('CREDITCODE', 2, NULL), ('DISCOUNTCODE', 3, NULL),
('SALARYCODE', 4, NULL), ('BANKCODE', 5, NULL), ('CREDITCARDCODE', 6, NULL), ('DRIVERBATACODE', 7, NULL),
('ATTENDANCEMDB', NULL, 'Attendance\Attendance.mdb'), ('BACKUPPATH', NULL, 'Backup'),
('OPERPICTPATH', NULL, 'Pictures\Staff'), ('PICTUREPATH', NULL, 'Pictures'),
('CateloguePictPath', NULL, 'Pictures'), ('EMAILSERVERNAME', NULL, '127.0.0.1'),
('EMAILSERVERPORTNO', NULL, '2525'), ('EMAIL_ID', NULL, 'allabex@localhost'),
('EMAIL_PASSWORD', NULL, 'allabex'), ('SMSSENDYESNO', NULL, 'Y'),
('ATTENDANCERESTRICTCODE', NULL, '0');
INSERT INTO SecurityMast (Oper_Code, ControlCode, Visible, Access, Active) VALUES
(1, 'SK1', 'Y', 'Y', 'Y'), (1, 'SK2', 'Y', 'Y', 'Y'), (1, 'SK3', 'Y', 'Y', 'Y'), (1, 'SK4', 'Y', 'Y', 'Y'),
(1, 'SK5', 'Y', 'Y', 'Y'), (1, 'SK6', 'Y', 'Y', 'Y'), (1, 'SK7', 'Y', 'Y', 'Y'), (1, 'SK8', 'Y', 'Y', 'Y'),
(1, 'SK9', 'Y', 'Y', 'Y'), (1, 'SK10', 'Y', 'Y', 'Y'), (1, 'SK20', 'Y', 'Y', 'Y'), (1, 'SK40', 'Y', 'Y', 'Y'),
(1, 'MnuAttendance', 'Y', 'Y', 'Y'), (1, 'mnuSalary', 'Y', 'Y', 'Y'), (1, 'MnuSalaryReport', 'Y', 'Y', 'Y'),
(1, 'm86', 'Y', 'Y', 'Y'), (1, 'MnuSalaryFile', 'Y', 'Y', 'Y'), (1, 'MenuItem6', 'Y', 'Y', 'Y'),
(1, 'MenuItem13', 'Y', 'Y', 'Y'), (1, 'MnuSalarys', 'Y', 'Y', 'Y'), (1, 'MnuTransaction', 'Y', 'Y', 'Y'),
(1, 'MnuWorkScheduleTransaction', 'Y', 'Y', 'Y'), (1, 'MenuItem114', 'Y', 'Y', 'Y'),
(1, 'MnuWorkHours', 'Y', 'Y', 'Y'), (1, 'MenuItem232', 'Y', 'Y', 'Y'),
(1, 'MnuAttendanceTransactions', 'Y', 'Y', 'Y'), (1, 'MenuItem271', 'Y', 'Y', 'Y'),
(1, 'MnuCarToken', 'Y', 'Y', 'Y'), (1, 'MenuItem2', 'Y', 'Y', 'Y'), (1, 'MnuAdvance', 'Y', 'Y', 'Y'),
(1, 'MenuItem4', 'Y', 'Y', 'Y'), (1, 'MnuFine', 'Y', 'Y', 'Y'), (1, 'MenuItem12', 'Y', 'Y', 'Y'),
(1, 'MnuIncentive', 'Y', 'Y', 'Y'), (1, 'MenuItem1', 'Y', 'Y', 'Y'), (1, 'MnuAdd', 'Y', 'Y', 'Y'),
(1, 'MenuItem5', 'Y', 'Y', 'Y'), (1, 'MnuPermissionLeave', 'Y', 'Y', 'Y'), (1, 'MenuItem8', 'Y', 'Y', 'Y'),
(1, 'MnuHolidays', 'Y', 'Y', 'Y'), (1, 'MenuItem84', 'Y', 'Y', 'Y'),
(1, 'MnuTravelsOutStanding', 'Y', 'Y', 'Y'), (1, 'MnuTravelsOutStandGeneral', 'Y', 'Y', 'Y'),
(1, 'MnuWeddingDateWise', 'Y', 'Y', 'Y'), (1, 'MnuReport', 'Y', 'Y', 'Y'), (1, 'MenuItem62', 'Y', 'Y', 'Y'),
(1, 'MnuAdvanceReport', 'Y', 'Y', 'Y'), (1, 'MenuItem14', 'Y', 'Y', 'Y'),
(1, 'MnuDeletedReportS', 'Y', 'Y', 'Y'), (1, 'MnuOutStandingReport', 'Y', 'Y', 'Y'), (1, 'm69', 'Y', 'Y', 'Y'),
(1, 'm70', 'Y', 'Y', 'Y'), (1, 'MnuCellNoWise', 'Y', 'Y', 'Y'), (1, 'MnuCategoryWise', 'Y', 'Y', 'Y'),
(1, 'MnuBirthDateWise', 'Y', 'Y', 'Y'), (1, 'm68', 'Y', 'Y', 'Y'), (1, 'm37', 'Y', 'Y', 'Y'),
(1, 'MenuItem28', 'Y', 'Y', 'Y'), (1, 'MnuAddressReport', 'Y', 'Y', 'Y'), (1, 'MnuNameWise', 'Y', 'Y', 'Y'),
(1, 'm58', 'Y', 'Y', 'Y'), (1, 'MnuSofWise', 'Y', 'Y', 'Y'), (1, 'm59', 'Y', 'Y', 'Y'),
(1, 'MnuCofWise', 'Y', 'Y', 'Y'), (1, 'm60', 'Y', 'Y', 'Y'), (1, 'MnuDoorNoWise', 'Y', 'Y', 'Y'),
(1, 'm61', 'Y', 'Y', 'Y'), (1, 'MnuAddress1Wise', 'Y', 'Y', 'Y'), (1, 'm62', 'Y', 'Y', 'Y'),
(1, 'MnuAddress2Wise', 'Y', 'Y', 'Y'), (1, 'm63', 'Y', 'Y', 'Y'), (1, 'MnuAddress3Wise', 'Y', 'Y', 'Y'),
(1, 'm64', 'Y', 'Y', 'Y'), (1, 'MnuAreaWise', 'Y', 'Y', 'Y'), (1, 'm65', 'Y', 'Y', 'Y'),
(1, 'MnuCityWise', 'Y', 'Y', 'Y'), (1, 'm66', 'Y', 'Y', 'Y'), (1, 'MnuPhoneNoWise', 'Y', 'Y', 'Y'),
(1, 'm67', 'Y', 'Y', 'Y'), (1, 'MnuWedBirthReport', 'Y', 'Y', 'Y'), (1, 'm71', 'Y', 'Y', 'Y'),
(1, 'MnuPersonalDetails', 'Y', 'Y', 'Y'), (1, 'MnuGreetings', 'Y', 'Y', 'Y'), (1, 'm38', 'Y', 'Y', 'Y'),
(1, 'MnuGeneralSms', 'Y', 'Y', 'Y'), (1, 'MnuCalculator', 'Y', 'Y', 'Y'), (1, 'MnuPrevious', 'Y', 'Y', 'Y'),
(1, 'MnuAddress', 'Y', 'Y', 'Y'), (1, 'MnuAddressMaster', 'Y', 'Y', 'Y'), (1, 'MnuCustomer', 'Y', 'Y', 'Y'),
(1, 'm51', 'Y', 'Y', 'Y'), (1, 'MnuArea', 'Y', 'Y', 'Y'), (1, 'm52', 'Y', 'Y', 'Y'),
(1, 'MnuCity', 'Y', 'Y', 'Y'), (1, 'm53', 'Y', 'Y', 'Y'), (1, 'MnuCategory', 'Y', 'Y', 'Y'),
(1, 'm54', 'Y', 'Y', 'Y'), (1, 'MnuBloodGroup', 'Y', 'Y', 'Y'), (1, 'm55', 'Y', 'Y', 'Y'),
(1, 'MnuReligion', 'Y', 'Y', 'Y'), (1, 'm56', 'Y', 'Y', 'Y'), (1, 'MnuOccupation', 'Y', 'Y', 'Y'),
(1, 'm57', 'Y', 'Y', 'Y'), (1, 'MnuMember', 'Y', 'Y', 'Y'), (1, 'm36', 'Y', 'Y', 'Y'),
(1, 'MnuFile', 'Y', 'Y', 'Y'), (1, 'MnuClear', 'Y', 'Y', 'Y'), (1, 'm1', 'Y', 'Y', 'Y'),
(1, 'MnuLogin', 'Y', 'Y', 'Y'), (1, 'm2', 'Y', 'Y', 'Y'), (1, 'MnuYearSelect', 'Y', 'Y', 'Y'),
(1, 'm3', 'Y', 'Y', 'Y'), (1, 'MnuDataBaseUtility', 'Y', 'Y', 'Y'), (1, 'm4', 'Y', 'Y', 'Y'),
(1, 'MnuOperatorLogRelease', 'Y', 'Y', 'Y'), (1, 'MenuItem113', 'Y', 'Y', 'Y'), (1, 'MnuSetup', 'Y', 'Y', 'Y'),
(1, 'MenuItem152', 'Y', 'Y', 'Y'), (1, 'MnuSMS', 'Y', 'Y', 'Y'), (1, 'MenuItem16', 'Y', 'Y', 'Y'),
(1, 'MnuExit', 'Y', 'Y', 'Y'), (1, 'MnuGeneralMaster', 'Y', 'Y', 'Y'), (1, 'MnuGeneral', 'Y', 'Y', 'Y'),
(1, 'MnuSecurityMaster', 'Y', 'Y', 'Y'), (1, 'MenuItem220', 'Y', 'Y', 'Y'),
(1, 'MnuAuthentication', 'Y', 'Y', 'Y'), (1, 'm42', 'Y', 'Y', 'Y'), (1, 'MnuParamControl', 'Y', 'Y', 'Y'),
(1, 'm43', 'Y', 'Y', 'Y'), (1, 'MnuRemarks', 'Y', 'Y', 'Y'), (1, 'm44', 'Y', 'Y', 'Y'),
(1, 'MnuHeadCreation', 'Y', 'Y', 'Y'), (1, 'MenuItem11', 'Y', 'Y', 'Y'),
(1, 'MnuAcBankDetails', 'Y', 'Y', 'Y'), (1, 'm72', 'Y', 'Y', 'Y'), (1, 'MnuBranch', 'Y', 'Y', 'Y'),
(1, 'MenuItem80', 'Y', 'Y', 'Y'), (1, 'MnuCashCounter', 'Y', 'Y', 'Y'), (1, 'm74', 'Y', 'Y', 'Y'),
(1, 'MnuCollectionMaster', 'Y', 'Y', 'Y'), (1, 'MenuItem81', 'Y', 'Y', 'Y'),
(1, 'MnuBankMaster', 'Y', 'Y', 'Y'), (1, 'MenuItem162', 'Y', 'Y', 'Y'), (1, 'MnuAreaMaster', 'Y', 'Y', 'Y'),
(1, 'M41', 'Y', 'Y', 'Y'), (1, 'MnuDriverMaster', 'Y', 'Y', 'Y'), (1, 'MnuStaff', 'Y', 'Y', 'Y'),
(1, 'MnuOperator', 'Y', 'Y', 'Y'), (1, 'MenuItem3', 'Y', 'Y', 'Y'), (1, 'MnuStaffDetails', 'Y', 'Y', 'Y'),
(1, 'MenuItem10', 'Y', 'Y', 'Y'), (1, 'MnuDepartment', 'Y', 'Y', 'Y'), (1, 'MenuItem230', 'Y', 'Y', 'Y'),
(1, 'MnuDesignation', 'Y', 'Y', 'Y'), (1, 'MenuItem225', 'Y', 'Y', 'Y'), (1, 'MnuShift', 'Y', 'Y', 'Y'),
(1, 'MenuItem9', 'Y', 'Y', 'Y'), (1, 'MnuOperDepartment', 'Y', 'Y', 'Y'), (1, 'm45', 'Y', 'Y', 'Y'),
(1, 'MnuSalaryMaster', 'Y', 'Y', 'Y'), (1, 'm46', 'Y', 'Y', 'Y'), (1, 'MnuAgentMaster', 'Y', 'Y', 'Y'),
(1, 'MenuItem7', 'Y', 'Y', 'Y'), (1, 'MnuStaffShifts', 'Y', 'Y', 'Y'), (1, 'MenuItem65', 'Y', 'Y', 'Y'),
(1, 'MnuYearEnd', 'Y', 'Y', 'Y'), (1, 'MnuNext', 'Y', 'Y', 'Y'), (1, 'MnuHelp', 'Y', 'Y', 'Y'),
(1, 'MnuRelease', 'Y', 'Y', 'Y'), (1, 'MnuHelpFile', 'Y', 'Y', 'Y');
INSERT INTO CashCounter (CashCounterCode, CashCounter, Node_Id, BranchCode, Active, OutStandIssueNo, OutStandReceiptNo) VALUES
(1, 'COUNTER 1', '0001', 1, 'Y', 0, 0);
INSERT INTO Project (ProjectCode, ProjectName, Active) VALUES
(8, 'GENERAL', 'Y'), (9, 'DRIVER', 'Y'), (20, 'STAFF', 'Y');
INSERT INTO Params (Area, City, Category, Occupation, Religion, BloodGroup, Member, Active, De) VALUES
('ANNA NAGAR', NULL, NULL, NULL, NULL, NULL, NULL, 'Y', 'N'), (NULL, 'MADURAI', NULL, NULL, NULL, NULL, NULL, 'Y', 'N'),
(NULL, NULL, 'GENERAL', NULL, NULL, NULL, NULL, 'Y', 'N'), (NULL, NULL, NULL, 'BUSINESS', NULL, NULL, NULL, 'Y', 'N'),
(NULL, NULL, NULL, NULL, 'HINDU', NULL, NULL, 'Y', 'N'), (NULL, NULL, NULL, NULL, NULL, 'O+', NULL, 'Y', 'N'),
(NULL, NULL, NULL, NULL, NULL, NULL, 'WIFE', 'Y', 'N');
INSERT INTO Department (DepartmentCode, Department, Active) VALUES
(1, 'GENERAL', 'Y');
INSERT INTO Designation (DesignationCode, Designation, Active) VALUES
(1, 'STAFF', 'Y');
INSERT INTO Shifts (ShiftCode, ShiftName) VALUES
(1, 'SHIFT-1'), (2, 'SHIFT-2'), (3, 'SHIFT-3'), (6, 'ON DUTY');
INSERT INTO sksunyear (FromDate, ToDate, Active) VALUES
('2026-04-01', '2027-03-31', 'Y');
