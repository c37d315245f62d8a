/*
 * Keeps a quote as a two-level list in ListArray, from form name to a list of control names and
 * values, and moves it to and from three stores: SOAP or binary files, XML files in a ClassPlus
 * layout, and OLE DB tables. For the database, GetTV SOAP-serializes the whole list into text for
 * the TV column, and LoadTV turns that text back into bytes, writes them to a temporary file and
 * deserializes it. Before inserting or updating a Quote or DefaultQuote row, the save methods look
 * up the agent id, and for Quote rows also find or create the client id, in a second database.
 * SOAP saves first rewrite each DateTime in the list as text, which changes ListArray itself.
 * Every load replaces or refills ListArray, so callers read that field after the load returns.
 */
using System;
using System.Collections;
using System.IO;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Soap;
using System.Runtime.Serialization.Formatters.Binary;
using System.Data;
using System.Data.OleDb;
using System.Threading;
using System.Xml.Serialization;

namespace MiteTix.Utilities 
{
	public class QuoteSave 
	{
		/// <summary>
		/// Set by GetQuote and GetDefaultQuote from the row's description column; the save methods
		/// take their description as a parameter and do not read this field.
		/// </summary>
		public string descritpion;
		/// <summary>
		/// Filled by the XML loaders from the file's Language element. SaveXMLFile does not read it
		/// and always writes "English".
		/// </summary>
		public string XMLLanguage;
		public string XMLVersion;
		/// <summary>
		/// The outer list is case-insensitive, so form names that differ only in case count as the
		/// same key. The inner lists built by the XML loaders use a plain SortedList, so their
		/// control names are case-sensitive.
		/// </summary>
		public SortedList ListArray = System.Collections.Specialized.CollectionsUtil.CreateCaseInsensitiveSortedList();

		public QuoteSave() 
		{
		}
		/// <summary>
		/// FileMode.Create truncates any existing file. Any exception, and not only
		/// SerializationException, still closes the stream through the finally blocks below.
		/// </summary>
		public void SaveToFile(string filename, SerializeFileType saveMode)
		{
			// Open a file and serialize the list into it.
			Stream stream = new FileStream(filename, FileMode.Create);
			if (saveMode == SerializeFileType.Soap)
			{
				SoapFormatter formatter = new SoapFormatter();
				// Rewrites DateTime values in ListArray itself before serializing, so after a SOAP
				// save the in-memory dates are strings. The binary branch skips this step and
				// keeps real DateTime values.
				DatesAsText(ListArray);
				try
				{
					formatter.Serialize(stream, ListArray);
				}
				catch(SerializationException e)
				{
					Console.WriteLine("Failed to serialize. Reason: " + e.Message);
					throw;
				}
				finally
				{
					stream.Close();
				}
			}
			else 
			{
				// Binary output keeps the original value types, including DateTime, which the SOAP
				// branch turns into text.
				BinaryFormatter formatter = new BinaryFormatter();
				try
				{
					formatter.Serialize(stream, ListArray);
				}
				catch(SerializationException e)
				{
					Console.WriteLine("Failed to serialize. Reason: " + e.Message);
					throw;
				}
				finally
				{
					stream.Close();
				}
			}

		}
		/// <summary>
		/// Pauses one second before opening the file. Both branches set QuoteFileBinder, so only
		/// the listed types can be rebuilt. ListArray is assigned only after a successful
		/// Deserialize, so a failed load leaves the previous list in place.
		/// </summary>
		public void LoadFile(string filename, SerializeFileType saveMode)
		{
		
			// Deserialize the object from the file and 
			// assign the reference to the local variable.
			Thread.Sleep(1000);
			Stream stream; 
			if (saveMode == SerializeFileType.Soap)
			{
				stream = new FileStream(filename, FileMode.Open);
				try
				{
					SoapFormatter formatter = new SoapFormatter();
					formatter.Binder = new QuoteFileBinder();
					ListArray = (SortedList) formatter.Deserialize(stream);
				}
				catch(SerializationException e)
				{
					Console.WriteLine("Failed to deserialize. Reason: " + e.Message);
					throw;
				}
				finally
				{
					stream.Close();
				}
			}
		
			else 
			{
				stream = new FileStream(filename, FileMode.Open);
				try
				{
					BinaryFormatter formatter = new BinaryFormatter();
					formatter.Binder = new QuoteFileBinder();
					ListArray = (SortedList) formatter.Deserialize(stream);}
					catch(SerializationException e)
				{
					Console.WriteLine("Failed to deserialize. Reason: " + e.Message);
					throw;
				}
				finally
				{
					stream.Close();
				}
			}
		}


