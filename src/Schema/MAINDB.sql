-- Tables of the main database (reached through MainCon, MainStr, HeadMainCon and MAINDB.dbo.X)
-- that no code in src/ creates. The masters (Customer, Product, SubProduct, TagType, CashCounter,
-- SecurityMast, ...) stay with FrmDataBaseUtilities; four of them appear here only with the columns
-- the screens read and its install does not add.
-- Customer's columns that the screens read and FrmDataBaseUtilities does not add; its install then
-- finds the table (its create of Customer fails quietly) and adds the other columns.
create table Customer (Rno int identity(1,1), GstNos varchar(20), NameT varchar(100), BankName varchar(50),
  BankAcNo varchar(30), IFSCCode varchar(20), ContactPerson varchar(50), ContactPersonCell varchar(20), Branch int,
  Transfered varchar(1))
GO
create table Code (Rno int identity(1,1), CusCode numeric(18,2), Operator numeric(18,2), AgentCode numeric(18,2), ParamCode int)
GO
insert into Code (CusCode, Operator, AgentCode, ParamCode) values (0, 0, 0, 0)
GO
create table Branch (BranchCode int, Branch varchar(50), CompCode varchar(10), Active varchar(1))
GO
create table Operator (Rno int identity(1,1), Oper_Code numeric(18,2), OperName varchar(50), Password varchar(50), Active varchar(1), Lok varchar(1))
GO
create table OperatorLog (OperName varchar(50), Oper_Code numeric(18,2), ServerDate datetime, UpDated datetime,
  UpTime datetime, Node_ID varchar(20), INOUT varchar(1), Remarks varchar(100))
GO
create table ViewMaster (ViewName varchar(50), ViewCode int, Node_Id varchar(20), ViewName1 varchar(50))
GO
create table Params (Rno int identity(1,1), Code int, Category varchar(50), Area varchar(50), City varchar(50), State varchar(50),
  TinCode varchar(20), BloodGroup varchar(20), Religion varchar(50), Member varchar(50), Occupation varchar(50),
  IssBranch varchar(50), Active varchar(1))
GO
create table ParamControl (ParamCode varchar(50), ParamLong numeric(18,2), ParamText varchar(200))
GO
create table Category (Rno int identity(1,1), CategoryCode varchar(10), CategoryName varchar(50), Active varchar(1), Tax numeric(18,2),
  PTax numeric(18,2), Purity numeric(18,2), SaleBillNo int, SaleReturnBillNo int, PurchaseBillNo int,
  PurchaseReturnBillNo int, ReceiptBillNo int, IssueBillNo int, SalesCode numeric(18,2), SalReturnCode numeric(18,2),
  SalTaxCode numeric(18,2), SalTaxCGSTCode numeric(18,2), SalTaxSGSTCode numeric(18,2), SalTaxIGSTCode numeric(18,2),
  SalRetTaxCode numeric(18,2), SalRetTaxCGSTCode numeric(18,2), SalRetTaxSGSTCode numeric(18,2),
  SalRetTaxIGSTCode numeric(18,2))
GO
create table Flag (Flag varchar(5), FlagDetail varchar(50))
GO
create table Project (ProjectCode int, ProjectName varchar(50), Active varchar(1))
GO
-- Columns the screens read and FrmDataBaseUtilities's install does not add to its own tables; the
-- install adds the rest of their columns.
create table TagType (Rno int identity(1,1), Type varchar(30), Active varchar(1), TagTypeCode int,
  HSNCodeG varchar(20), CategoryG varchar(10))
GO
-- SecurityMast's columns that MainForm.Load and the login read (resChanger.MenuVisible, conset.SKAccess)
-- before the install can be reached; the install adds the rest.
create table SecurityMast (Rno int identity(1,1), Oper_Code decimal(20,5), ControlCode varchar(100), Visible varchar(1),
  Access varchar(1), Active varchar(1))
GO
create table SubProduct (Rno int identity(1,1), Taged varchar(1), LBillDate datetime, Transfered varchar(1))
GO
create table CylinderRateMaster (Rno int identity(1,1), FrDate datetime)
GO
-- Only emptied and refilled from the paired server by the invoices' CmdImport (FetchCol lists the columns).
create table AppnRemarks (Rno int)
GO
create table CustomerDetails (Rno int)
GO
create table Designation (Rno int)
GO
create table DesignMaster (Rno int)
GO
create table LinkAcHead (Rno int)
GO
create table OperDepartment (Rno int)
GO
