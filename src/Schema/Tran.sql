-- Tran.sql: the year database <compcode><yy><yy> (transactions of one financial year), run once on a fresh database.
CREATE TABLE AcHeadMaster (
  AcGroup varchar(100), AcSubGroup varchar(100), AcSubLedGroup varchar(100), DealerSeal varchar(100),
  Purity numeric(18,2), TnGSTNo varchar(100), LicenceName1 varchar(100), LicenceName2 varchar(100),
  LicenceNo1 varchar(100), LicenceNo1ExpDate datetime, LicenceNo2 varchar(100), LicenceNo2ExpDate datetime,
  LicenceNo3 varchar(100), LicenceNo3ExpDate datetime, LicenceNo4 varchar(100), LicenceNo4ExpDate datetime,
  LicenceNo5 varchar(100), LicenceNo5ExpDate datetime, LicenceNo6 varchar(100), LicenceNo6ExpDate datetime,
  LocalOutState varchar(10), BadDebts varchar(10), UpDated datetime, UpStaff numeric(18,0), UpTime datetime,
  Edi varchar(10), Branch numeric(18,0), De varchar(10), CusCode numeric(18,0), BckUp varchar(10),
  BR1 varchar(10), DeDated datetime, DeStaff numeric(18,0), DeTime datetime, Edidated datetime,
  EdiStaff numeric(18,0), EdiTime datetime, Transfered varchar(10));
CREATE TABLE BControl (
  Lok varchar(10), RefNo numeric(18,0), SalaryPayNo numeric(18,0), WorkTranID numeric(18,0),
  YearControl varchar(20));
CREATE TABLE Collection (
  CusCode numeric(18,0), RDate datetime, BillDate datetime, BillNo varchar(100), Pieces numeric(18,2),
  Weight numeric(18,2), LessWeight numeric(18,2), NetWeight numeric(18,2), PureWeight numeric(18,2),
  Amount numeric(18,2), Flag varchar(10), TCusCode numeric(18,0), RefNo numeric(18,0), RecIssNo numeric(18,0),
  YearControl varchar(20), Remarks varchar(500), ChqNo varchar(100), ChqDate datetime, Node_Id varchar(20),
  CashCounterCode numeric(18,0), Branch numeric(18,0), UpDated datetime, UpStaff numeric(18,0), UpTime datetime,
  Edi varchar(10), De varchar(10), EntryPoint varchar(50), CashCounterReport varchar(20),
  ProjectCode numeric(18,0), RecIss varchar(10), BType varchar(50), BckUp varchar(10), DeDated datetime,
  DelReason varchar(500), DeStaff numeric(18,0), DeTime datetime, EdiStaff numeric(18,0), EdiTime datetime,
  Transfered varchar(10));
CREATE TABLE CollTran (
  CusCode numeric(18,0), RDate datetime, BillDate datetime, BillNo varchar(100), Pieces numeric(18,2),
  Weight numeric(18,2), LessWeight numeric(18,2), NetWeight numeric(18,2), PureWeight numeric(18,2),
  Amount numeric(18,2), Flag varchar(10), TCusCode numeric(18,0), RefNo numeric(18,0), RecIssNo numeric(18,0),
  YearControl varchar(20), Remarks varchar(500), ChqNo varchar(100), ChqDate datetime, Node_Id varchar(20),
  CashCounterCode numeric(18,0), Branch numeric(18,0), UpDated datetime, UpStaff numeric(18,0), UpTime datetime,
  Edi varchar(10), De varchar(10), Discount numeric(18,2), ProjectCode numeric(18,0), AdjFlag varchar(10),
  PettyCash varchar(10), BillType varchar(20), RecIss varchar(10), LineOrder numeric(18,0), BType varchar(50),
  DeDated datetime, DelReason varchar(500), DeStaff numeric(18,0), DeTime datetime, Transfered varchar(10));
CREATE TABLE CustomerPoints (
  Amount numeric(18,2), CusCode numeric(18,0), De varchar(10), RecIss varchar(10));
