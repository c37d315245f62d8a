-- maple.csm: saved cases (Quote) and saved defaults (DefaultQuote); TV holds the case as SOAP text.
-- Agent, Client and LastCase are not here: the programs link them from agentclient.csm at start.
CREATE TABLE Quote (AgentID INT, QuoteID INT PRIMARY KEY, ClientID INT, Description TEXT(255), TV MEMO, CDate TEXT(50), EDate TEXT(50));
CREATE TABLE DefaultQuote (AgentID INT, QuoteID INT PRIMARY KEY, ClientID INT, DescriptionE TEXT(255), DescriptionF TEXT(255), TV MEMO, CDate TEXT(50), EDate TEXT(50));
-- The Open Case list (Access saved query). It joins Quote to the linked tables Agent and Client, which
-- exist only once the link is made: SQLite checks a view's tables when it is queried, not when it is
-- created. A view of this file does not see tables of an attached file, so the OleDb stand-in makes it
-- again as a TEMP view after attaching the linked files.
CREATE VIEW qAgentClientQuote AS
  SELECT Agent.AgentID AS "Agent.AgentId", Client.AgentID AS "Client.AgentId", Agent.AgentCode, Agent.AgentFName,
    Agent.AgentLName, Client.ClientID AS ClientId, Client.FirstName, Client.LastName, Client.DateOfBirth,
    Quote.Description, Quote.QuoteID
  FROM (Agent INNER JOIN Client ON Agent.AgentID = Client.AgentID) INNER JOIN Quote ON Client.ClientID = Quote.ClientID;