		// Mono's SoapFormatter cannot read back a DateTime held in a list (an xsd:dateTime item of an
		// object array), so dates are written as sortable text; UDTSortedList reads either form.
		private static void DatesAsText(SortedList list)
		{
			// Walks by index so that SetByIndex can replace a value without changing the keys.
			// Nested SortedLists are handled by recursion, but DateTimes inside arrays or
			// DataTables are left as they are.
			for (int i = 0; i < list.Count; i++)
			{
				object v = list.GetByIndex(i);
				// The "s" pattern gives yyyy-MM-ddTHH:mm:ss, with no fraction of a second and no
				// time-zone offset.
				if (v is DateTime) list.SetByIndex(i, ((DateTime)v).ToString("s"));
				else if (v is SortedList) DatesAsText((SortedList)v);
			}
		}

		/// <summary>
		/// Checks each type named in the stream against AllowedTypes by exact full name. It then
		/// also requires the resolved type to come from the core library's assembly or from the
		/// assembly that holds DataTable.
		/// </summary>
		private sealed class QuoteFileBinder : SerializationBinder
		{
			private static readonly string[] AllowedTypes = new string[] {
				"System.Collections.SortedList", "System.Collections.CaseInsensitiveComparer",
				"System.Collections.Comparer", "System.Globalization.CompareInfo",
				"System.Globalization.CultureInfo", "System.Globalization.SortVersion",
				"System.String", "System.String[]", "System.Object[]", "System.Int32",
				"System.Double", "System.Boolean", "System.DateTime", "System.Decimal",
				"System.Version", "System.Data.DataTable" };

			public override Type BindToType(string assemblyName, string typeName)
			{
				// The match is on the bare type name. A generic type or any other name not in the
				// list fails here, before any assembly is loaded.
				if (Array.IndexOf(AllowedTypes, typeName) < 0)
					throw new SerializationException("Type not permitted in quote file: " + typeName);
				// Passing false makes GetType return null instead of throwing, so an unresolvable
				// name falls through to the same SerializationException as a name that is not
				// listed.
				Type t = Type.GetType(typeName + ", " + assemblyName, false);
				if (t == null || (t.Assembly != typeof(object).Assembly && t.Assembly != typeof(DataTable).Assembly))
					throw new SerializationException("Type not permitted in quote file: " + typeName);
				return t;
			}
		}

		/// <summary>
		/// Builds the TV column text. It SOAP-serializes ListArray into memory and maps each byte
		/// value 1 to 255 to the char with the same code, dropping zero bytes. For example, the
		/// bytes 0x3C 0x00 0x61 become "&lt;a". This call also turns the list's DateTimes into
		/// text.
		/// </summary>
		private string GetTV()  
		{
			
			// 10000 is only the starting capacity; the MemoryStream grows if the SOAP text is
			// longer.
			MemoryStream stream = new MemoryStream(10000);
			SoapFormatter formatter = new SoapFormatter();
			DatesAsText(ListArray);
			formatter.Serialize(stream, ListArray);

			//read from the stream
			byte[] cArr = stream.ToArray();
			
			string val = "";
			for (int i=0; i<cArr.Length; i++)
			{
				if (cArr[i] > 0)
				{
					val = val + Convert.ToChar(cArr[i]);
				}
			}
			return val;
		}

		/// <summary>
		/// Does the same byte-for-char conversion as LoadTV but deserializes from memory, and does
		/// not apply the m_compareInfo insertion or write a temporary file.
		/// </summary>
		private SortedList LoadTVx(string tempFolder, string s)  
		{
			byte[] cArr;
			string tmpFile = tempFolder + "\\tmp.txt";
			
			cArr = new byte[s.Length];
			
			MemoryStream stream = new MemoryStream();

			for (int i=0; i<s.Length; i++)
			{
				cArr[i] = Convert.ToByte(Convert.ToChar(s.Substring(i, 1)));
				stream.WriteByte(cArr[i]);
			}
			stream.Flush();
			stream.Position = 0;

			SoapFormatter formatter = new SoapFormatter();
			ListArray = (SortedList) formatter.Deserialize(stream);

			return ListArray;
		}
		/// <summary>
		/// If the text has no null m_compareInfo element anywhere, this inserts one just before the
		/// first "&lt;/a1:Comparer&gt;". It then looks for another such element after that first
		/// closing tag, and if there is none, inserts one before the second closing tag. Text that
		/// already contains the element is returned unchanged.
		/// </summary>
		private string DotNetComapareFix(string s) 
		{
			string nullCompareInfo, comparerEnd;
			nullCompareInfo = "<m_compareInfo xsi:null=\"1\"/>";
			comparerEnd = "</a1:Comparer>";

			int compareInfoPos, i2, comparerEndPos;
			compareInfoPos = s.IndexOf(nullCompareInfo);
			if (compareInfoPos==-1)
			{
				comparerEndPos = s.IndexOf(comparerEnd);
				// If there is no closing Comparer tag, IndexOf gives -1 and Insert throws
				// ArgumentOutOfRangeException, which LoadTV catches.
				s = s.Insert(comparerEndPos, nullCompareInfo);
				// The offset is the first closing tag's old position plus both lengths. That is
				// where the text just after the first closing tag now starts, since the inserted
				// element moved the tag right by its own length.
				compareInfoPos = s.IndexOf(nullCompareInfo, comparerEndPos+(nullCompareInfo.Length)+(comparerEnd.Length));
				if (compareInfoPos==-1)
				{
					// If there is no second closing tag, Insert throws here too. Because LoadTV
					// only assigns the return value, the first insertion is then discarded as
					// well.
					comparerEndPos = s.IndexOf(comparerEnd, comparerEndPos+(nullCompareInfo.Length)+(comparerEnd.Length));
					s = s.Insert(comparerEndPos, nullCompareInfo);
				}
			}

			return s;
		}

