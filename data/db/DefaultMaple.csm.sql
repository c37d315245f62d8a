-- DefaultMaple.csm: the three defaults. n000 is the factory row (its description names the menu item),
-- n001 is the user's saved copy, written by Defaults > Save n.
CREATE TABLE DefaultQuote (AgentID INT, QuoteID INT PRIMARY KEY, ClientID INT, DescriptionE TEXT(255), DescriptionF TEXT(255), TV MEMO, CDate TEXT(50), EDate TEXT(50));
INSERT INTO DefaultQuote (AgentID, QuoteID, ClientID, DescriptionE, DescriptionF) VALUES
(0, 1000, 0, 'Default 1', 'Défaut 1'),
(0, 2000, 0, 'Default 2', 'Défaut 2'),
(0, 3000, 0, 'Default 3', 'Défaut 3');
