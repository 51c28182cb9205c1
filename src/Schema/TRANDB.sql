-- Tables of the year database (reached through TranCon, TranStr, BackCon and TRANDB.dbo.X).
create table BControl (Rno int identity(1,1), RefNo numeric(18,2), YearControl varchar(10), Lok varchar(1), DCNo int, DCEmptyNo int,
  SalesNo int, PurOrderNo int, POEnqNo int, OutStandDepIssueNo int, OutStandDepReceiptNo int, RentPaymentNo int,
  RentReceiptNo int, RepairNo int, OtherIssueNo int)
GO
insert into BControl (RefNo, YearControl, Lok, DCNo, DCEmptyNo, SalesNo, PurOrderNo, POEnqNo, OutStandDepIssueNo,
  OutStandDepReceiptNo, RentPaymentNo, RentReceiptNo, RepairNo, OtherIssueNo) values (0, '0', '', 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0)
GO
create table BranchBControl (Rno int identity(1,1), BranchCodes int, Lok varchar(1), SalesNo int, SalesNos int, PurOrderNo int)
GO
create table GasDC (Rno int identity(1,1), CusCode numeric(18,2), RDate datetime, DCNo varchar(20), BillNo varchar(30), DCType varchar(30),
  BType varchar(5), Flag varchar(5), RefNo numeric(18,2), RecIssNo int, YearControl varchar(10), Vehicle varchar(50),
  DCQty numeric(18,3), EmptyQty numeric(18,3), Weight numeric(18,3), ReferNo varchar(30), SerialNo varchar(50),
  TypeName varchar(50), GasName varchar(50), SubCode int, ProCode int, TagType int, IntLineSet int, Node_Id varchar(20),
  CashCounterCode varchar(10), Branch int, UpDated datetime, UpStaff numeric(18,2), UpTime datetime, Edi varchar(1),
  De varchar(1), ProjectCode int, EntryPoint varchar(50), RecIss varchar(1), PictPath varchar(200),
  RecdNode_Id varchar(20), RecdCashCounterCode varchar(10), RecdUpStaff numeric(18,2), RecdBillNo varchar(30),
  RecdDcNo varchar(20), RecdBranch int, RecdRefNo numeric(18,2), RecdDate datetime, RecdUpDated datetime,
  RecdUpTime datetime, RecdRecIssNo int, RecdYearControl varchar(10), Adjt varchar(1), AdjtBillNo varchar(30),
  AdjtBranch int, AdjtRefNo numeric(18,2), AdjtDate datetime, AdjtUpDated datetime, AdjtUpTime datetime,
  AdjtRecIssNo int, AdjtYearControl varchar(10), Transfered varchar(1), DelReason varchar(100),
  DeStaff numeric(18,2), DeDated datetime, DeTime datetime, EdiStaff numeric(18,2), EdiDated datetime, EdiTime datetime)
GO
create table GasEmptyDC (CusCode numeric(18,2), RDate datetime, DCNo varchar(20), BillNo varchar(30), DCType varchar(30),
  BType varchar(5), Flag varchar(5), RefNo numeric(18,2), RecIssNo int, YearControl varchar(10), Vehicle varchar(50),
  DCQty numeric(18,3), EmptyQty numeric(18,3), Weight numeric(18,3), ReferNo varchar(30), SerialNo varchar(50),
  TypeName varchar(50), SubCode int, ProCode int, TagType int, IntLineSet int, Node_Id varchar(20),
  CashCounterCode varchar(10), Branch int, UpDated datetime, UpStaff numeric(18,2), UpTime datetime, Edi varchar(1),
  De varchar(1), ProjectCode int, EntryPoint varchar(50), RecIss varchar(1),
  RecdNode_Id varchar(20), RecdCashCounterCode varchar(10), RecdUpStaff numeric(18,2), RecdBillNo varchar(30),
  RecdDcNo varchar(20), RecdBranch int, RecdRefNo numeric(18,2), RecdDate datetime, RecdUpDated datetime,
  RecdUpTime datetime, RecdRecIssNo int, RecdYearControl varchar(10), Transfered varchar(1), DelReason varchar(100),
  DeStaff numeric(18,2), DeDated datetime, DeTime datetime)
