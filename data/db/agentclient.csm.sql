-- agentclient.csm: advisors, their clients, the last advisor used and advisor preferences.
-- Read from PermFolder; the programs link Agent, Client and LastCase into maple.csm at start (SaveToDB ON).
CREATE TABLE Agent (AgentID INT PRIMARY KEY, AgentCode TEXT(20), AgentFName TEXT(50), AgentLName TEXT(50), AgentMI TEXT(5),
  Qualification TEXT(50), Title TEXT(50), BusinessPhone TEXT(20), Extension TEXT(10), Email TEXT(100), Fax TEXT(20),
  CellNo TEXT(20), HomeNo TEXT(20), AgencyName TEXT(100), Address1 TEXT(100), Address2 TEXT(100), Address3 TEXT(100),
  City TEXT(50), Province TEXT(10), PostalCode TEXT(10));
-- DateOfBirth is yyyymmdd; Source is the column UpdateACForSource makes sure of
CREATE TABLE Client (ClientID INT PRIMARY KEY, FirstName TEXT(50), LastName TEXT(50), DateOfBirth INT, AgentID INT, Source TEXT(50));
CREATE TABLE LastCase (MyKey TEXT(50) PRIMARY KEY, MyValue TEXT(50));
-- GoToPDF (YES/NO) is written by the preferences form (010) and read by the programs; the form's
-- command builder updates the row by its key, AgentID
CREATE TABLE AgentPreferences (AgentID INT PRIMARY KEY, sTag TEXT(50), bValue TEXT(10), GoToPDF TEXT(10));

INSERT INTO Agent VALUES (1, '10234', 'Claire', 'Tremblay', 'M', 'CFP', 'Financial Advisor', '6135550142', '21',
  'claire.tremblay@example.ca', '6135550199', '', '', 'Rideau Financial Services', '240 Sparks Street', 'Suite 600', '',
  'Ottawa', 'ci_ON', 'K1P 5B5');
INSERT INTO LastCase VALUES ('AgentID', '1');
INSERT INTO AgentPreferences VALUES (1, 'GoToPDF', 'False', 'NO');
