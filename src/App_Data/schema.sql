-- WELNONO database: users, menu, audit trail, records with their maker/checker state, list items, uploads, images.

CREATE TABLE USR_MST (UsrId TEXT PRIMARY KEY, Pwd TEXT NOT NULL, UsrName TEXT, JobRole TEXT, BrId TEXT,
  BrName TEXT, BnkName TEXT, CmpName TEXT, BusnsDt TEXT, BrCyId TEXT, BrDefLangId TEXT, PrdDesc TEXT);
CREATE TABLE MNU_MST (MId TEXT PRIMARY KEY, ParentMId TEXT, ScrId TEXT, Caption TEXT, Link TEXT,
  MnuType TEXT, MenuPath TEXT, AccessRights TEXT, Seq INTEGER);
CREATE TABLE AUDIT_TRAIL (AuditId INTEGER PRIMARY KEY AUTOINCREMENT, UnqId TEXT, Screen TEXT, UsrId TEXT,
  MnuId TEXT, AuditDt TEXT, Action TEXT, LoggedAt TEXT);

-- One row a version of a record. State: L live, U pending (PendOp N new, M modify, D delete), F draft,
-- H history, R rejected. Family = OM class name, RecKey = key values joined with "|".
CREATE TABLE OM_REC (RecId INTEGER PRIMARY KEY AUTOINCREMENT, Family TEXT, RecKey TEXT, State TEXT, PendOp TEXT,
  DataXml TEXT, MnuId TEXT, ScrId TEXT, BrId TEXT, Maker TEXT, MakerTs TEXT, Checker TEXT, CheckerTs TEXT);
CREATE INDEX OM_REC_KEY ON OM_REC (Family, RecKey, State);

CREATE TABLE OM_LIST (Purpose TEXT COLLATE NOCASE, Seq INTEGER, Text TEXT, Value TEXT);
CREATE INDEX OM_LIST_PURPOSE ON OM_LIST (Purpose);

-- Rows of an uploaded sheet, one batch an upload. Status: Loaded, then Processed once the batch is applied.
CREATE TABLE OM_UPLOAD (UploadId INTEGER PRIMARY KEY AUTOINCREMENT, BatchId TEXT, Family TEXT, FilePath TEXT,
  FileName TEXT, RowNo INTEGER, RowXml TEXT, UsrId TEXT, LoadedAt TEXT, Status TEXT);

-- Images of the image windows: Purpose A (an account: branch, product, account, customer) or CUS (a customer:
-- branch and customer id).
CREATE TABLE IMG_DETL (ImgId INTEGER PRIMARY KEY AUTOINCREMENT, Purpose TEXT, BrID TEXT, PrdID TEXT, AcctID TEXT,
  CusID TEXT, FileName TEXT, ContentType TEXT, ImgData BLOB, UsrId TEXT, LoadedAt TEXT);

INSERT INTO USR_MST VALUES ('MAKER', 'maker123', 'Maker', 'MKR', '001', 'Main Branch', 'WELNONO Bank', 'WELNONO',
  '14/12/2026', 'INR', 'EN', 'Back office');
INSERT INTO USR_MST VALUES ('CHECKER', 'checker123', 'Checker', 'CHK', '001', 'Main Branch', 'WELNONO Bank', 'WELNONO',
  '14/12/2026', 'INR', 'EN', 'Back office');

INSERT INTO MNU_MST VALUES ('M000', NULL, 'MENU', 'Main menu', '/UI_Menu.aspx', 'M', 'Main', '', 0);
INSERT INTO MNU_MST VALUES ('LN101', 'M000', 'VLRCRT', 'Valuer account creation', '/UL_ValuerCreation_Add.aspx', 'S',
  'Loans/ValuerCreation', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 1);
INSERT INTO MNU_MST VALUES ('LN102', 'M000', 'ADVCRT', 'Advocate account creation', '/UL_AdvacateCreation_Add.aspx', 'S',
  'Loans/AdvocateCreation', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 2);
INSERT INTO MNU_MST VALUES ('IV101', 'M000', 'INVOPN', 'Investment opening', '/UL_MutualFundOpening_Add.aspx', 'S',
  'Investments/InvestmentOpening', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 400);
