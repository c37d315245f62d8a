-- The report file (config RBName), copied from StartupPath\Reports to TempFolder at start. ReportBridgeII
-- empties and refills it for each report; the report engine reads it.
CREATE TABLE Agent (AgentID INT, AgentFName TEXT(50), AgentLName TEXT(50), AgentMI TEXT(5), Qualification TEXT(50),
  Title TEXT(50), BusinessPhone TEXT(20), Extension TEXT(10), Email TEXT(100), Fax TEXT(20), CellNo TEXT(20), HomeNo TEXT(20),
  AgencyName TEXT(100), Address1 TEXT(100), Address2 TEXT(100), Address3 TEXT(100), City TEXT(50), Province TEXT(50), PostalCode TEXT(10));
CREATE TABLE Policy (QuoteID INT, Province TEXT(50), SolveTypeScenario1 INT, SolveTypeScenario2 INT, SolveTypeScenario3 INT,
  PolicyIssueDate TEXT(20), PolicyAnniversaryDate TEXT(20), DepositStartDate TEXT(20), PayoutStartDate TEXT(20),
  AgentId INT, CaseName TEXT(100), GUIVersion TEXT(50));
CREATE TABLE Client (QuoteID INT, ClientId INT, FirstName TEXT(50), LastName TEXT(50), Age INT, DateOfBirth TEXT(20));
CREATE TABLE Client_Product (QuoteID INT, ProductID INT, ClientId INT, Age INT, DateOfBirth INT);
CREATE TABLE Product (QuoteID INT, ProductID INT, ProductName TEXT(50), Face DOUBLE, ProdStbl1 TEXT(10), Duration INT,
  DBIncreaseRate DOUBLE, IssueDate DOUBLE, reserved16 DOUBLE, reserved17 DOUBLE, CoverageNo TEXT(10), JointType INT);
CREATE TABLE ProductType (ProductTypeID INT PRIMARY KEY, Description TEXT(50), CSRPATH TEXT(255));
CREATE TABLE PolicyLookup (QuoteID INT, AddPrem DOUBLE, DurYear INT, Tax DOUBLE);
CREATE TABLE fund (QuoteID INT, FundID INT, FundName TEXT(100), Allocation DOUBLE);
CREATE TABLE fundInterestRateLookup (QuoteID INT, FundID INT, DurYear INT, Rate DOUBLE);
CREATE TABLE owner (QuoteID INT, OwnerID INT, FirstName TEXT(50), LastName TEXT(50));
CREATE TABLE Misc ("Key" TEXT(50) PRIMARY KEY, "Value" TEXT(255));
-- report pages that can be hidden (Protected); only the COOP report file switches them
CREATE TABLE view_kit (CSR_ID TEXT(50) PRIMARY KEY, Description TEXT(100), Protected BIT);

INSERT INTO ProductType VALUES (1, 'Investment Illustration', '');
INSERT INTO Misc VALUES ('ReptLan', 'English');
INSERT INTO view_kit VALUES ('Inv_Withdrawals', 'Withdrawals', 0), ('Inv_Withdrawals_IA', 'Withdrawals (income amount)', 0);