GO
create table GasSales (Rno int identity(1,1), CusCode numeric(18,2), RDate datetime, DCNo varchar(20), DcDate datetime, GasName varchar(50),
  HSNCode varchar(20), CategoryCode varchar(10), TypeName varchar(50), SubCode int, ProCode int, TagType int,
  Pieces numeric(18,3), Weight numeric(18,3), Rate numeric(18,2), Amount numeric(18,2), TaxPer numeric(18,2),
  Tax numeric(18,2), Total numeric(18,2), DCRefNo numeric(18,2), DCBranch int, DCRecIssNo int,
  DCYearControl varchar(10), DCBillNo varchar(30), DCType varchar(30), BillNo varchar(30), BType varchar(5),
  BillType varchar(5), Flag varchar(5), RefNo numeric(18,2), RecIssNo int, YearControl varchar(10),
  Discount numeric(18,2), RoundOff numeric(18,2), IntLineSet int, Node_Id varchar(20), CashCounterCode varchar(10),
  Branch int, UpDated datetime, UpStaff numeric(18,2), UpTime datetime, Edi varchar(1), De varchar(1), ProjectCode int,
  Remarks varchar(100), DespatchDate datetime, TransportDetails varchar(100), Vehicle varchar(50), TaxType varchar(20),
  EntryPoint varchar(50), RecIss varchar(1), Transfered varchar(1), DelReason varchar(100), DeStaff numeric(18,2),
  DeDated datetime, DeTime datetime)
GO
create table Collection (Rno int identity(1,1), CusCode numeric(18,2), TCusCode numeric(18,2), RDate datetime, BillDate datetime,
  BillNo varchar(30), BType varchar(5), BillType varchar(5), Flag varchar(5), Pieces numeric(18,3), Weight numeric(18,3),
  LessWeight numeric(18,3), NetWeight numeric(18,3), PureWeight numeric(18,3), Amount numeric(18,2), TaxID varchar(10),
  CategoryCode varchar(10), SubCode int, CollMasterCode int, SavNo varchar(20), RefNo numeric(18,2), RecIssNo int,
  YearControl varchar(10), Remarks varchar(100), Remarks1 varchar(100), Remarks2 varchar(100), ChqNo varchar(20),
  ChqDate datetime, Node_Id varchar(20), CashCounterCode varchar(10), CompanyID varchar(20), CompCode varchar(10),
  Branch int, UpDated datetime, UpStaff numeric(18,2), UpTime datetime, Edi varchar(1), De varchar(1), ProjectCode int,
  EntryPoint varchar(50), RecIss varchar(1), Bckup varchar(1), Transfered varchar(1), DelReason varchar(100),
  DeStaff numeric(18,2), DeDated datetime, DeTime datetime)
GO
create table OutStanding (Rno int identity(1,1), CusCode numeric(18,2), AgainstCusCode numeric(18,2), RDate datetime, BillDate datetime,
  DueDate datetime, BillNo varchar(30), BType varchar(5), Flag varchar(5), Amount numeric(18,2), RefNo numeric(18,2),
  RecIssNo int, YearControl varchar(10), Remarks varchar(100), ChqNo varchar(20), ChqDate datetime, Node_Id varchar(20),
  CashCounterCode varchar(10), Branch int, ProjectCode int, UpDated datetime, UpStaff numeric(18,2), UpTime datetime,
  Edi varchar(1), De varchar(1), RecPay varchar(5), EntryPoint varchar(50), RecIss varchar(1), Transfered varchar(1),
  DelReason varchar(100), DeStaff numeric(18,2), DeDated datetime, DeTime datetime)
GO
create table DepositOutstandings (Rno int identity(1,1), CusCode numeric(18,2), RDate datetime, BillNo varchar(30), DepositNo varchar(20),
  BType varchar(5), Flag varchar(5), Amount numeric(18,2), RefNo numeric(18,2), RecIssNo int, YearControl varchar(10),
  ChqNo varchar(20), ChqDate datetime, Node_Id varchar(20), CashCounterCode varchar(10), Branch int, UpDated datetime,
  UpStaff numeric(18,2), UpTime datetime, Edi varchar(1), De varchar(1), ProjectCode int, Remarks varchar(100),
  Remarks1 varchar(100), Remarks2 varchar(100), Remarks3 varchar(100), Remarks4 varchar(100), EntryPoint varchar(50),
  RecIss varchar(1), Transfered varchar(1), DelReason varchar(100), DeStaff numeric(18,2), DeDated datetime,
  DeTime datetime)
GO
create table POInvoice (CusCode numeric(18,2), RDate datetime, BillDate datetime, BillNo varchar(30), IntLineSet int,
  Particulars varchar(200), Pieces numeric(18,3), Unit varchar(20), Rate numeric(18,2), TaxPer numeric(18,2),
  Amount numeric(18,2), Tax numeric(18,2), Total numeric(18,2), Flag varchar(5), DiscPer numeric(18,2),
  Discount numeric(18,2), PONo varchar(30), TrackNo varchar(30), TransporterNo varchar(30), LRNo varchar(30),
  DCNo varchar(30), RefNo numeric(18,2), RecIssNo int, YearControl varchar(10), ChqNo varchar(20), ChqDate datetime,
  DeliveryDates varchar(50), DeliveryInstruction varchar(200), DispatchMode varchar(50), PackingForwarding varchar(100),
  PaymentTerms varchar(200), Words varchar(200), ExciseDuty varchar(100), Insurances varchar(100), Others varchar(100),
  Frieghts varchar(100), PacingInstructions varchar(200), AdvanceDetail varchar(200), DiscountDetail varchar(200),
  Node_Id varchar(20), CashCounterCode varchar(10), Branch int, UpDated datetime, UpStaff numeric(18,2),
  UpTime datetime, Edi varchar(1), De varchar(1), TaxType varchar(20), EntryPoint varchar(50), ProjectCode int,
  RecIss varchar(1), Transfered varchar(1), DelReason varchar(100), DeStaff numeric(18,2), DeDated datetime,
  DeTime datetime, Remarks varchar(100))