CREATE TABLE DPurchase (
  Rno int IDENTITY(1,1) PRIMARY KEY, Amount numeric(18,2), BillDate datetime, BillNo varchar(100),
  BillType varchar(20), Branch numeric(18,0), ChqDate datetime, ChqNo varchar(50), CusCode numeric(18,0),
  De varchar(10), DeDated datetime, DeStaff numeric(18,0), DeTime datetime, Flag varchar(10),
  IssBranch numeric(18,0), MRP numeric(18,2), Node_Id varchar(20), Pieces numeric(18,2),
  ProjectCode numeric(18,0), Rate numeric(18,2), RDate datetime, RecIss varchar(10), RecIssNo numeric(18,0),
  RecIssType varchar(20), RefNo numeric(18,0), Remarks varchar(500), SubCode numeric(18,0),
  TotalAmt numeric(18,2), Transfered varchar(10), Weight numeric(18,3), YearControl varchar(20));
CREATE TABLE FineTrans (
  CusCode numeric(18,0), AgainstCusCode numeric(18,0), RDate datetime, BillDate datetime, DueDate datetime,
  BillNo varchar(100), BType varchar(50), Amount numeric(18,2), RefNo numeric(18,0), RecIssNo numeric(18,0),
  YearControl varchar(20), Remarks varchar(500), Node_Id varchar(20), CashCounterCode numeric(18,0),
  Branch numeric(18,0), ProjectCode numeric(18,0), UpDated datetime, UpStaff numeric(18,0), UpTime datetime,
  Edi varchar(10), De varchar(10), RecPay varchar(10), Flag varchar(10), EntryPoint varchar(50),
  RecIss varchar(10), BckUp varchar(10), ChqDate datetime, ChqNo varchar(100), DeDated datetime,
  DelReason varchar(500), DeStaff numeric(18,0), DeTime datetime, EdiStaff numeric(18,0), EdiTime datetime,
  Remark1 varchar(500), SubCode numeric(18,0), Transfered varchar(10));
CREATE TABLE OpeningBal (
  CusCode numeric(18,0), RDate datetime, ProCode numeric(18,0), SubCode numeric(18,0), Purity numeric(18,2),
  Pieces numeric(18,2), DiaPieces numeric(18,2), Weight numeric(18,2), DiaWeight numeric(18,2),
  LessWeight numeric(18,2), NetWeight numeric(18,2), PureWeight numeric(18,2), Remarks varchar(500),
  Rate numeric(18,2), MakCharge numeric(18,2), Others numeric(18,2), Amount numeric(18,2), RecIss varchar(10),
  Tax numeric(18,2), ConvertString varchar(100), RefNo numeric(18,0), RecIssNo numeric(18,0),
  Branch numeric(18,0), ProjectCode numeric(18,0), UpDated datetime, UpTime datetime, Edi varchar(10),
  De varchar(10));
CREATE TABLE OutStanding (
  CusCode numeric(18,0), AgainstCusCode numeric(18,0), RDate datetime, BillDate datetime, DueDate datetime,
  BillNo varchar(100), Amount numeric(18,2), RefNo numeric(18,0), RecIssNo numeric(18,0),
  YearControl varchar(20), Remarks varchar(500), ChqNo varchar(100), ChqDate datetime, Node_Id varchar(20),
  CashCounterCode numeric(18,0), Branch numeric(18,0), ProjectCode numeric(18,0), UpDated datetime,
  UpStaff numeric(18,0), UpTime datetime, Edi varchar(10), De varchar(10), RecPay varchar(10), Flag varchar(10),
  EntryPoint varchar(50), RecIss varchar(10), BType varchar(50), BckUp varchar(10), DeDated datetime,
  DelReason varchar(500), DeStaff numeric(18,0), DeTime datetime, dfe varchar(10), EdiStaff numeric(18,0),
  EdiTime datetime, InvoiceNo varchar(100), Remark1 varchar(500), SubCode numeric(18,0), Transfered varchar(10));
CREATE TABLE Production (
  De varchar(10), EndHrs numeric(18,2), machineCode numeric(18,0), RDate datetime);