		/// <summary>
		/// Reverses GetTV. It converts each char back to one byte, writes the bytes to tmp.txt in
		/// tempFolder, then SOAP-deserializes that file into ListArray and also returns it. The
		/// file name is fixed, so each call overwrites the same file.
		/// </summary>
		private SortedList LoadTV(string tempFolder, string s)  
		{
			try 
			{
				// On any failure of the insertion step, s keeps its original text and loading goes
				// on.
				s = DotNetComapareFix(s);
			}
			catch 
			{
			}
			byte[] cArr;
			string tmpFile = tempFolder + "\\tmp.txt";
			//convert the string to a byte array
			cArr = new byte[s.Length];

			FileStream stream = new FileStream(tmpFile, FileMode.Create);

			
			for (int i=0; i<s.Length; i++)
			{
				// Convert.ToByte throws OverflowException for any char above 255, so only text
				// produced by the GetTV byte mapping loads cleanly.
				cArr[i] = Convert.ToByte(Convert.ToChar(s.Substring(i, 1)));
				stream.WriteByte(cArr[i]);
			}
			//close the stream
			stream.Close();

			Stream stream2 = new FileStream(tmpFile, FileMode.Open);
			try
			{
				SoapFormatter formatter = new SoapFormatter();
				ListArray = (SortedList) formatter.Deserialize(stream2);
			}
			catch(SerializationException e)
			{
				Console.WriteLine("Failed to deserialize. Reason: " + e.Message);
				throw;
			}
			finally
			{
				stream2.Close();
			}

			return ListArray;
		}


		/// <summary>
		/// Inserts a DefaultQuote row at the given quoteID. ClientID is always 0, and both
		/// DescriptionE and DescriptionF get the same text.
		/// </summary>
		public void AddNewDefaultQuote(string agentClientConnectionString, string quoteConnectionString, int quoteID, string descritpion, string ClFName, string ClLName, int DOB)
		{
			OleDbConnection cnQuote = new OleDbConnection(quoteConnectionString);
			cnQuote.Open();
			
			// The whole table is filled only to give the DataTable its schema for NewRow and to
			// let the command builder derive an INSERT from this SELECT.
			OleDbCommand cmQuote = new OleDbCommand("select * from DefaultQuote", cnQuote);
			OleDbDataAdapter daQuote = new OleDbDataAdapter(cmQuote);
			DataTable dtQuote = new DataTable();
			daQuote.Fill(dtQuote);

			DataRow drQuote = dtQuote.NewRow();
			
			int agentID = GetAgentID(agentClientConnectionString);
			int clientID=0;
			
			drQuote["AgentID"] = agentID;
			drQuote["QuoteID"] = quoteID;
			drQuote["ClientID"] = clientID;
			drQuote["DescriptionE"] = descritpion;
			drQuote["DescriptionF"] = descritpion;
			// GetTV also rewrites DateTimes in ListArray as text before the row is written.
			drQuote["TV"] = GetTV();
			// Dates are stored as long date strings in the current culture, not as date values.
			drQuote["CDate"] = DateTime.Now.ToLongDateString();
			drQuote["EDate"] = DateTime.Now.ToLongDateString();

			// Update sends only rows whose state is Added, so the rows filled from the table are
			// not written back.
			dtQuote.Rows.Add(drQuote);

			//Auto Generate the VALUES for the insert and delete commands
			OleDbCommandBuilder cb = new OleDbCommandBuilder(daQuote);
			//Commit changes to the DB.
			daQuote.Update(dtQuote);
			//Close the DB conncetion.
			cnQuote.Close();
		}