INSERT INTO MNU_MST VALUES ('IV102', 'M000', 'INVSAL', 'Investment sales', '/UL_Sales_Add.aspx', 'S',
  'Investments/InvestmentSales', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 401);
INSERT INTO MNU_MST VALUES ('IV103', 'M000', 'INVSEL', 'Investment selling', '/UL_Selling_Add.aspx', 'S',
  'Investments/InvestmentSelling', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 402);
INSERT INTO MNU_MST VALUES ('IV104', 'M000', 'INVTRF', 'Internal transfer transaction', '/UL_Transfer_Add.aspx', 'S',
  'Investments/InternalTransfer', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 403);
INSERT INTO MNU_MST VALUES ('LN201', 'M000', 'NACHMN', 'NACH mandate', '/UL_Nach_mst_Add.aspx', 'S',
  'Loans/NachMandate', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 200);
INSERT INTO MNU_MST VALUES ('LN202', 'M000', 'F15GH', 'Form 15G/H master', '/UL_15GH_mst_Add.aspx', 'S',
  'Loans/Form15GH', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 201);
INSERT INTO MNU_MST VALUES ('LN203', 'M000', 'DSACRT', 'Outsource agent creation', '/UL_DSAgentCreation_Add.aspx', 'S',
  'Loans/OutsourceAgent', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 202);
INSERT INTO MNU_MST VALUES ('LN204', 'M000', 'GSTMST', 'GST master', '/UL_Servtax_mst_Add.aspx', 'S',
  'Loans/GSTMaster', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 203);
INSERT INTO MNU_MST VALUES ('LN205', 'M000', 'BRDETL', 'Branch details', '/UL_BranchDetl_Add.aspx', 'S',
  'Loans/BranchDetails', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 204);
INSERT INTO MNU_MST VALUES ('LN206', 'M000', 'LONRVL', 'Loan re-validation', '/UL_LON_ReVal.aspx', 'S',
  'Loans/ReValidation', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 205);

-- Staff screens
INSERT INTO MNU_MST VALUES ('ST101', 'M000', 'EMPMST', 'Employee master', '/UL_EmpMst_Add.aspx', 'S',
  'Staff/EmployeeMaster', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 700);
INSERT INTO MNU_MST VALUES ('ST102', 'M000', 'EMPLEV', 'Employee leave', '/UL_EmpLeave_Add.aspx', 'S',
  'Staff/EmployeeLeave', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 701);
INSERT INTO MNU_MST VALUES ('ST103', 'M000', 'EMPLFC', 'Leave fare concession', '/UL_LFC_Add.aspx', 'S',
  'Staff/LeaveFareConcession', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 702);
INSERT INTO MNU_MST VALUES ('ST104', 'M000', 'MEDBEN', 'Medical benefit', '/UL_MedBenefit_Add.aspx', 'S',
  'Staff/MedicalBenefit', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 703);
INSERT INTO MNU_MST VALUES ('ST105', 'M000', 'MONBEN', 'Monetary benefit', '/UL_MonBenefit_Add.aspx', 'S',
  'Staff/MonetaryBenefit', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 704);
INSERT INTO MNU_MST VALUES ('ST106', 'M000', 'PERBEN', 'Performance benefit', '/UL_PerBenefit_Add.aspx', 'S',
  'Staff/PerformanceBenefit', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 705);
INSERT INTO MNU_MST VALUES ('CU101', 'M000', 'CUSMST', 'Customer entity details', '/UL_CustomerMaster_Add.aspx', 'S',
  'Customers/CustomerMaster', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 100);
INSERT INTO MNU_MST VALUES ('CU102', 'M000', 'CUSVEW', 'Customer entity details (view)', '/UL_CustomerMaster_View.aspx', 'S',
  'Customers/CustomerMasterView', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 101);