CREATE TABLE Sales (
  BillNo varchar(100), Branch numeric(18,0), De varchar(10), FREE numeric(18,2), MRP numeric(18,2),
  Pieces numeric(18,2), Rate numeric(18,2), RDate datetime, RecIssNo numeric(18,0), RefNo numeric(18,0),
  returncash numeric(18,2), SubCode numeric(18,0), TCusCode numeric(18,0), Total numeric(18,2), UpTime datetime,
  YearControl varchar(20));
CREATE TABLE SalesReturn (
  BillNo varchar(100), Branch numeric(18,0), De varchar(10), FREE numeric(18,2), MRP numeric(18,2),
  Pieces numeric(18,2), Rate numeric(18,2), RDate datetime, RecIssNo numeric(18,0), RefNo numeric(18,0),
  returncash numeric(18,2), SubCode numeric(18,0), TCusCode numeric(18,0), Total numeric(18,2), UpTime datetime,
  YearControl varchar(20));
CREATE TABLE StaffCommission (
  Rno int IDENTITY(1,1) PRIMARY KEY, CusCode numeric(18,0), AgainstCusCode numeric(18,0), RDate datetime,
  BillDate datetime, Details varchar(500), SName varchar(100), Oper_Code numeric(18,0), Cnt numeric(18,2),
  BillAmount numeric(18,2), DueDate datetime, BillNo varchar(100), BType varchar(50), Amount numeric(18,2),
  RefNo numeric(18,0), RecIssNo numeric(18,0), YearControl varchar(20), Remarks varchar(500),
  Node_Id varchar(20), CashCounterCode numeric(18,0), Branch numeric(18,0), ProjectCode numeric(18,0),
  UpDated datetime, UpStaff numeric(18,0), UpTime datetime, Edi varchar(10), De varchar(10), RecPay varchar(10),
  Flag varchar(10), EntryPoint varchar(50), RecIss varchar(10), BckUp varchar(10), ChqDate datetime,
  ChqNo varchar(100), DeDated datetime, DelReason varchar(500), DeStaff numeric(18,0), DeTime datetime,
  Edidated datetime, EdiStaff numeric(18,0), EdiTime datetime, Remark1 varchar(500), SubCode numeric(18,0),
  Transfered varchar(10));
CREATE TABLE TravelsBill (
  acnonac varchar(10), Advance numeric(18,2), Amount numeric(18,2), BalAmt numeric(18,2), BillNo varchar(100),
  CashCounterCode numeric(18,0), CusCode numeric(18,0), De varchar(10), Discount numeric(18,2),
  DriverBata numeric(18,2), endPlace varchar(100), ExAmount numeric(18,2), ExAmountHrs numeric(18,2),
  ExAmountKM numeric(18,2), ExAmtPerHrs numeric(18,2), ExAmtPerKM numeric(18,2), ExHrs numeric(18,2),
  Exkm numeric(18,2), Extras numeric(18,2), freeHrs numeric(18,2), freekm numeric(18,2), frkm numeric(18,2),
  Halt numeric(18,2), Hrs numeric(18,2), KM numeric(18,2), NetAmt numeric(18,2), OfferAmt numeric(18,2),
  OilAmt numeric(18,2), OilKM numeric(18,2), OilLtr numeric(18,2), OilRate numeric(18,2), OrderDate datetime,
  orderNo varchar(50), RDate datetime, Receive numeric(18,2), RecIssNo numeric(18,0), RefNo numeric(18,0),
  SchemeCode numeric(18,0), Startamt numeric(18,2), StartPlace varchar(100), tokm numeric(18,2),
  TollGateAmt numeric(18,2), TotalAmt numeric(18,2), UpStaff numeric(18,0), UpTime datetime,
  WaitingAmt numeric(18,2), WaitingAmtPerHrs numeric(18,2), WaitingHrs numeric(18,2), YearControl varchar(20));