		/// <summary>
		/// Inserts a Quote row. Unlike the default-quote inserts, it resolves a real client id,
		/// which can add a new Client row in the agent/client database as a side effect.
		/// </summary>
		public void AddNewQuote(string agentClientConnectionString, string quoteConnectionString, int quoteID, string descritpion, string ClFName, string ClLName, int DOB)
		{
			OleDbConnection cnQuote = new OleDbConnection(quoteConnectionString);
			cnQuote.Open();
			
			OleDbCommand cmQuote = new OleDbCommand("select * from Quote", cnQuote);
			OleDbDataAdapter daQuote = new OleDbDataAdapter(cmQuote);
			DataTable dtQuote = new DataTable();
			daQuote.Fill(dtQuote);

			DataRow drQuote = dtQuote.NewRow();
			
			int agentID = GetAgentID(agentClientConnectionString);
			int clientID = GetClientID(agentClientConnectionString, ClFName, ClLName, DOB, agentID);
			
			drQuote["AgentID"] = agentID;
			drQuote["QuoteID"] = quoteID;
			drQuote["ClientID"] = clientID;
			drQuote["Description"] = descritpion;
			drQuote["TV"] = GetTV();
			drQuote["CDate"] = DateTime.Now.ToLongDateString();
			drQuote["EDate"] = DateTime.Now.ToLongDateString();

			dtQuote.Rows.Add(drQuote);

			//Auto Generate the VALUES for the insert and delete commands
			OleDbCommandBuilder cb = new OleDbCommandBuilder(daQuote);
			//Commit changes to the DB.
			daQuote.Update(dtQuote);
			//Close the DB conncetion.
			cnQuote.Close();
		}

		/// <summary>
		/// Updates the one DefaultQuote row with this quoteID. Rows[0] throws if no row matches.
		/// CDate is left as it was.
		/// </summary>
		public void UpdateDefaultQuote(string agentClientConnectionString, string quoteConnectionString, int quoteID, string descritpion, string ClFName, string ClLName, int DOB)
		{
			OleDbConnection cnQuote = new OleDbConnection(quoteConnectionString);
			cnQuote.Open();
			
			DataTable dtQuote = new DataTable();
			string query = "select * from DefaultQuote where quoteId=" + quoteID.ToString();
			OleDbCommand cmQuote = new OleDbCommand(query, cnQuote);
			OleDbDataAdapter daQuote = new OleDbDataAdapter(cmQuote);
			daQuote.Fill(dtQuote);
			DataRow drQuote = dtQuote.Rows[0];

			int agentID = GetAgentID(agentClientConnectionString);
			int clientID = 0;

			drQuote["AgentID"] = agentID;
			drQuote["ClientID"] = clientID;
			// Passing the text "a" keeps both stored descriptions as they are.
			if (descritpion!="a") 
			{
				drQuote["DescriptionE"] = descritpion;
				drQuote["DescriptionF"] = descritpion;
			}
			drQuote["TV"] = GetTV();
			drQuote["EDate"] = DateTime.Now.ToLongDateString();

			//Auto Generate the VALUES for the insert and delete commands
			OleDbCommandBuilder cb = new OleDbCommandBuilder(daQuote);
			//Commit changes to the DB.
			daQuote.Update(dtQuote);
			//Close the DB conncetion.
			cnQuote.Close();
		}

		/// <summary>
		/// Same as UpdateDefaultQuote but for the Quote table. It resolves the client from the name
		/// and DOB, and always overwrites Description.
		/// </summary>
		public void UpdateQuote(string agentClientConnectionString, string quoteConnectionString, int quoteID, string descritpion, string ClFName, string ClLName, int DOB)
		{
			OleDbConnection cnQuote = new OleDbConnection(quoteConnectionString);
			cnQuote.Open();
			
			DataTable dtQuote = new DataTable();
			string query = "select * from Quote where quoteId=" + quoteID.ToString();
			OleDbCommand cmQuote = new OleDbCommand(query, cnQuote);
			OleDbDataAdapter daQuote = new OleDbDataAdapter(cmQuote);
			daQuote.Fill(dtQuote);
			DataRow drQuote = dtQuote.Rows[0];

			int agentID = GetAgentID(agentClientConnectionString);
			int clientID = GetClientID(agentClientConnectionString, ClFName, ClLName, DOB, agentID);

			drQuote["AgentID"] = agentID;
			drQuote["ClientID"] = clientID;
			drQuote["Description"] = descritpion;
			drQuote["TV"] = GetTV();
			drQuote["EDate"] = DateTime.Now.ToLongDateString();

			//Auto Generate the VALUES for the insert and delete commands
			OleDbCommandBuilder cb = new OleDbCommandBuilder(daQuote);
			//Commit changes to the DB.
			daQuote.Update(dtQuote);
			//Close the DB conncetion.
			cnQuote.Close();
		}