INSERT INTO MNU_MST VALUES ('CU103', 'M000', 'CUSMOB', 'Customer mobile number update', '/UL_CustomerMob_Upt.aspx', 'S',
  'Customers/MobileNumberUpdate', 'ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 102);
INSERT INTO MNU_MST VALUES ('CU104', 'M000', 'CUSREC', 'Customer reconciliation', '/UL_CDSCRecon.aspx', 'S',
  'Customers/Reconciliation', 'ALW_SRH,ALW_HIS', 103);
INSERT INTO MNU_MST VALUES ('CU105', 'CU101', 'CUSOBA', 'Customer other bank account', '/UL_Cus_OthBnkAcct_Add.aspx', 'S',
  'Customers/CustomerMaster/OtherBankAccount', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 104);
INSERT INTO MNU_MST VALUES ('CU106', 'CU101', 'CUSOBV', 'Customer other bank account (view)', '/UL_Cus_OthBnkAcct_View.aspx', 'S',
  'Customers/CustomerMaster/OtherBankAccountView', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 105);
INSERT INTO MNU_MST VALUES ('CU107', 'CU101', 'CUSDIR', 'Director detail', '/UL_DirectorDetail_Add.aspx', 'S',
  'Customers/CustomerMaster/Director', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 106);
INSERT INTO MNU_MST VALUES ('CU108', 'CU101', 'CUSDRV', 'Director detail (view)', '/UL_DirectorDetail_View.aspx', 'S',
  'Customers/CustomerMaster/DirectorView', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 107);
INSERT INTO MNU_MST VALUES ('CU109', 'CU101', 'CUSAST', 'Customer assets and liabilities', '/UL_AssetsLiablities_Add.aspx', 'S',
  'Customers/CustomerMaster/AssetsLiabilities', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 108);
INSERT INTO MNU_MST VALUES ('CU110', 'CU101', 'CUSASV', 'Customer assets and liabilities (view)', '/UL_AssetsLiablities_View.aspx', 'S',
  'Customers/CustomerMaster/AssetsLiabilitiesView', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 109);

INSERT INTO MNU_MST VALUES ('FA101', 'M000', 'FAASTTRF', 'Asset account transfer', '/UL_Asset_Add.aspx', 'S',
  'FixedAssets/AssetTransfer', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 600);
INSERT INTO MNU_MST VALUES ('FA102', 'M000', 'FAPURCH', 'Fixed asset purchase', '/UL_Purchase_Add.aspx', 'S',
  'FixedAssets/Purchase', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 601);
INSERT INTO MNU_MST VALUES ('FA103', 'M000', 'FADEPR', 'Fixed asset depreciation', '/UL_Purchase_Add_1.aspx', 'S',
  'FixedAssets/Depreciation', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 602);
INSERT INTO MNU_MST VALUES ('FA104', 'M000', 'FAPURVW', 'Fixed asset purchase view', '/UL_Purchase_View.aspx', 'S',
  'FixedAssets/PurchaseView', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 603);
INSERT INTO MNU_MST VALUES ('FA105', 'M000', 'FAVEHINS', 'Vehicle insurance', '/UL_FAM_Vehinsur.aspx', 'S',
  'FixedAssets/VehicleInsurance', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 604);
INSERT INTO MNU_MST VALUES ('FA106', 'M000', 'FAINSDET', 'Insurance details', '/UL_InsuranceDet_Add.aspx', 'S',
  'FixedAssets/InsuranceDetails', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 605);
INSERT INTO MNU_MST VALUES ('SH101', 'M000', 'SHROPN', 'Share opening', '/UL_ShareOpening_Add.aspx', 'S',
  'Shares/ShareOpening', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 300);
INSERT INTO MNU_MST VALUES ('SH102', 'SH101', 'SHRACI', 'Share account instance', '/UL_ShareAccountInstance_Add.aspx', 'S',
  'Shares/ShareOpening/AccountInstance', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 301);
INSERT INTO MNU_MST VALUES ('SH103', 'M000', 'SHRPUR', 'Share purchase', '/UL_SharePurchase_Add.aspx', 'S',
  'Shares/SharePurchase', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 302);
INSERT INTO MNU_MST VALUES ('SH104', 'M000', 'SHRSAL', 'Share sales', '/UL_ShareSales_Add.aspx', 'S',
  'Shares/ShareSales', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 303);
INSERT INTO MNU_MST VALUES ('SH105', 'M000', 'SHRCLS', 'Share closure', '/UL_ShareClosure_Add.aspx', 'S',
  'Shares/ShareClosure', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 304);
INSERT INTO MNU_MST VALUES ('SH106', 'M000', 'DIVENT', 'Dividend entry', '/UL_DividendEntry_Add.aspx', 'S',
  'Shares/DividendEntry', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 305);
INSERT INTO MNU_MST VALUES ('SH107', 'M000', 'DIVPAY', 'Dividend payment', '/UL_DivPayment_Add.aspx', 'S',
  'Shares/DividendPayment', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 306);

-- Investment and internal transaction screens.
INSERT INTO MNU_MST VALUES ('IN201', 'M000', 'BUYENT', 'Buying entry', '/UL_BuyingEntry_Add.aspx', 'S',
  'Investments/BuyingEntry', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 500);
INSERT INTO MNU_MST VALUES ('IN203', 'M000', 'GOIINV', 'Government investments', '/UL_GOIInvestments_Add.aspx', 'S',
  'Investments/GOIInvestments', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 502);
INSERT INTO MNU_MST VALUES ('IN205', 'M000', 'MEINV', 'Master entry for investment', '/UL_MasterEntryForInvestment_Add.aspx', 'S',
  'Investments/MasterEntry', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 504);
INSERT INTO MNU_MST VALUES ('IN207', 'M000', 'MULINS', 'Multi instrument issuance', '/UL_MultiInstrumentIssuance_Add.aspx', 'S',
  'Investments/MultiInstrumentIssuance', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 506);
INSERT INTO MNU_MST VALUES ('IN208', 'M000', 'PLXISS', 'Internal account transaction (issue)', '/UL_PritaLixIssue_Add.aspx', 'S',
  'Investments/InternalTransactionIssue', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 507);
INSERT INTO MNU_MST VALUES ('IN209', 'M000', 'CCRPLX', 'Internal account transaction (CCR issue)', '/UL_CCRPritaLixIssue_Add.aspx', 'S',
  'Investments/InternalTransactionCCR', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 508);
INSERT INTO MNU_MST VALUES ('IN210', 'M000', 'DEPTRF', 'Depreciation transfer', '/UL_DepreciationTransfer_Add.aspx', 'S',
  'Investments/DepreciationTransfer', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 509);

-- Refinance and claim screens
INSERT INTO MNU_MST VALUES ('RF101', 'M000', 'REFMC', 'Refinance master creation', '/UL_RefinanceMstCrtn.aspx', 'S',
  'Refinance/MasterCreation', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 800);
INSERT INTO MNU_MST VALUES ('RF102', 'M000', 'REFMST', 'Refinance master', '/UL_RefinanceMst.aspx', 'S',
  'Refinance/Master', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 801);
INSERT INTO MNU_MST VALUES ('RF103', 'M000', 'REFAC', 'Refinance account creation for claim', '/UL_RefinanceAcCrtn.aspx', 'S',
  'Refinance/AccountCreation', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 802);
INSERT INTO MNU_MST VALUES ('RF104', 'M000', 'REFCAC', 'Refinance claim account creation', '/UL_RefinanceClaimAcCrtn.aspx', 'S',
  'Refinance/ClaimAccountCreation', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 803);
INSERT INTO MNU_MST VALUES ('RF105', 'M000', 'REFCLM', 'Refinance claim', '/UL_Claim.aspx', 'S',
  'Refinance/Claim', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 804);
INSERT INTO MNU_MST VALUES ('RF106', 'M000', 'CLMEXC', 'Refinance claim, excess', '/UL_Claim_Excess.aspx', 'S',
  'Refinance/ClaimExcess', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 805);
INSERT INTO MNU_MST VALUES ('RF107', 'M000', 'CLMREJ', 'Refinance claim, reject', '/UL_Claim_Reject.aspx', 'S',
  'Refinance/ClaimReject', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 806);
INSERT INTO MNU_MST VALUES ('RF108', 'M000', 'CLMREP', 'Refinance claim, replenish', '/UL_Claim_Replinish.aspx', 'S',
  'Refinance/ClaimReplenish', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 807);
INSERT INTO MNU_MST VALUES ('RF109', 'M000', 'REFCLS', 'Refinance closure', '/UL_RefinanceClosure.aspx', 'S',
  'Refinance/Closure', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 808);
INSERT INTO MNU_MST VALUES ('UP101', 'M000', 'ACTENQ', 'Account enquiry upload', '/UL_AcctEnq_Add.aspx', 'S',
  'Uploads/AccountEnquiryUpload', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 900);
INSERT INTO MNU_MST VALUES ('UP102', 'M000', 'ENQUIR', 'Account enquiry', '/UL_Enquire.aspx', 'S',
  'Uploads/AccountEnquiry', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 901);
INSERT INTO MNU_MST VALUES ('UP103', 'M000', 'BRSFET', 'Bank statement fetch', '/UL_BRSBRIDFETCH_CCC.aspx', 'S',
  'Uploads/BankStatementFetch', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 902);
INSERT INTO MNU_MST VALUES ('UP104', 'M000', 'CERBLK', 'Bulk registration upload', '/UL_Cersai_Bulk.aspx', 'S',
  'Uploads/BulkRegistration', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 903);
INSERT INTO MNU_MST VALUES ('UP105', 'M000', 'COLUPL', 'Collection upload', '/UL_Collection_Add.aspx', 'S',
  'Uploads/CollectionUpload', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 904);
INSERT INTO MNU_MST VALUES ('UP106', 'M000', 'ECSADV', 'ECS advance upload', '/UL_ECSAdv_Add.aspx', 'S',
  'Uploads/ECSAdvanceUpload', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 905);
INSERT INTO MNU_MST VALUES ('UP107', 'M000', 'UMRNDF', 'UMRN difference upload', '/UL_Nach_umnrno.aspx', 'S',
  'Uploads/UMRNDifference', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS', 906);

-- Pay and career screens
INSERT INTO MNU_MST VALUES ('ST201', 'M000', 'PAYMST', 'Pay master', '/UL_PayMaster_Add.aspx', 'S',
  'Staff/PayMaster', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 750);
INSERT INTO MNU_MST VALUES ('ST202', 'M000', 'BILUPD', 'Bill update', '/UL_BillUpdate_Add.aspx', 'S',
  'Staff/BillUpdate', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 751);
INSERT INTO MNU_MST VALUES ('ST203', 'M000', 'BILUPN', 'Bill updation', '/UL_BillUpdation_Add.aspx', 'S',
  'Staff/BillUpdation', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 752);
INSERT INTO MNU_MST VALUES ('ST204', 'M000', 'SUPBIL', 'Supplementary bill updation', '/UL_SuplBillUpdation_Add.aspx', 'S',
  'Staff/SupplementaryBill', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 753);
INSERT INTO MNU_MST VALUES ('ST205', 'M000', 'TRFDTL', 'Staff transfer details', '/UL_TransferDetl_Add.aspx', 'S',
  'Staff/TransferDetails', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 754);
INSERT INTO MNU_MST VALUES ('ST206', 'M000', 'CRDETL', 'Career details', '/UL_CrDetail_Add.aspx', 'S',
  'Staff/CareerDetails', 'ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK', 755);

INSERT INTO OM_LIST (Purpose, Seq, Text, Value) VALUES
  ('DSAStatus', 1, 'Active', 'A'), ('DSAStatus', 2, 'Inactive', 'I'), ('DSAStatus', 3, 'Blacklisted', 'B'),
  ('DSAResiPrf', 1, 'Ration card', 'RC'), ('DSAResiPrf', 2, 'Electricity bill', 'EB'), ('DSAResiPrf', 3, 'Passport', 'PP'),
  ('DSAAddrPrf', 1, 'Aadhaar card', 'AA'), ('DSAAddrPrf', 2, 'Voter id', 'VI'), ('DSAAddrPrf', 3, 'Passport', 'PP'),
  ('DSAGST', 1, 'Registered', 'R'), ('DSAGST', 2, 'Not registered', 'N'),
  ('DSATDS', 1, 'TDS applicable', 'Y'), ('DSATDS', 2, 'TDS exempt', 'N'),
  ('AcctEnq', 1, 'Balance enquiry', 'BAL'), ('AcctEnq', 2, 'Statement enquiry', 'STM'), ('AcctEnq', 3, 'Interest enquiry', 'INT'),
  ('AInc', 1, 'Below 1 lakh', '1'), ('AInc', 2, '1 to 5 lakh', '2'), ('AInc', 3, 'Above 5 lakh', '3'),
  ('ALT', 1, 'Asset', 'A'), ('ALT', 2, 'Liability', 'L'),
  ('AstLiab', 1, 'Land and building', 'LB'), ('AstLiab', 2, 'Vehicle', 'VH'), ('AstLiab', 3, 'Loan from others', 'LO'),
  ('ASSET', 1, 'Furniture', 'FUR'), ('ASSET', 2, 'Computer', 'CMP'), ('ASSET', 3, 'Vehicle', 'VEH'),
  ('BAcct', 1, 'Savings', 'SB'), ('BAcct', 2, 'Current', 'CA'), ('BAcct', 3, 'Fixed deposit', 'FD'),
  ('BRSBRIDFETCH', 1, 'Bank reconciliation', 'BRS'), ('BRSBRIDFETCH', 2, 'Branch statement', 'BST'),
  ('BulkCersai', 1, 'Security registration', 'REG'), ('BulkCersai', 2, 'Security satisfaction', 'SAT'),
  ('Collection', 1, 'Monthly collection', 'MON'), ('Collection', 2, 'Overdue collection', 'OVD'),
  ('Cersai', 1, 'Registered', 'Y'), ('Cersai', 2, 'Not registered', 'N'),
  ('IntVar', 1, 'Fixed', 'F'), ('IntVar', 2, 'Floating', 'V'),
  ('option', 1, 'Yes', 'Y'), ('option', 2, 'No', 'N'),
  ('Property', 1, 'Residential', 'RES'), ('Property', 2, 'Commercial', 'COM'), ('Property', 3, 'Agricultural', 'AGR'),
  ('PSIR', 1, 'Priority sector', 'PS'), ('PSIR', 2, 'Non priority sector', 'NP'),
  ('Com', 1, 'Post', 'P'), ('Com', 2, 'Email', 'E'), ('Com', 3, 'Mobile', 'M'),
  ('CusCat', 1, 'General', 'GEN'), ('CusCat', 2, 'Staff', 'STF'), ('CusCat', 3, 'Senior citizen', 'SEN'),
  ('CUSGRdLVL', 1, 'Level 1', '1'), ('CUSGRdLVL', 2, 'Level 2', '2'), ('CUSGRdLVL', 3, 'Level 3', '3'),
  ('CUSTYPE', 1, 'Individual', 'I'), ('CUSTYPE', 2, 'Firm', 'F'), ('CUSTYPE', 3, 'Company', 'C'),
  ('Edu', 1, 'Graduate', 'GR'), ('Edu', 2, 'Post graduate', 'PG'), ('Edu', 3, 'Other', 'OT'),
  ('EmpIn', 1, 'Government', 'GOV'), ('EmpIn', 2, 'Private', 'PVT'), ('EmpIn', 3, 'Self employed', 'SLF'),
  ('Gendr', 1, 'Male', 'M'), ('Gendr', 2, 'Female', 'F'), ('Gendr', 3, 'Other', 'O'),
  ('Grade', 1, 'Grade A', 'A'), ('Grade', 2, 'Grade B', 'B'), ('Grade', 3, 'Grade C', 'C'),
  ('ITREQ', 1, 'Required', 'Y'), ('ITREQ', 2, 'Not required', 'N'),
  ('Marital', 1, 'Single', 'S'), ('Marital', 2, 'Married', 'M'), ('Marital', 3, 'Widowed', 'W'),
  ('Occu', 1, 'Salaried', 'SAL'), ('Occu', 2, 'Business', 'BUS'), ('Occu', 3, 'Farmer', 'FAR'),
  ('Prof', 1, 'Doctor', 'DOC'), ('Prof', 2, 'Engineer', 'ENG'), ('Prof', 3, 'Teacher', 'TCH'),
  ('RelTy', 1, 'Father', 'FA'), ('RelTy', 2, 'Mother', 'MO'), ('RelTy', 3, 'Spouse', 'SP'),
  ('SURTYPE', 1, 'Mr', 'MR'), ('SURTYPE', 2, 'Mrs', 'MRS'), ('SURTYPE', 3, 'Ms', 'MS'),
  ('TSD', 1, 'TDS deducted', 'Y'), ('TSD', 2, 'TDS not deducted', 'N'),
  ('CY', 1, 'Indian rupee', 'INR'), ('CY', 2, 'US dollar', 'USD'), ('CY', 3, 'Euro', 'EUR'),
  ('BusnOpt', 1, 'Cash', 'CSH'), ('BusnOpt', 2, 'Transfer', 'TRF'), ('BusnOpt', 3, 'Clearing', 'CLG'),
  ('ECSADV', 1, 'ECS debit', 'DR'), ('ECSADV', 2, 'ECS credit', 'CR'),
  ('FUND1', 1, 'Equity fund', 'EQ'), ('FUND1', 2, 'Debt fund', 'DT'), ('FUND1', 3, 'Balanced fund', 'BL'),
  ('Lock', 1, 'Locked', 'Y'), ('Lock', 2, 'Not locked', 'N'),
  ('INVEST', 1, 'Government securities', 'GS'), ('INVEST', 2, 'Bonds', 'BD'), ('INVEST', 3, 'Mutual funds', 'MF'),
  ('IntMode', 1, 'Monthly', 'M'), ('IntMode', 2, 'Quarterly', 'Q'), ('IntMode', 3, 'Yearly', 'Y'),
  ('LCharge', 1, 'Ledger folio charge', 'LF'), ('LCharge', 2, 'Cheque book charge', 'CB'), ('LCharge', 3, 'SMS charge', 'SM'),
  ('LevTyp', 1, 'Casual leave', 'CL'), ('LevTyp', 2, 'Earned leave', 'EL'), ('LevTyp', 3, 'Sick leave', 'SL'),
  ('NaturPay', 1, 'Full pay', 'F'), ('NaturPay', 2, 'Half pay', 'H'), ('NaturPay', 3, 'Loss of pay', 'L'),
  ('LFCBlk', 1, 'Block 2022 to 2025', '2022'), ('LFCBlk', 2, 'Block 2026 to 2029', '2026'),
  ('LFCLvTyp', 1, 'Earned leave', 'EL'), ('LFCLvTyp', 2, 'Casual leave', 'CL'),
  ('LFCTyp', 1, 'Home town', 'HT'), ('LFCTyp', 2, 'Any place in India', 'AI'),
  ('WthFamily', 1, 'With family', 'Y'), ('WthFamily', 2, 'Without family', 'N'),
  ('Month', 1, 'January', '1'), ('Month', 2, 'February', '2'), ('Month', 3, 'March', '3'), ('Month', 4, 'April', '4'),
  ('Month', 5, 'May', '5'), ('Month', 6, 'June', '6'), ('Month', 7, 'July', '7'), ('Month', 8, 'August', '8'),
  ('Month', 9, 'September', '9'), ('Month', 10, 'October', '10'), ('Month', 11, 'November', '11'), ('Month', 12, 'December', '12'),
  ('SERVICE', 1, 'Legal services', 'LEG'), ('SERVICE', 2, 'Valuation services', 'VAL'), ('SERVICE', 3, 'Agency services', 'AGN'),
  ('STELIGIBLE', 1, 'Eligible', 'Y'), ('STELIGIBLE', 2, 'Not eligible', 'N'),
  ('STNATURE', 1, 'Individual', 'I'), ('STNATURE', 2, 'Company', 'C'),
  ('TDSSECTION', 1, '194A', '194A'), ('TDSSECTION', 2, '194C', '194C'), ('TDSSECTION', 3, '194J', '194J'),
  ('STActype', 1, 'Savings', 'SB'), ('STActype', 2, 'Current', 'CA'),
  ('STStateMst', 1, 'Kerala', 'KL'), ('STStateMst', 2, 'Tamil Nadu', 'TN'), ('STStateMst', 3, 'Karnataka', 'KA'),
  ('Typeofvec', 1, 'Two wheeler', '2W'), ('Typeofvec', 2, 'Car', 'CAR'), ('Typeofvec', 3, 'Goods vehicle', 'GDS'),
  ('UMNR', 1, 'Mandate registration', 'REG'), ('UMNR', 2, 'Mandate cancellation', 'CAN'),
  ('WheRep', 1, 'Reported', 'Y'), ('WheRep', 2, 'Not reported', 'N');