CREATE TABLE WorkDetails (
  Rno int IDENTITY(1,1) PRIMARY KEY, TranDate datetime, DueDate datetime, Remarks varchar(500),
  WorkDetail varchar(2000), Branch numeric(18,0), RefNo numeric(18,0), TranID numeric(18,0),
  YearControl varchar(20), ProjectCode numeric(18,0), Node_Id varchar(20), UpStaff numeric(18,0),
  UpDated datetime, UpTime datetime, Edi varchar(10), De varchar(10), DeDated datetime, DeStaff numeric(18,0),
  DeTime datetime);
CREATE TABLE WorkSchedule (
  WorkDate datetime, DueDate datetime, WorkTime datetime, SMSNoS varchar(500), EmailIDS varchar(500),
  WorkID varchar(50), WorkName varchar(500), Category varchar(100), Person varchar(100), RefNo numeric(18,0),
  RecIssNo numeric(18,0), YearControl varchar(20), Node_Id varchar(20), UpStaff numeric(18,0), UpDated datetime,
  UpTime datetime, Edi varchar(10), De varchar(10));
CREATE TABLE WorkTran (
  Rno int IDENTITY(1,1) PRIMARY KEY, TranDate datetime, DueDate datetime, WorkDetail varchar(2000),
  Department numeric(18,0), Branch numeric(18,0), RefNo numeric(18,0), TranID numeric(18,0),
  YearControl varchar(20), Person numeric(18,0), ProjectCode numeric(18,0), Node_Id varchar(20),
  UpStaff numeric(18,0), UpDated datetime, UpTime datetime, Edi varchar(10), DepartmentMail varchar(10),
  BranchMail varchar(10), PersonMail varchar(10), DefaultMail varchar(10), DefaultSMS varchar(10),
  DepartmentSMS varchar(10), BranchSMS varchar(10), PersonSMS varchar(10), OtherMailID varchar(100),
  DepartmentMailID varchar(100), DepartmentMailID1 varchar(100), DepartmentMailID2 varchar(100),
  PersonMailID varchar(100), BranchMailID varchar(100), BranchMailID1 varchar(100), BranchMailID2 varchar(100),
  DefaultMailID varchar(100), DepartmentCell varchar(100), PersonCell varchar(100), BranchCell varchar(100),
  DefaultCell varchar(100), OtherSMS varchar(100), File1 varchar(500), File2 varchar(500), File3 varchar(500),
  File4 varchar(500), File5 varchar(500), Status varchar(20), De varchar(10), DeDated datetime,
  DeStaff numeric(18,0), DeTime datetime, DueBranchMailSend varchar(10), DueDepartmentMailSend varchar(10),
  DueMailSend varchar(10), DueSend varchar(10), DueTime datetime, Finisheddate datetime,
  FinishedPerson numeric(18,0), FinishedRemarks varchar(500), Finishedtime datetime,
  WorkBranchMailSend varchar(10), WorkDepartmentMailSend varchar(10), WorkMailSend varchar(10),
  WorkSend varchar(10), WorkTime datetime, RemainType varchar(10), RemainDays numeric(18,0));
INSERT INTO BControl (Lok, RefNo, YearControl, SalaryPayNo, WorkTranID) VALUES
('N', 0, '1', 0, 0);
INSERT INTO AcHeadMaster (CusCode, AcGroup, AcSubGroup, Branch, UpStaff, UpDated, Edi, De) VALUES
(1, 'ASSETS', 'CASH-IN-HAND', 1, 1, '2026-04-01', 'N', 'N'),
(2, 'LIABILITIES', 'SUNDRY CREDITORS', 1, 1, '2026-04-01', 'N', 'N'),
(3, 'EXPENSES', 'EXPENSES-INDIRECT', 1, 1, '2026-04-01', 'N', 'N'),
(4, 'EXPENSES', 'EXPENSES-DIRECT', 1, 1, '2026-04-01', 'N', 'N'),
(5, 'ASSETS', 'BANK ACCOUNTS', 1, 1, '2026-04-01', 'N', 'N'),
(6, 'ASSETS', 'BANK ACCOUNTS', 1, 1, '2026-04-01', 'N', 'N'),
(7, 'EXPENSES', 'EXPENSES-DIRECT', 1, 1, '2026-04-01', 'N', 'N');