GO
create table ProformaInvoice (CusCode numeric(18,2), RDate datetime, BillDate datetime, BillNo varchar(30),
  IntLineSet int, Particulars varchar(200), Pieces numeric(18,3), Unit varchar(20), Rate numeric(18,2),
  TaxPer numeric(18,2), Amount numeric(18,2), Tax numeric(18,2), Total numeric(18,2), Flag varchar(5),
  DiscPer numeric(18,2), Discount numeric(18,2), PONo varchar(30), TrackNo varchar(30), TransporterNo varchar(30),
  LRNo varchar(30), DCNo varchar(30), RefNo numeric(18,2), RecIssNo int, YearControl varchar(10), ChqNo varchar(20),
  ChqDate datetime, DeliveryDates varchar(50), DeliveryInstruction varchar(200), DispatchMode varchar(50),
  PackingForwarding varchar(100), PaymentTerms varchar(200), Words varchar(200), ExciseDuty varchar(100),
  Insurances varchar(100), Others varchar(100), Frieghts varchar(100), PacingInstructions varchar(200),
  AdvanceDetail varchar(200), DiscountDetail varchar(200), ShipName varchar(100), ShipAdd1 varchar(100),
  ShipAdd2 varchar(100), ShipAdd3 varchar(100), ShipAdd4 varchar(100), ShipAdd5 varchar(100),
  TransportAmt numeric(18,2), InspectionCertAmt numeric(18,2), AdvancePaidAmt numeric(18,2), OtherAmt numeric(18,2),
  OtherAmtReason varchar(100), Node_Id varchar(20), CashCounterCode varchar(10), Branch int, UpDated datetime,
  UpStaff numeric(18,2), UpTime datetime, Edi varchar(1), De varchar(1), TaxType varchar(20), EntryPoint varchar(50),
  ProjectCode int, RecIss varchar(1), Transfered varchar(1), DelReason varchar(100), DeStaff numeric(18,2),
  DeDated datetime, DeTime datetime, Remarks varchar(200))
GO
create table PurchaseOrder (CusCode numeric(18,2), RDate datetime, PONo varchar(30), SupplierRefNo varchar(50),
  IntLineSet int, SubCode int, ProCode int, Pieces numeric(18,3), Unit varchar(20), Rate numeric(18,2),
  Amount numeric(18,2), DiscPer numeric(18,2), Discount numeric(18,2), TaxPer numeric(18,2), Tax numeric(18,2),
  Total numeric(18,2), RoundOff numeric(18,2), GrandTotal numeric(18,2), TaxType varchar(20), Remarks varchar(200),
  BillRemarks varchar(200), TermsOfDelivery varchar(200), TermsOfPayment varchar(200), Despatch varchar(100),
  VehicleNo varchar(50), Frieght varchar(100), PartQty varchar(100), PFCharges varchar(100), Inspection varchar(100),
  Insurance varchar(100), RefNo numeric(18,2), RecIssNo int, YearControl varchar(10), Node_Id varchar(20),
  CashCounterCode varchar(10), Branch int, UpDated datetime, UpStaff numeric(18,2), UpTime datetime, Edi varchar(1),
  De varchar(1), ProjectCode int, EntryPoint varchar(50), RecIss varchar(1), Transfered varchar(1),
  DelReason varchar(100), DeStaff numeric(18,2), DeDated datetime, DeTime datetime)
GO
create table AcHeadMaster (Rno int identity(1,1), CusCode numeric(18,2), AcSubGroup varchar(50), DealerSeal varchar(10), De varchar(1))
GO
create table DPurchase (Rno int identity(1,1), RDate datetime, RefNo numeric(18,2), RecIssNo int, YearControl varchar(10), De varchar(1),
  Transfered varchar(1), DeStaff numeric(18,2), DeDated datetime, DeTime datetime)
GO
create table SavMaster (SavNo varchar(20), CusCode numeric(18,2), SchemeCode int, CBranch int, CRecIssNo int,
  OnRefNo numeric(18,2), CAmount numeric(18,2), CInterestAmt numeric(18,2), CTotAmount numeric(18,2),
  DiffAmt numeric(18,2), Closed varchar(1), CashPaid varchar(1), De varchar(1))
GO
-- Only emptied and refilled from the paired server by the invoices' CmdImport (FetchCol lists the columns).
create table OpeningBal (Rno int)
GO
create table StockHand (Rno int)
GO