		/// <summary>
		/// Inserts at quoteID + 1 only when quoteID is nonzero, so 5 gives a row with QuoteID 6.
		/// The ref value is not changed.
		/// </summary>
		public void SaveDefaultfirstToDB(string agentClientConnectionString, string quoteConnectionString, ref int quoteID, string description, string ClFName, string ClLName, int DOB)
		{
			if (quoteID!=0) AddfirstDefaultQuote(agentClientConnectionString, quoteConnectionString, quoteID, description, ClFName, ClLName, DOB);
		}
		public void AddfirstDefaultQuote(string agentClientConnectionString, string quoteConnectionString, int quoteID, string descritpion, string ClFName, string ClLName, int DOB)
		{
			OleDbConnection cnQuote = new OleDbConnection(quoteConnectionString);
			cnQuote.Open();
			
			OleDbCommand cmQuote = new OleDbCommand("select * from DefaultQuote", cnQuote);
			OleDbDataAdapter daQuote = new OleDbDataAdapter(cmQuote);
			DataTable dtQuote = new DataTable();
			daQuote.Fill(dtQuote);

			DataRow drQuote = dtQuote.NewRow();
			
			int agentID = GetAgentID(agentClientConnectionString);
			int clientID=0;
			
			drQuote["AgentID"] = agentID;
			drQuote["QuoteID"] = quoteID+1;
			drQuote["ClientID"] = clientID;
			drQuote["DescriptionE"] = descritpion;
			drQuote["DescriptionF"] = descritpion;
			drQuote["TV"] = GetTV();
			drQuote["CDate"] = DateTime.Now.ToLongDateString();
			drQuote["EDate"] = DateTime.Now.ToLongDateString();

			dtQuote.Rows.Add(drQuote);

			//Auto Generate the VALUES for the insert and delete commands
			OleDbCommandBuilder cb = new OleDbCommandBuilder(daQuote);
			//Commit changes to the DB.
			daQuote.Update(dtQuote);
			//Close the DB conncetion.
			cnQuote.Close();
		}
		/// <summary>
		/// Inserts at quoteID itself when it is nonzero; zero skips the insert silently.
		/// </summary>
		public void SaveDefaultToDB(string agentClientConnectionString, string quoteConnectionString, ref int quoteID, string description, string ClFName, string ClLName, int DOB)
		{
			if (quoteID!=0) AddNewDefaultQuote(agentClientConnectionString, quoteConnectionString, quoteID, description, ClFName, ClLName, DOB);
		}
		/// <summary>
		/// Ignores the incoming quoteID. It takes the highest Quote.QuoteID plus one and writes
		/// that back through the ref parameter, so the caller learns the new id.
		/// </summary>
		public void SaveToDB(string agentClientConnectionString, string quoteConnectionString, ref int quoteID, string description, string ClFName, string ClLName, int DOB)
		{
			quoteID = GetQuoteID(quoteConnectionString, quoteID);
			AddNewQuote(agentClientConnectionString, quoteConnectionString, quoteID, description, ClFName, ClLName, DOB);
		}

		/// <summary>
		/// Returns the integer in LastCase.myValue for the row whose myKey is 'AgentID', or 0 when
		/// there is no such row. Convert.ToInt32 throws FormatException if the stored value is not
		/// numeric.
		/// </summary>
		private int GetAgentID(string agentClientConnectionString)
		{
			int iAgentID=0;
			
			OleDbConnection oCn = new OleDbConnection(agentClientConnectionString);
			//Create the command object
			OleDbCommand cmd = new OleDbCommand("", oCn);
			
			//Open the database
			oCn.Open();

			//Set the type of command on the server
			cmd.CommandType = CommandType.Text;

			OleDbDataReader sqlReader;

			string cmdText = " SELECT TOP 1 myKey, myValue";
			cmdText = cmdText + " FROM LastCase";
			cmdText = cmdText + " WHERE myKey='AgentID'";
			
			cmdText = cmdText + " ORDER BY myKey DESC";


			// SafeSQL only doubles double-quote characters. This text has none, so it is sent
			// unchanged.
			cmd.CommandText = SafeSQL(cmdText);

			sqlReader = cmd.ExecuteReader();
			if (sqlReader.HasRows == true) 
			{
				sqlReader.Read();
				iAgentID = Convert.ToInt32(sqlReader["myValue"].ToString());
			}
			
			sqlReader.Close();
			sqlReader = null;
			
			//Release the command object resources
			cmd.Dispose();
			cmd= null;
			
			//Release DB connection resources
			oCn.Dispose();
			oCn = null;

			return iAgentID;
		}

		/// <summary>
		/// Returns the lowest ClientId with matching first name, last name and DOB. If none
		/// matches, it takes the highest ClientId plus one (1 on an empty table), inserts that
		/// client through AddNewClient and returns the new id. For example, with no match and a
		/// highest id of 41, it returns 42.
		/// </summary>
		private int GetClientID(string agentClientConnectionString, string ClFName, string ClLName, int DOB, int agentID)
		{
			int clientID=0;
			
			OleDbConnection oCn = new OleDbConnection(agentClientConnectionString);
			//Open the database
			oCn.Open();
			//Create the command object
			OleDbCommand cmd = new OleDbCommand("", oCn);
			//Set the type of command on the server
			cmd.CommandType = CommandType.Text;
			OleDbDataReader sqlReader;
			
			string cmdText = " SELECT TOP 1 ClientId, FirstName, LastName, DateOfBirth ";
			cmdText = cmdText + " FROM Client";
			// OLE DB binds ? placeholders by position, not by name, so the two AddWithValue calls
			// must stay in FirstName, LastName order.
			cmdText = cmdText + " WHERE FirstName=? ";
			cmdText = cmdText + " AND LastName=? ";
			cmdText = cmdText + " AND DateOfBirth=" + DOB.ToString();
			cmdText = cmdText + " Order by ClientID";
			cmd.CommandText = cmdText;
			// A null name is sent as an empty string, so it matches only clients whose stored name
			// is empty.
			cmd.Parameters.AddWithValue("@FirstName", (object)ClFName ?? string.Empty);
			cmd.Parameters.AddWithValue("@LastName", (object)ClLName ?? string.Empty);

			sqlReader = cmd.ExecuteReader();
			if (sqlReader.HasRows == true) 
			{
				sqlReader.Read();
				clientID = Convert.ToInt32(sqlReader["ClientId"].ToString());
				sqlReader.Close();
			}
			else
			{
				sqlReader.Close();
				// The parameters are cleared because the fallback query has no placeholders.
				cmd.Parameters.Clear();
				cmdText = " SELECT TOP 1 * FROM Client Order by ClientID desc";
				cmd.CommandText = cmdText;
				sqlReader = cmd.ExecuteReader();
				if (sqlReader.HasRows == true) 
				{
					sqlReader.Read();
					clientID = Convert.ToInt32(sqlReader["ClientId"].ToString());
				}
				clientID = clientID + 1;

				// This opens its own connection, so the insert runs while this reader and
				// connection are still open.
				AddNewClient(agentClientConnectionString, clientID, ClFName, ClLName, DOB, agentID);
				sqlReader.Close();
			}
			//Release the command object resources
			sqlReader = null;
			cmd.Dispose();
			cmd= null;
			//Release DB connection resources
			oCn.Close();
			oCn.Dispose();
			oCn = null;
			//return value
			return clientID;
		}

		/// <summary>
		/// Inserts one Client row with the given id. It relies on the caller to pick an id not yet
		/// used.
		/// </summary>
		public void AddNewClient(string agentClientConnectionString, int clientID, string ClFName, string ClLName, int DOB, int agentID)
		{
			OleDbConnection cnQuote = new OleDbConnection(agentClientConnectionString);
			cnQuote.Open();

			DataTable dtQuote = new DataTable();
			OleDbCommand cmQuote = new OleDbCommand("select * from Client", cnQuote);
			OleDbDataAdapter daQuote = new OleDbDataAdapter(cmQuote);
			daQuote.Fill(dtQuote);

			DataRow drQuote = dtQuote.NewRow();
			
			drQuote["ClientID"] = clientID;
			drQuote["FirstName"] = ClFName;
			drQuote["LastName"] = ClLName;
			drQuote["DateOfBirth"] = DOB;
			drQuote["AgentID"] = agentID;

			dtQuote.Rows.Add(drQuote);

			OleDbCommandBuilder cb = new OleDbCommandBuilder(daQuote);
			daQuote.Update(dtQuote);
			cnQuote.Close();
		}

		/// <summary>
		/// Returns the highest Quote.QuoteID plus one, or 1 when the table is empty; for example, a
		/// highest id of 17 gives 18. The quoteID argument is not read.
		/// </summary>
		private int GetQuoteID(string quoteConnectionString, int quoteID)
		{
			string cmdText;
			int iQuoteID=0;
			
			OleDbConnection oCn = new OleDbConnection(quoteConnectionString);
			//Open the database
			oCn.Open();
			//Create the command object
			OleDbCommand cmd = new OleDbCommand("", oCn);
			//Set the type of command on the server
			cmd.CommandType = CommandType.Text;
			
			cmdText = " SELECT TOP 1 QuoteID FROM Quote Order by QuoteID desc";
			cmd.CommandText = cmdText;
			OleDbDataReader sqlReader;
			sqlReader = cmd.ExecuteReader();
			if (sqlReader.HasRows == true) 
			{
				sqlReader.Read();
				iQuoteID = Convert.ToInt32(sqlReader["QuoteID"].ToString());
			}
			iQuoteID = iQuoteID + 1;

			//Release the command object resources
			sqlReader = null;
			cmd.Dispose();
			cmd= null;
			oCn.Close();
			//Release DB connection resources
			oCn.Dispose();
			oCn = null;
			//return value
			return iQuoteID;
		}

		/// <summary>
		/// Returns S with each " doubled, so a"b becomes a""b. Single quotes are left as they are.
		/// </summary>
		private string SafeSQL(string S)
		{
			string val = "";
			//check for false values
			val = S;
			val = S.Replace("\"","\"\"");
			return val;
		}

		/// <summary>
		/// Ids of zero or less are ignored, and ListArray and descritpion keep their current
		/// values.
		/// </summary>
		public void LoadFromDB(string tempFolder, string quoteConnectionString, int quoteID)
		{
			if (quoteID>0)
			{
				GetQuote(tempFolder, quoteConnectionString, quoteID);
			}
		}
		/// <summary>
		/// Loads one Quote row into descritpion and ListArray. Rows[0] throws
		/// IndexOutOfRangeException when no row has this id.
		/// </summary>
		public void GetQuote(string tempFolder, string quoteConnectionString, int quoteID)
		{
			OleDbConnection cnQuote = new OleDbConnection(quoteConnectionString);
			cnQuote.Open();

			string query;
			query = "select * from Quote WHERE QUOTEID = " + quoteID.ToString();  
			OleDbCommand cmQuote = new OleDbCommand(query, cnQuote);
			OleDbDataAdapter daQuote = new OleDbDataAdapter(cmQuote);
			DataTable dtQuote = new DataTable(); 
			daQuote.Fill(dtQuote);


			DataRow drQuote = dtQuote.Rows[0];
			descritpion = drQuote["Description"].ToString();
			// LoadTV already sets ListArray; this assignment stores the same list again.
			ListArray = LoadTV(tempFolder, drQuote["TV"].ToString()); 
			cnQuote.Close();

		}
		public void LoadDefaultsFromDB(string tempFolder, string quoteConnectionString, int quoteID)
		{
			if (quoteID>0)
			{
				GetDefaultQuote(tempFolder, quoteConnectionString, quoteID);
			}
		}
		public void GetDefaultQuote(string tempFolder, string quoteConnectionString, int quoteID)
		{
			OleDbConnection cnQuote = new OleDbConnection(quoteConnectionString);
			cnQuote.Open();

			string query;
			query = "select * from DefaultQuote WHERE QUOTEID = " + quoteID.ToString();  
			OleDbCommand cmQuote = new OleDbCommand(query, cnQuote);
			OleDbDataAdapter daQuote = new OleDbDataAdapter(cmQuote);
			DataTable dtQuote = new DataTable(); 
			daQuote.Fill(dtQuote);


			DataRow drQuote = dtQuote.Rows[0];
			// Only DescriptionE is read; DescriptionF is not loaded.
			descritpion = drQuote["DescriptionE"].ToString();
			ListArray = LoadTV(tempFolder, drQuote["TV"].ToString()); 
			cnQuote.Close();

		}

		public void DeleteDefaultQuote(string quoteConnectiongString, int quoteID)
		{

			OleDbConnection cnQuote = new OleDbConnection(quoteConnectiongString);
			cnQuote.Open();

			string query;
			// Removes every DefaultQuote row with this id. If none exists, the command affects
			// zero rows and does not throw.
			query = "delete * from DefaultQuote WHERE QUOTEID = " + quoteID.ToString();  
			OleDbCommand cmQuote = new OleDbCommand(query, cnQuote);
			
			cmQuote.ExecuteNonQuery();
			cnQuote.Close();

		}



		/// <summary>
		/// Writes ListArray as ClassPlus XML: one Form per key and one Control per inner entry,
		/// holding its key and its value's ToString text. Every value of ListArray must be a
		/// SortedList or the cast throws. Type is left null, and the Version and Language written
		/// are always "1.0" and "English", not the XMLVersion and XMLLanguage fields.
		/// </summary>
		public void SaveXMLFile(string fileName)
		{
			ClassPlusXML classPlus = new ClassPlusXML();
			XmlSerializer xSerializer = new XmlSerializer(classPlus.GetType());

			FileStream fileStream = new FileStream(fileName, FileMode.Create);

			MyForm[] myArrayForm = new MyForm[ListArray.Count];
			MyForm myFormObject; 
			MyControl[] myArrayControl;
			MyControl myControlObject;
			for (int i=0; i<ListArray.Count; i++)
			{
				myFormObject = new MyForm();
				myFormObject.Name = ListArray.GetKey(i).ToString();

				SortedList FormListArray = System.Collections.Specialized.CollectionsUtil.CreateCaseInsensitiveSortedList();
				FormListArray = (SortedList)ListArray.GetByIndex(i);
				myArrayControl = new MyControl[FormListArray.Count];
				for (int j=0; j<FormListArray.Count; j++)
				{
					myControlObject = new MyControl();
					myControlObject.Name = FormListArray.GetKey(j).ToString();
					// Values are flattened to text, so a DateTime or DataTable comes back as a
					// string when the file is read by LoadXMLFile.
					myControlObject.Value = FormListArray.GetByIndex(j).ToString();
					myArrayControl[j] = myControlObject;
				}
				myFormObject.Controls = myArrayControl;
				myArrayForm[i] = myFormObject;
			}
			classPlus= new ClassPlusXML("1.0", "English", myArrayForm);
			xSerializer.Serialize ( fileStream, classPlus);
			
			fileStream.Close();
		}
		public void SaveAdvisorXMLFile(string fileName)
		{
		}

		/// <summary>
		/// Replaces ListArray with the file's forms and controls, all values as strings, and
		/// ignores each control's Type. Duplicate form names, or duplicate control names within one
		/// form, make Add throw. A missing Forms or Controls element leaves the array null, and
		/// Length then throws.
		/// </summary>
		public void LoadXMLFile(string fileName)
		{
			ClassPlusXML classPlus = new ClassPlusXML();
			XmlSerializer xSerializer = new XmlSerializer(classPlus.GetType());
			SortedList FormListArray = System.Collections.Specialized.CollectionsUtil.CreateCaseInsensitiveSortedList();
			FileStream fileStream = new FileStream(fileName, FileMode.Open);

			classPlus = (ClassPlusXML) xSerializer.Deserialize ( fileStream);
			XMLLanguage = classPlus.Language;
			XMLVersion = classPlus.Version;
			// Clear runs only after the XML has been read, but a throw inside the loop leaves
			// ListArray partly filled.
			ListArray.Clear();

			MyForm myFormObject; 
			MyForm[] myArrayOfForm = classPlus.Forms;
			MyControl myControlObject;
			for (int i=0; i<myArrayOfForm.Length; i++)
			{
				myFormObject = myArrayOfForm[i];

				FormListArray = new SortedList(); 
				MyControl[] myArrayOfControl = myFormObject.Controls;
				for (int j=0; j < myArrayOfControl.Length; j++)
				{
					myControlObject = myArrayOfControl[j];
					FormListArray.Add (myControlObject.Name, myControlObject.Value);
				}
				ListArray.Add(myFormObject.Name, FormListArray);
			}
			fileStream.Close();
		}


		/// <summary>
		/// Works like LoadXMLFile, except that controls with Type "ArrayContainer" become a
		/// two-column Year/Value DataTable instead of a string.
		/// </summary>
		public void LoadXMLFileWithAdHocArray(string fileName)
		{
			ClassPlusXML classPlus = new ClassPlusXML();
			XmlSerializer xSerializer = new XmlSerializer(classPlus.GetType());
			SortedList FormListArray = System.Collections.Specialized.CollectionsUtil.CreateCaseInsensitiveSortedList();
			FileStream fileStream = new FileStream(fileName, FileMode.Open);

			classPlus = (ClassPlusXML) xSerializer.Deserialize ( fileStream);
			XMLLanguage = classPlus.Language;
			XMLVersion = classPlus.Version;
			ListArray.Clear();

			MyForm myFormObject; 
			MyForm[] myArrayOfForm = classPlus.Forms;
			MyControl myControlObject;
			for (int i=0; i<myArrayOfForm.Length; i++)
			{
				myFormObject = myArrayOfForm[i];

				FormListArray = new SortedList(); 
				MyControl[] myArrayOfControl = myFormObject.Controls;
				for (int j=0; j < myArrayOfControl.Length; j++)
				{
					myControlObject = myArrayOfControl[j];
					if (myControlObject.Type == "ArrayContainer") 
					{
						try 
						{
							DataTable dt = new DataTable();
							// The columns get no DataType, so they default to string, and the
							// converted numbers are stored as text. The conversions still reject
							// malformed pairs.
							dt.Columns.Add("Year");
							dt.Columns.Add("Value");
							string[] sx;
							sx = myControlObject.Value.Split('|');

							foreach (string s in sx)
							{
								object[] d = new object[2];
								d[0] = Convert.ToInt32(s.Substring(0,s.IndexOf(',')));
								d[1] = Convert.ToDouble(s.Substring(s.IndexOf(',')+1));
								dt.Rows.Add(d);
							}
							FormListArray.Add (myControlObject.Name, dt);
						}
						catch (Exception)
						{
						}
					}
					else 
					{
						FormListArray.Add (myControlObject.Name, myControlObject.Value);
					}
				}
				ListArray.Add(myFormObject.Name, FormListArray);
			}
			fileStream.Close();
		}
	}

	/// <summary>
	/// Root of the XML layout: Version and Language elements, then a Forms element holding Form
	/// items, each with a name attribute and a Controls list of Control items.
	/// </summary>
	[XmlRoot("ClassPlus")] 
	public class ClassPlusXML
	{
		public string Version;
		public string Language;
		[XmlArrayItem ("Form")]
		public MyForm[] Forms;
		/// <summary>
		/// XmlSerializer needs this parameterless constructor to create the object when it reads a
		/// file.
		/// </summary>
		public ClassPlusXML(){}
		public ClassPlusXML(string version, string language, MyForm[] forms)
		{
			Version = version;
			Language = language;
			Forms = forms;
		}
	}
	public class MyForm
	{
		[XmlAttribute ("name")]
		public string Name;
		[XmlArrayItem ("Control")] 
		public MyControl[] Controls;
		public MyForm(){}
		public MyForm (string name, MyControl[] controls)
		{
			Name = name;
			Controls = controls;
		}
	}
	/// <summary>
	/// One named value. Type is read only by LoadXMLFileWithAdHocArray, where "ArrayContainer"
	/// marks Value as |-separated year,number pairs.
	/// </summary>
	public class MyControl
	{
		public string Name;
		public string Type;
		public string Value;
		public MyControl(){}
		public MyControl (string name, string type, string value)
		{
			Name = name;
			Type = type;
			Value = value;
		}
	}
}
