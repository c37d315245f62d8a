using System;
using System.IO;
using System.Data;
using System.Data.OleDb;
using DalviVan;

namespace MiteTix.Charts
{
	/// <summary>
	/// Opens its own database connection on each graph call, whereas ChartBridge holds one
	/// connection for its whole life.
	/// </summary>
	public class ChartBridgeII
	{
		const int KEY_LENGTH					= 5;
		const int MAX_IMG_FILE_NAME_LENGTH		= 512;
		const int MAX_NUM_OF_GRAPH_ITEMS		= 20;
		const int NUM_OF_POINTS					= 15;

		// data member
		double[,,]	Arr3;
		bool		bUse3DArr;

		char[]				AbsolutePath;
		string				AbsolutePathStr;

		int[,]				Arr2RowSelections;
		int					iRowSelectionIndex;

		double[,]			Arr2Calc;
		string[]			ArrAxisXLabel;

		struct SGraphItem
		{
			public int 		iTable;
			public int 		iCol;
			public string	strLegend;
		} 

		SGraphItem[] GraphItems = new SGraphItem[MAX_NUM_OF_GRAPH_ITEMS];

		public ChartBridgeII(string strAbsolutePath,		string strConceptDB, 
							double[,] dArr2Calc,			int xAxisIndex)
		{
			AbsolutePath	= strAbsolutePath.ToCharArray();
			AbsolutePathStr = strAbsolutePath;
			
			bUse3DArr 		= false;
			
			Arr2Calc		= dArr2Calc;
			
			// Row selections are read from column 1 of the array handed to SetRowSelections; it
			// must be set before any graph is generated.
			iRowSelectionIndex = 1; 
			
			// initialize axis-x label
			ArrAxisXLabel = new string[Arr2Calc.GetUpperBound(0) + 1];
			// Label i is taken from calculated row i+1, so label 0 belongs to row 1. The last slot
			// stays null.
			for (int i=0; i < Arr2Calc.GetUpperBound(0); i++)
			{
				ArrAxisXLabel[i] = Arr2Calc[i+1, xAxisIndex].ToString();
			}
		}// end of ChartBridgeII()
		
		//-------------------------------------------------------------
		
		public int GenerateGraph3(ref string 			strNetFileName, 
								  string				strDBPath)
		{
			// OleDB connecting pharater
			string connectString =	  "Provider=Microsoft.Jet.OLEDB.4.0;"
									+ "Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
									+ "Data Source=" + strDBPath;
			
			OleDbConnection dbConnectionConcept = new OleDbConnection(connectString);
			dbConnectionConcept.Open();
			
			// initialize
			bool			bFoundCSC 			= false;
			
			// These defaults stay in effect when the query returns no rows, but then nothing is
			// drawn and 0 is returned.
			string			strCSCFilename   	= "UL.CSC";

			int				iGraphItemsArrayIndex = 0;

			int				iHeight				= 800,
							iWidth				= 1200;
							
			int				iResult				= 0;

			// get qurey string
			string dbQueryString  =      "Select CSC,Height,Width,[Table],[Col],Legend "; 
			dbQueryString			+=		" from GraphProperties GP inner join GraphItems GI";
			dbQueryString			+=		" on GP.GraphID = GI.GraphID where GP.GraphName=";
			// OLE DB binds ? by position, so the parameter name below has no effect on the match.
			dbQueryString  		+=		" ?";

			// create db command
			OleDbCommand dbConceptDBCommand = new OleDbCommand
														(	dbQueryString,
															dbConnectionConcept
														);
			dbConceptDBCommand.Parameters.AddWithValue("@GraphName", strNetFileName);
			// open cmd
			OleDbDataReader dbConceptDBReader = dbConceptDBCommand.ExecuteReader();

			// read db items consists of graph elements 
			while(	iGraphItemsArrayIndex < MAX_NUM_OF_GRAPH_ITEMS 
					&&	dbConceptDBReader.Read()
				)
			{
				// get img file name
				if (bFoundCSC == false)
				{
					// Only the first joined row supplies the template file, height and width;
					// every row adds one series. GetInt16 requires these columns to be 16-bit
					// integers.
					strCSCFilename = dbConceptDBReader.GetString(0);
					iHeight = dbConceptDBReader.GetInt16(1);
					iWidth = dbConceptDBReader.GetInt16(2);
					
					bFoundCSC = true;
				}
				// store item for further graph
				GraphItems[iGraphItemsArrayIndex].iTable = dbConceptDBReader.GetInt16(3);
				GraphItems[iGraphItemsArrayIndex].iCol = dbConceptDBReader.GetInt16(4);
				GraphItems[iGraphItemsArrayIndex].strLegend = dbConceptDBReader.GetString(5);

				iGraphItemsArrayIndex++;
			}// end of while(dbConceptDBReader.Read())
			
			// close all db conn
			dbConceptDBReader.Close();
			dbConceptDBCommand.Dispose();
			
			dbConnectionConcept.Close();
			dbConnectionConcept.Dispose();
			
			// clean
			dbConceptDBReader	= null;
			dbConceptDBCommand = null;
			dbConnectionConcept = null;
			
			// Forces finalizers of the released OLE DB objects to run before the chart is built.
			System.GC.Collect();			
			System.GC.WaitForPendingFinalizers();
			                        
			// get number of plots
			int iNumOfPoints = GetNumOfPoints();

			// Return codes: 0 means no series or no marked rows, 1 means drawn, -1 means the
			// template file is missing, and -2 means the chart call threw.
			if (iGraphItemsArrayIndex > 0 && iNumOfPoints > 0)
			{
				// y axes calculated values
				string[] strArrLegend = new string[iGraphItemsArrayIndex];
				
				int iGraphItemIndex 	= 0,
					iPointsIndex		= 0;
					
				// The width comes from GetNumOfPoints, which sums the marks. The two agree only
				// while every mark is 0 or 1.
				double[,] Arr2ValueToPlot = 
							new double[iGraphItemsArrayIndex, iNumOfPoints]; 

				// copy Legend to another array
				for (iGraphItemIndex = 0; 
				     iGraphItemIndex < iGraphItemsArrayIndex; 
					 iGraphItemIndex++, iPointsIndex++
					)
				{
					strArrLegend[iGraphItemIndex] 
								= GraphItems[iGraphItemIndex].strLegend;
				}// end of for (iGraphItemIndex...
				
				// copy data Array2Value to another array
				int j;
				
				for (iGraphItemIndex = 0, iPointsIndex = 0; 
				     iGraphItemIndex < iGraphItemsArrayIndex; 
					 iGraphItemIndex++
					)
				{
					iPointsIndex = 0;
					// Rows 1 to 110 are scanned in order. Only a mark of exactly 1 adds a point,
					// so the points keep row order.
					for (j = 1; j <= 110; j++)
					{
						if (Arr2RowSelections[j, iRowSelectionIndex] == 1)
						{
							// A 3D source is indexed by table, row and column; a 2D source uses
							// only row and column, and iTable is ignored.
							if (bUse3DArr)
							{
								Arr2ValueToPlot[iGraphItemIndex, iPointsIndex]
									= Arr3[GraphItems[iGraphItemIndex].iTable, 
										   j,
										   GraphItems[iGraphItemIndex].iCol
										  ];
							}
							else
							{
								Arr2ValueToPlot[iGraphItemIndex, iPointsIndex]
									= Arr2Calc[j, GraphItems[iGraphItemIndex].iCol];
							}// end of if (bUse3DArr...
							iPointsIndex++;
						}// end of if (Arr2RowSelections[j, ...)
					} // end of for (j = 1; j <= 110 ...
				}// end of for (iGraphItemIndex = 0; ...

				// add resource path name to current path
				strCSCFilename = AbsolutePathStr + strCSCFilename;
				// The template file name from the database is taken relative to the absolute path.
				if (File.Exists(strCSCFilename))
				{
					/// call CSC chart util 
					CSCShow cscChart = new CSCShow();
					try
					{
						// The output image is written to the absolute path plus the graph name,
						// which is also the name the rows were looked up by.
						cscChart.ExportChartImage(strCSCFilename,	"Scenario",
												  AbsolutePathStr + strNetFileName,	 " ",
												  iNumOfPoints,		iGraphItemsArrayIndex,
												  strArrLegend,		/* for Legend */
												  ArrAxisXLabel,		/* for AxisXLabel */
												  Arr2ValueToPlot,		0,		0,
												  iWidth,		iHeight
												 );
						
						iGraphItemIndex = 0;
						iResult = 1;
					}
					catch
					{
						iResult = -2;
					}
					finally
					{
						cscChart = null;
					}
				}
				else
				{
					iResult = -1;
				}// end of if (File.Exists(strCSCFilename))
			}// end of if (iGraphItemsArrayIndex > 0...
			
			System.GC.Collect();			
			System.GC.WaitForPendingFinalizers();
			
			return iResult;
		} // end of GenerateGraph3(ref string strNetFileName, string strDBPath)
		

		
		
		///<summary>
		///	convert a chart to a gif memory stream
		///</summary>
		public int GenerateGraphToMemStream(ref string 			strNetFileName, 
								  string				strDBPath,
								  System.IO.MemoryStream 		memStream)
		{
			// OleDB connecting pharater
			string connectString =	  "Provider=Microsoft.Jet.OLEDB.4.0;"
										+ "Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
										+ "Data Source=" + strDBPath;
			
			OleDbConnection dbConnectionConcept = new OleDbConnection(connectString);
			dbConnectionConcept.Open();
			
			// initialize
			bool			bFoundCSC 			= false;
			
			string			strCSCFilename   	= "UL.CSC";

			int				iGraphItemsArrayIndex = 0;

			int				iHeight				= 800,
							iWidth				= 1200;
							
			int				iResult				= 0;

			// get qurey string
			string dbQueryString  =      "Select CSC,Height,Width,[Table],[Col],Legend "; 
			dbQueryString			+=		" from GraphProperties GP inner join GraphItems GI";
			dbQueryString			+=		" on GP.GraphID = GI.GraphID where GP.GraphName=";
			dbQueryString  		+=		" ?";

			// create db command
			OleDbCommand dbConceptDBCommand = new OleDbCommand
														(	dbQueryString,
															dbConnectionConcept
														);
			dbConceptDBCommand.Parameters.AddWithValue("@GraphName", strNetFileName);
			// open cmd
			OleDbDataReader dbConceptDBReader = dbConceptDBCommand.ExecuteReader();

			// read db items consists of graph elements 
			while(	iGraphItemsArrayIndex < MAX_NUM_OF_GRAPH_ITEMS 
					&&	dbConceptDBReader.Read()
				)
			{
				// get img file name
				if (bFoundCSC == false)
				{
					strCSCFilename = dbConceptDBReader.GetString(0);
					iHeight = dbConceptDBReader.GetInt16(1);
					iWidth = dbConceptDBReader.GetInt16(2);
					
					bFoundCSC = true;
				}
				// store item for further graph
				GraphItems[iGraphItemsArrayIndex].iTable = dbConceptDBReader.GetInt16(3);
				GraphItems[iGraphItemsArrayIndex].iCol = dbConceptDBReader.GetInt16(4);
				GraphItems[iGraphItemsArrayIndex].strLegend = dbConceptDBReader.GetString(5);

				iGraphItemsArrayIndex++;
			}// end of while(dbConceptDBReader.Read())
			
			// close all db conn
			dbConceptDBReader.Close();
			dbConceptDBCommand.Dispose();
			
			dbConnectionConcept.Close();
			dbConnectionConcept.Dispose();
			
			// clean
			dbConceptDBReader	= null;
			dbConceptDBCommand = null;
			dbConnectionConcept = null;
			
			System.GC.Collect();			
			System.GC.WaitForPendingFinalizers();
			                        
			// get number of plots
			int iNumOfPoints = GetNumOfPoints();

			if (iGraphItemsArrayIndex > 0 && iNumOfPoints > 0)
			{
				// y axes calculated values
				string[] strArrLegend = new string[iGraphItemsArrayIndex];
				
				int iGraphItemIndex 	= 0,
					iPointsIndex		= 0;
					
				double[,] Arr2ValueToPlot = 
							new double[iGraphItemsArrayIndex, iNumOfPoints]; 

				// copy Legend to another array
				for (iGraphItemIndex = 0; 
				     iGraphItemIndex < iGraphItemsArrayIndex; 
					 iGraphItemIndex++, iPointsIndex++
					)
				{
					strArrLegend[iGraphItemIndex] 
								= GraphItems[iGraphItemIndex].strLegend;
				}// end of for (iGraphItemIndex...
				
				// copy data Array2Value to another array
				int j;
				
				for (iGraphItemIndex = 0, iPointsIndex = 0; 
				     iGraphItemIndex < iGraphItemsArrayIndex; 
					 iGraphItemIndex++
					)
				{
					iPointsIndex = 0;
					for (j = 1; j <= 110; j++)
					{
						if (Arr2RowSelections[j, iRowSelectionIndex] == 1)
						{
							if (bUse3DArr)
							{
								Arr2ValueToPlot[iGraphItemIndex, iPointsIndex]
									= Arr3[GraphItems[iGraphItemIndex].iTable, 
										   j,
										   GraphItems[iGraphItemIndex].iCol
										  ];
							}
							else
							{
								Arr2ValueToPlot[iGraphItemIndex, iPointsIndex]
									= Arr2Calc[j, GraphItems[iGraphItemIndex].iCol];
							}// end of if (bUse3DArr...
							iPointsIndex++;
						}// end of if (Arr2RowSelections[j, ...)
					} // end of for (j = 1; j <= 110 ...
				}// end of for (iGraphItemIndex = 0; ...

				// add resource path name to current path
				strCSCFilename = AbsolutePathStr + strCSCFilename;
				if (File.Exists(strCSCFilename))
				{
					/// call CSC chart util 
					CSCShow cscChart = new CSCShow();
					try
					{
						cscChart.PaintChartImageToMemStream(strCSCFilename,	"Scenario",
												  memStream,	 " ",
												  iNumOfPoints,		iGraphItemsArrayIndex,
												  strArrLegend,		/* for Legend */
												  ArrAxisXLabel,		/* for AxisXLabel */
												  Arr2ValueToPlot,		0,		0,
												  iWidth,		iHeight
												 );
						
						iGraphItemIndex = 0;
						iResult = 1;
					}
					catch
					{
						iResult = -2;
					}
					finally
					{
						cscChart = null;
					}
				}
				else
				{
					iResult = -1;
				}// end of if (File.Exists(strCSCFilename))
			}// end of if (iGraphItemsArrayIndex > 0...
			
			System.GC.Collect();			
			System.GC.WaitForPendingFinalizers();
			
			return iResult;
		} // end of GenerateGraphToMemStream
		
		
		
		
		/// <summary>
		/// number of points equal to the # of selected row
		/// </summary>
		/// <returns></returns>
		int GetNumOfPoints()
		{
			int iPointsIndex = 1;
			int iTotalSelection = 0;
			
			// Row 0 is never counted. The column read is the current selection index, which is 1.
			for (iPointsIndex = 1; iPointsIndex <= 110; iPointsIndex++)
			iTotalSelection += Arr2RowSelections[iPointsIndex, iRowSelectionIndex];
					
			return iTotalSelection;
		}// end of	GetNumOfPoints()



		
		//-------------------------------------------------------------
		// ancillary func 
		public void Set3DArray(double[,,] arr3)
		{
			Arr3 = arr3;
			// Once set, every later graph reads from the 3D array instead of the 2D array.
			bUse3DArr = true;
		}
		public void SetRowSelections(ref int[,] myArr2RowSelections)
		{
			// Keeps a reference, not a copy, so later changes by the caller affect which rows are
			// plotted.
			Arr2RowSelections = myArr2RowSelections;
		}
		
	} // end of class ChartBridgeII


	/// <summary>
	/// Rewrites SRC="Graph/name" references in HTML to absolute paths and renders each referenced
	/// chart through one shared database connection.
	/// </summary>
	public class ChartBridge
	{
		const int KEY_LENGTH					= 5;
		const int MAX_IMG_FILE_NAME_LENGTH		= 512;
		const int MAX_NUM_OF_GRAPH_ITEMS		= 20;
		const int NUM_OF_POINTS					= 15;

		/// <summary>
		/// The space char has code 32, the distance between ASCII lower and upper case.
		/// </summary>
		static char	 m_iDeltaUpperLower = ' ';
		
		static string m_strChartKey		= "SRC=\"Graph/";
			
		enum  VarType
		{
			MainArray 	= 1,
			DB_Retrieve	= 2,
			Table		= 3
		};

		// data member
		double[,,]				m_dArr3;
		bool					m_bUse3DArr;
		System.Data.OleDb.OleDbConnection	m_dbConnectionConcept;
		System.Data.OleDb.OleDbCommand		m_dbConceptDBCommand;
		System.Data.OleDb.OleDbCommand		m_dbCaseSessionDBCommand
															= new OleDbCommand();
		OleDbDataReader			m_dbConceptDBReader;
		bool					m_bConceptDBConnected;
		
		
		char[]				m_strAbsolutePath;
		string				m_strAbsolutePathStr;
		
		int[,]				m_arr2RowSelections;
		int					m_iRowSelectionIndex;
		
		double[,]			m_dArr2Calc;
		string[]			strArrAxisXLabel;
		
		struct SGraphItem
		{
			public int 		iTable;
			public int 		iCol;
			public string	strLegend;
		} 

		SGraphItem[] m_GraphItems = new SGraphItem[MAX_NUM_OF_GRAPH_ITEMS];


		public ChartBridge(string strAbsolutePath,		string strConceptDB, 
							double[,] dArr2Calc)
		{
			m_bConceptDBConnected = false;	
			
			m_strAbsolutePath	= strAbsolutePath.ToCharArray();
			m_strAbsolutePathStr = strAbsolutePath;
			
			// open concept db
			InitConceptDB(strConceptDB);
			m_bUse3DArr = false;
			
			m_dArr2Calc = dArr2Calc;
			
			m_iRowSelectionIndex = 1;
		}// end of ChartBridge()
		
		//-------------------------------------------------------------
		
		public ChartBridge(string strAbsolutePath,		string strConceptDB, 
							double[,] dArr2Calc,			int xAxisIndex)
		{
			m_bConceptDBConnected = false;	
			
			m_strAbsolutePath	= strAbsolutePath.ToCharArray();
			m_strAbsolutePathStr = strAbsolutePath;
			
			// open concept db
			InitConceptDB(strConceptDB);
			m_bUse3DArr = false;
			
			m_dArr2Calc = dArr2Calc;
			
			m_iRowSelectionIndex = 1; 
			
			// initialize axis-x label
			strArrAxisXLabel = new string[dArr2Calc.GetUpperBound(0) + 1];
			// Unlike ChartBridgeII, label i comes from row i, so row 0 is included.
			for (int i=0; i <= dArr2Calc.GetUpperBound(0); i++)
			{
				strArrAxisXLabel[i] = dArr2Calc[i, xAxisIndex].ToString();
			}
		}// end of ChartBridge()
		
		//-------------------------------------------------------------
		
		int InitConceptDB(string strDBPath)
		{
			int	iReturnValue = 0;
			
			if (m_bConceptDBConnected == true)  // already connected
			{
				return iReturnValue;
			}
			else //not connected yet
			{
				
				// Share Deny None lets other processes open the same database file at the same
				// time.
				string connectString =	  "Provider=Microsoft.Jet.OLEDB.4.0;"
											+ "Mode=ReadWrite|Share Deny None;"
											 + "Jet OLEDB:Database Password=YOUR_DB_PASSWORD;" 
											 + "Data Source=" + strDBPath;
					try
					{
						m_dbConnectionConcept = new System.Data.OleDb.OleDbConnection(connectString);

						m_dbConnectionConcept.Open();

						// set flag
						m_bConceptDBConnected = true;
						
						// get db Cmd
						m_dbConceptDBCommand = new OleDbCommand("", m_dbConnectionConcept);

						iReturnValue = 1;
						
					}
					catch (System.Exception exc1)
					{
						string s1 = exc1.Message;
						iReturnValue = -1;
					}
				
				return iReturnValue;
			}// end of else ...
		}// end of InitConceptDB(...)
		//------------

		
		public void Set3DArray(double[,,] dArr3)
		{
			m_dArr3 = dArr3;
			m_bUse3DArr = true;
		}
		public void SetRowSelections(ref int[,] iArr2RowSelections)
		{
			m_arr2RowSelections = iArr2RowSelections;
		}
		public void CloseDB()
		{
			try
			{
				m_dbConnectionConcept.Close()	;
				// The flag is cleared only when Close does not throw, so a failed close leaves it
				// set.
				m_bConceptDBConnected = false;
			}
			catch
			{
			}
		}
		public void DisposeDB()
		{
			try
			{
				m_dbConnectionConcept.Dispose()	;
			}
			catch
			{
			}
		}
		
		private void DebugDump(ref string s1, string strFileName)
		{
			StreamWriter	SW;
			// Writes into the absolute path, overwriting any file of the same name.
			SW = new StreamWriter(m_strAbsolutePathStr + strFileName);
			SW.Write(s1);
			SW.Close();
		}

		///<summary>
		///  main replace method
		/// </summary>
		public string ReplaceAll(ref string	str1)
		{
			string			strOut;
			char[]			charArrBuff;
			char[]			charArrTemp;

			int 			iTempLength		= str1.Length;
						
			// Each replacement grows the text by the path length minus 6, so the 2000 spare chars
			// bound the total growth. Unused slots stay '\0', which marks the end of the result.
			charArrBuff 	= new char[iTempLength + 2000]; 
			// Dumps the input and output text to fixed file names beside the charts on every call.
			DebugDump(ref str1, "see_Input.txt");
			
			charArrTemp		= str1.ToCharArray(0, iTempLength);
			
			DoChart(ref charArrBuff, ref charArrTemp);
			
			// create new string from array
			int 	iLength	= GetCharArrLength(ref charArrBuff);
			
			// An empty result is returned as a single space, never as an empty string.
			if (iLength == 0)
				strOut		= " ";
			else
				strOut  	= new string(charArrBuff, 0, iLength);

			DebugDump(ref strOut, "see_Output.txt");
			
			return strOut;
		} // end of ReplaceAll(ref string	str1)
		
		//-------------------------------------------------------------
		
		
		
		
		//-------------------------------------------------------------
		private int DoChart(ref char[] strBuff, ref char[] strSource)
		//-------------------------------------------------------------
		{
			int		iFirstChartPos			= 0;
			int		iBuffPos				= 0;	// start pos of the strBuff
			int		iSrcPos					= 0;
			char[]	arrNetName				= new char[MAX_IMG_FILE_NAME_LENGTH];
			int		iCopyLen;
			int		iPastChartKeyPos		= 0;
			bool	bFound					= true;
			
			while (bFound)
			{
				// find the chart keyword
				//  e.g. SRC="../dam/chart/LV-1/SV.bmp";
				bFound = FindFirstChart(iSrcPos, ref strSource, out iFirstChartPos, 
								   ref arrNetName, out iPastChartKeyPos);
				if (bFound)
				{
					// The chart key is 11 chars and KEY_LENGTH + 1 is 6, so the copy keeps the
					// text up to and including SRC=" and drops only "Graph/". Example: <img
					// SRC="Graph/a.gif"> with path C:\x\ becomes <img SRC="C:\x\a.gif">.
					iCopyLen = iPastChartKeyPos - iSrcPos - KEY_LENGTH - 1; 
					
					// separate these texts
					CopyChars(ref strBuff, iBuffPos, ref strSource, iSrcPos, 
								iCopyLen);
					
					iSrcPos	= iPastChartKeyPos;
					iBuffPos += iCopyLen;
					
					// appended additional txt
					CopyChars(ref strBuff, iBuffPos, ref m_strAbsolutePath, 0, 
								m_strAbsolutePath.Length);
								
					iBuffPos += m_strAbsolutePath.Length;

					// Renders the image under the name found in the tag, so the rewritten path
					// refers to a freshly written file.
					GenerateGraph(ref arrNetName);
				}
				else
				{
					// With no further key, -1 copies the rest of the source up to its end.
					CopyChars(ref strBuff, iBuffPos, ref strSource, iSrcPos, -1);
				}// end of if (...)
			}// end of while (bFound)
			
			return 0;
		}// end of DoChart(ref char[] strBuff, ref char[] strSource)
		//-------------------------------------------------------------

		
		
		
		
		
		
		//-------------------------------------------------------------
		private void CopyDArr2(ref double[,] dArr2Temp, 
						ref double[,] dArr2TableColProperties, 
						int iTableColCount)
		//-------------------------------------------------------------
		{
			int iRow, iCol;

			for (iRow = 0; iRow < iTableColCount; iRow++)
			{
				// Copies only the first 5 columns of each of the first iTableColCount rows.
				for (iCol = 0; iCol < 5; iCol++)
				{
					dArr2TableColProperties[iRow, iCol] = dArr2Temp[iRow, iCol];
				}// end of for (iCol = 0; ...
			}// end of for (iRow = 0; ...
		}// end of CopyDArr2(...)
		


		//-------------------------------------------------------------
		private void CopyChars(ref char[] strTarget, int iTargetPos, 
								ref char[] strSource, int iSourcePos, 
								int iLen)
		//-------------------------------------------------------------
		{
			int			iIndex;
		
			if (strSource != null)
			
				for (iIndex = 0; 
					 iIndex < iLen || 	// number of char specified or 
						(iLen == -1 && 
						 iIndex + iSourcePos < strSource.Length // len = NULL...
						);
					 iIndex++
					)
				{
					// The target must have room for iTargetPos + iLen chars, or this throws; a
					// null source copies nothing.
					strTarget[iIndex + iTargetPos] = strSource[iIndex + iSourcePos];
				}// end of for (iIndex = 0; ...
				
		}// end of CopyChars(...)
		
		//-------------------------------------------------------------





		//-------------------------------------------------------------
		private int GetCharArrLength(ref char[] strVar)
		//-------------------------------------------------------------
		{
			int iIndex = 0;
			
			/* count up to the tailing 0 unicode char */
			while (iIndex < strVar.Length && strVar[iIndex] != 0)
			{
					iIndex++;
			}// end of while (iIndex...)
			
			return iIndex;
			
		}// end of GetCharArrLength(ref char[] strVar)
		//-------------------------------------------------------------
		
		
		
		
		
		//-------------------------------------------------------------
		private char[] GetVarValue(ref char[] strVar)
		//-------------------------------------------------------------
		{
		
			int iTable, iRow, iCol;
			
			return GetVarValue(ref strVar, out iTable, out iRow, out iCol);
			
		}// end of GetVarValue(ref char[] strVar)
		//-------------------------------------------------------------
		
		
		
		//-------------------------------------------------------------
		private char[] GetVarValue(ref char[] strVar, out int iTable, 
						out int iRow, out int iCol)
		//-------------------------------------------------------------
		{
		
		string strDataSrc;
		string strSQL;
		string strReturnTableName = "Table";
		int iVarLen;
		string strVarLabel;
		string strDBQuery;

		iVarLen = GetCharArrLength(ref strVar);

		// return string(driving)
		strVarLabel = new string(strVar, 0, iVarLen);

		// should have used the table instead of varname
		// in order not to penalize the database performance
		// However, for small computer, the varname works fine...
		strDBQuery	=    "Select [Table],[Row],[Col],[Source],[SQL] from VarList where Label_ID=?";
		// Shares the single command and reader with the graph methods; each reader must be closed
		// before the next ExecuteReader on the connection.
		m_dbConceptDBCommand.CommandText	= strDBQuery;
		m_dbConceptDBCommand.Parameters.Clear();
		m_dbConceptDBCommand.Parameters.AddWithValue("@Label_ID", strVarLabel);

		m_dbConceptDBReader = m_dbConceptDBCommand.ExecuteReader();

		iTable = 0;
		iRow = 0;
		iCol = 0;

		// use the 1st row
		if (m_dbConceptDBReader.Read())
		{
			strDataSrc   = m_dbConceptDBReader.GetString(3).ToUpper();
			
			/* -------------------- source is INPUT ---------------------*/
			if (strDataSrc == "INPUT")
			{
				// retrieve query strings
				strSQL = m_dbConceptDBReader.GetString(4);

				m_dbConceptDBReader.Close();
				
				m_dbCaseSessionDBCommand.CommandText = strSQL;
				object objResult = m_dbCaseSessionDBCommand.ExecuteScalar();
				
				//	close all connection and commands
				m_dbConceptDBReader.Close();
				
				
				// The scalar result is returned as text; this needs a non-null result.
				return objResult.ToString().ToCharArray();
			}
			/* ------------------ source is MAIN ----------------------*/
			
			iTable	= m_dbConceptDBReader.GetInt16(0);
			iRow	= m_dbConceptDBReader.GetInt16(1);
			iCol	= m_dbConceptDBReader.GetInt16(2);
			m_dbConceptDBReader.Close();

			/* ---------------- source is N-S LIST ---------------------*/
			if (strDataSrc == "TABLE")
			{
				m_dbConceptDBReader.Close();
				return strReturnTableName.ToCharArray();
			}
			else
			{ /* source is data */
				
				m_dbConceptDBReader.Close();
				
				// Any other source reads table, row and column from the 3D array, so Set3DArray
				// must have been called.
				return GetMainArrayItem(iTable, iRow, iCol);
			}
		}
		else 
		{
			// cannot find vars in table
			m_dbConceptDBReader.Close();
			
			// Null means the label has no row in VarList.
			return null;
		}// end of if (m_dbConceptDBReader.Read()) ...
		
		}// end of GetVarValue(...)
		//-------------------------------------------------------------
		
		
		//-------------------------------------------------------------
		private int GenerateGraph(ref char[] strNetFileName)
		//-------------------------------------------------------------
		{
		bool			bFoundCSC 			= false;
			
		string			strCSCFilename;
		string[]		strArrLegend;
		int				iGraphItemsArrayIndex = 0;

		int				iHeight				= 800,
						iWidth				= 1200;
		int				iLength				= GetCharArrLength(	ref strNetFileName);
		
		string			strNetFileName2		= new string
													(	strNetFileName, 
														0, 
														iLength
													);
		// get qurey string
		string dbQueryString  =      "Select CSC,Height,Width,[Table],[Col],Legend "; 
		dbQueryString			+=		" from GraphProperties GP inner join GraphItems GI";
		dbQueryString			+=		" on GP.GraphID = GI.GraphID where GP.GraphName=";
		dbQueryString  		+=		" ?";

		m_dbConceptDBCommand.CommandText	= dbQueryString;
		m_dbConceptDBCommand.Parameters.Clear();
		m_dbConceptDBCommand.Parameters.AddWithValue("@GraphName", strNetFileName2);

		m_dbConceptDBReader = m_dbConceptDBCommand.ExecuteReader();
		strCSCFilename = "UL.CSC";
		
		// read db items consists of graph elements 
		while(	iGraphItemsArrayIndex < MAX_NUM_OF_GRAPH_ITEMS 
				&& m_dbConceptDBReader.Read())
		{
			// get img file name
			if (bFoundCSC == false)
			{
				strCSCFilename = m_dbConceptDBReader.GetString(0);
				iHeight = m_dbConceptDBReader.GetInt16(1);
				iWidth = m_dbConceptDBReader.GetInt16(2);
				
				bFoundCSC = true;
			}
			// store item for further graph
			m_GraphItems[iGraphItemsArrayIndex].iTable = m_dbConceptDBReader.GetInt16(3);
			m_GraphItems[iGraphItemsArrayIndex].iCol = m_dbConceptDBReader.GetInt16(4);
			m_GraphItems[iGraphItemsArrayIndex].strLegend = m_dbConceptDBReader.GetString(5);

			iGraphItemsArrayIndex++;
		}// end of while(m_dbConceptDBReader.Read())
		
		// get number of plots
		int iNumOfPoints = GetNumOfPoints();

		if (iGraphItemsArrayIndex > 0 && iNumOfPoints > 0)
		{
			// y axes calculated values
			strArrLegend = new string[iGraphItemsArrayIndex];
			
			int iGraphItemIndex 	= 0,
				iPointsIndex		= 0;
				
			double[,] Arr2ValueToPlot = 
						new double[iGraphItemsArrayIndex, iNumOfPoints]; 

			// copy Legend to another array
			for (iGraphItemIndex = 0; 
			     iGraphItemIndex < iGraphItemsArrayIndex; 
				 iGraphItemIndex++, iPointsIndex++
				)
			{
				strArrLegend[iGraphItemIndex] = m_GraphItems[iGraphItemIndex].strLegend;
			}// end of for (iGraphItemIndex...

			// copy data Array2Value to another array
			int j;
			
			for (iGraphItemIndex = 0, iPointsIndex = 0; 
			     iGraphItemIndex < iGraphItemsArrayIndex; 
				 iGraphItemIndex++
				)
			{
				iPointsIndex = 0;
				for (j = 1; j <= 110; j++)
				{
					if (m_arr2RowSelections[j, m_iRowSelectionIndex] == 1)
					{
						if (m_bUse3DArr)
						{
							Arr2ValueToPlot[iGraphItemIndex, iPointsIndex]
								= m_dArr3[m_GraphItems[iGraphItemIndex].iTable, 
									   j,
									   m_GraphItems[iGraphItemIndex].iCol
									  ];
							
						}
						else
						{
							Arr2ValueToPlot[iGraphItemIndex, iPointsIndex]
								= m_dArr2Calc[j, m_GraphItems[iGraphItemIndex].iCol];
						}// end of if (m_bUse3DArr...
						iPointsIndex++;
					}// end of if (m_arr2RowSelections[j, ...)
				} // end of for (j = 1; j <= 110 ...
			}// end of for (iGraphItemIndex = 0; ...
				
			// add resource path name to current path
			strCSCFilename = m_strAbsolutePathStr + strCSCFilename;
		
			if (File.Exists(strCSCFilename))
			{
			/// call CSC chart util 
				CSCShow cscChart = new CSCShow();

				cscChart.ExportChartImage(strCSCFilename,	"Scenario",
									  m_strAbsolutePathStr + strNetFileName2, 	" ",
									  iNumOfPoints,	iGraphItemsArrayIndex,
									  strArrLegend,		/* for Legend */
									  strArrAxisXLabel,		/* for AxisXLabel */
									  Arr2ValueToPlot,	/* for value to plot */
									  0,
									  0,
									  iWidth,
									  iHeight);

				
				iGraphItemIndex = 0;
			}
			else
			{
				m_dbConceptDBReader.Close();
				
				// The reader is closed on this path too, so the shared command can be reused.
				return -1;
			}// end of if (File.Exists(strCSCFilename))
		}// end of if (iGraphItemsArrayIndex > 0...
			
		
		// close all db conn
		m_dbConceptDBReader.Close();

		// Returns 1 also when nothing was drawn because no series or rows were found.
		return 1;

		
		} // end of GenerateGraph(ref char[] strNetFileName)
		//-------------------------------------------------------------

		







		//-------------------------------------------------------------
		private int GenerateGraph2(ref char[] strNetFileName, int HDC)
		//-------------------------------------------------------------
		{
		bool			bFoundCSC 			= false;
			
		string			strCSCFilename;
		string[]		strArrLegend;
		int				iGraphItemsArrayIndex = 0;

		int				iHeight				= 800,
						iWidth				= 1200;
		int				iLength				= GetCharArrLength(	ref strNetFileName);
		
		string			strNetFileName2		= new string
													(	strNetFileName, 
														0, 
														iLength
													);

		// get qurey string
		string dbQueryString  =      "Select CSC,Height,Width,[Table],[Col],Legend "; 
		dbQueryString			+=		" from GraphProperties GP inner join GraphItems GI";
		dbQueryString			+=		" on GP.GraphID = GI.GraphID where GP.GraphName=";
		dbQueryString  		+=		" ?";
		
		m_dbConceptDBCommand.CommandText	= dbQueryString;
		m_dbConceptDBCommand.Parameters.Clear();
		m_dbConceptDBCommand.Parameters.AddWithValue("@GraphName", strNetFileName2);

		m_dbConceptDBReader = m_dbConceptDBCommand.ExecuteReader();
		strCSCFilename = "UL.CSC";
		
		// read db items consists of graph elements 
		while(	iGraphItemsArrayIndex < MAX_NUM_OF_GRAPH_ITEMS 
				&& m_dbConceptDBReader.Read())
		{
			// get img file name
			if (bFoundCSC == false)
			{
				strCSCFilename = m_dbConceptDBReader.GetString(0);
				iHeight = m_dbConceptDBReader.GetInt16(1);
				iWidth = m_dbConceptDBReader.GetInt16(2);
				
				bFoundCSC = true;
			}
			// store item for further graph
			m_GraphItems[iGraphItemsArrayIndex].iTable = m_dbConceptDBReader.GetInt16(3);
			m_GraphItems[iGraphItemsArrayIndex].iCol = m_dbConceptDBReader.GetInt16(4);
			m_GraphItems[iGraphItemsArrayIndex].strLegend = m_dbConceptDBReader.GetString(5);

			iGraphItemsArrayIndex++;
		}// end of while(m_dbConceptDBReader.Read())
		
		// get number of plots
		int iNumOfPoints = GetNumOfPoints();

		if (iGraphItemsArrayIndex > 0 && iNumOfPoints > 0)
		{
			// y axes calculated values
			strArrLegend = new string[iGraphItemsArrayIndex];
			
			int iGraphItemIndex 	= 0,
				iPointsIndex		= 0;
				
			double[,] Arr2ValueToPlot = 
						new double[iGraphItemsArrayIndex, iNumOfPoints]; 

			// copy Legend to another array
			for (iGraphItemIndex = 0; 
			     iGraphItemIndex < iGraphItemsArrayIndex; 
				 iGraphItemIndex++, iPointsIndex++
				)
			{
				strArrLegend[iGraphItemIndex] = m_GraphItems[iGraphItemIndex].strLegend;
			}// end of for (iGraphItemIndex...

			// copy data Array2Value to another array
			int j;
			
			for (iGraphItemIndex = 0, iPointsIndex = 0; 
			     iGraphItemIndex < iGraphItemsArrayIndex; 
				 iGraphItemIndex++
				)
			{
				iPointsIndex = 0;
				for (j = 1; j <= 110; j++)
				{
					if (m_arr2RowSelections[j, m_iRowSelectionIndex] == 1)
					{
						if (m_bUse3DArr)
						{
							Arr2ValueToPlot[iGraphItemIndex, iPointsIndex]
								= m_dArr3[m_GraphItems[iGraphItemIndex].iTable, 
									   j,
									   m_GraphItems[iGraphItemIndex].iCol
									  ];
							
						}
						else
						{
							Arr2ValueToPlot[iGraphItemIndex, iPointsIndex]
								= m_dArr2Calc[j, m_GraphItems[iGraphItemIndex].iCol];
						}// end of if (m_bUse3DArr...
						iPointsIndex++;
					}// end of if (m_arr2RowSelections[j, ...)
				} // end of for (j = 1; j <= 110 ...
			}// end of for (iGraphItemIndex = 0; ...
				
			// add resource path name to current path
			strCSCFilename = m_strAbsolutePathStr + strCSCFilename;
		
			if (File.Exists(strCSCFilename))
			{
				/// call CSC chart util 
				CSCShow cscChart = new CSCShow();

				// The trailing 1 selects painting to the window behind HDC instead of writing a
				// file.
				cscChart.PaintChartImage(strCSCFilename,	"Scenario",
									  HDC, 	" ",
									  iNumOfPoints,	iGraphItemsArrayIndex,
									  strArrLegend,		/* for Legend */
									  strArrAxisXLabel,		/* for AxisXLabel */
									  Arr2ValueToPlot,	/* for value to plot */
									  0,
									  0,
									  iWidth,
									  iHeight,	1);	/* paint to a window */
				
				iGraphItemIndex = 0;
				
			}
			else
			{
				m_dbConceptDBReader.Close();
				
				return -1;
			}// end of if (File.Exists(strCSCFilename))
		}// end of if (iGraphItemsArrayIndex > 0...
			
		
		// close all db conn
		m_dbConceptDBReader.Close();

		return 1;

		
		} // end of GenerateGraph2(ref char[] strNetFileName, int HDC)
		//-------------------------------------------------------------





		//-------------------------------------------------------------
		/// GenerateGraph3(ref string strNetFileName)
		//-------------------------------------------------------------
		public int GenerateGraph3(ref string strNetFileName)
		{
		// initialize
		bool			bFoundCSC 			= false;
			
		string			strCSCFilename    = "UL.CSC";
		string[]		strArrLegend;
		int				iGraphItemsArrayIndex = 0;

		int				iHeight				= 800,
						iWidth				= 1200;
						
		int				iResult				= 0;

		// get qurey string
		string dbQueryString  =      "Select CSC,Height,Width,[Table],[Col],Legend "; 
		dbQueryString			+=		" from GraphProperties GP inner join GraphItems GI";
		dbQueryString			+=		" on GP.GraphID = GI.GraphID where GP.GraphName=";
		dbQueryString  		+=		" ?";
		
		m_dbConceptDBCommand.CommandText	= dbQueryString;
		m_dbConceptDBCommand.Parameters.Clear();
		m_dbConceptDBCommand.Parameters.AddWithValue("@GraphName", strNetFileName);

		m_dbConceptDBReader = m_dbConceptDBCommand.ExecuteReader();
				
		// read db items consists of graph elements 
		while(	iGraphItemsArrayIndex < MAX_NUM_OF_GRAPH_ITEMS 
				&&	m_dbConceptDBReader.Read()
			)
		{
			// get img file name
			if (bFoundCSC == false)
			{
				strCSCFilename = m_dbConceptDBReader.GetString(0);
				iHeight = m_dbConceptDBReader.GetInt16(1);
				iWidth = m_dbConceptDBReader.GetInt16(2);
				
				bFoundCSC = true;
			}
			// store item for further graph
			m_GraphItems[iGraphItemsArrayIndex].iTable = m_dbConceptDBReader.GetInt16(3);
			m_GraphItems[iGraphItemsArrayIndex].iCol = m_dbConceptDBReader.GetInt16(4);
			m_GraphItems[iGraphItemsArrayIndex].strLegend = m_dbConceptDBReader.GetString(5);

			iGraphItemsArrayIndex++;
		}// end of while(m_dbConceptDBReader.Read())
		
		// close all db conn
		m_dbConceptDBReader.Close();
				
		// get number of plots
		int iNumOfPoints = GetNumOfPoints();

		if (iGraphItemsArrayIndex > 0 && iNumOfPoints > 0)
		{
			// y axes calculated values
			strArrLegend = new string[iGraphItemsArrayIndex];
			
			int iGraphItemIndex 	= 0,
				iPointsIndex		= 0;
				
			double[,] Arr2ValueToPlot = 
						new double[iGraphItemsArrayIndex, iNumOfPoints]; 

			// copy Legend to another array
			for (iGraphItemIndex = 0; 
			     iGraphItemIndex < iGraphItemsArrayIndex; 
				 iGraphItemIndex++, iPointsIndex++
				)
			{
				strArrLegend[iGraphItemIndex] 
							= m_GraphItems[iGraphItemIndex].strLegend;
			}// end of for (iGraphItemIndex...
			
			// copy data Array2Value to another array
			int j;
			
			for (iGraphItemIndex = 0, iPointsIndex = 0; 
			     iGraphItemIndex < iGraphItemsArrayIndex; 
				 iGraphItemIndex++
				)
			{
				iPointsIndex = 0;
				for (j = 1; j <= 110; j++)
				{
					if (m_arr2RowSelections[j, m_iRowSelectionIndex] == 1)
					{
						if (m_bUse3DArr)
						{
							Arr2ValueToPlot[iGraphItemIndex, iPointsIndex]
								= m_dArr3[m_GraphItems[iGraphItemIndex].iTable, 
									   j,
									   m_GraphItems[iGraphItemIndex].iCol
									  ];
						}
						else
						{
							Arr2ValueToPlot[iGraphItemIndex, iPointsIndex]
								= m_dArr2Calc[j, m_GraphItems[iGraphItemIndex].iCol];
						}// end of if (m_bUse3DArr...
						iPointsIndex++;
					}// end of if (m_arr2RowSelections[j, ...)
				} // end of for (j = 1; j <= 110 ...
			}// end of for (iGraphItemIndex = 0; ...
				
			// add resource path name to current path
			strCSCFilename = m_strAbsolutePathStr + strCSCFilename;
			if (File.Exists(strCSCFilename))
			{
				/// call CSC chart util 
				try
				{
					CSCShow cscChart = new CSCShow();
					cscChart.ExportChartImage(strCSCFilename,	"Scenario",
											  m_strAbsolutePathStr + strNetFileName,	 " ",
											  iNumOfPoints,		iGraphItemsArrayIndex,
											  strArrLegend,		/* for Legend */
											  strArrAxisXLabel,		/* for AxisXLabel */
											  Arr2ValueToPlot,		0,		0,
											  iWidth,
											  iHeight);
					
					iGraphItemIndex = 0;
					iResult = 1;
				}
				catch
				{
					// Any exception from the chart call is turned into -2, and its details are not
					// kept.
					iResult = -2;
				}
			}
			else
			{
				iResult = -1;
			}// end of if (File.Exists(strCSCFilename))
		}// end of if (iGraphItemsArrayIndex > 0..
		
		return iResult;
		} // end of GenerateGraph3(ref string strNetFileName)



		
		//-------------------------------------------------------------
		private int GetNumOfPoints()
		//-------------------------------------------------------------
		{
			int iPointsIndex = 1;
			int iTotalSelection = 0;
			
			for (iPointsIndex = 1; iPointsIndex <= 110; iPointsIndex++)
					iTotalSelection += m_arr2RowSelections[iPointsIndex, m_iRowSelectionIndex];
					
			return iTotalSelection;
		}// end of GetNumOfPoints()
		//-------------------------------------------------------------





		//-------------------------------------------------------------
		private char[] GetMainArrayItem(int iTable, int iRow, int iCol)
		//-------------------------------------------------------------
		{
			// Needs the 3D array; the value is formatted with the current culture's number format.
			return m_dArr3[iTable, iRow, iCol].ToString().ToCharArray();
		}// end of GetMainArrayItem(iTable, iRow, iCol)
		//-------------------------------------------------------------

		
		
		//-------------------------------------------------------------
		private int FirstChar(int iStartPos, ref char[] strSource, 
								  char c1, int iMaxSearchLength)
		//-------------------------------------------------------------
		{
			int iPos 		= 0;
			bool bSearch	= true;
			int	iFoundPos	= -1;
			int	iMaxBound;

			/* bound the end of terminator pointer */
			if (iMaxSearchLength > 0)
			{
				// A positive limit counts from iStartPos: start 10 with limit 512 searches
				// positions 10 through 521, clipped to the array length. Zero or a negative limit
				// searches to the end.
				iMaxSearchLength += iStartPos;
				iMaxBound = System.Math.Min(iMaxSearchLength, strSource.Length);
			}
			else 
				iMaxBound = strSource.Length;
				
			
			for (iPos = iStartPos; 
				 bSearch == true					// not found yet
				   && iPos < iMaxBound;
				 iPos++)
			{
				if (strSource[iPos] == c1)	// allow single-single char compare
				{
					bSearch = false;

					iFoundPos = iPos;
				}
			}// end of for (iPos = 0; ...
			
			// Returns -1 when c1 is absent from the searched range.
			return iFoundPos;
		}// end of FirstChar(int iStartPos, ref char[] strSource, 
		 //				   char c1, int iMaxSearchLength)
		
		
		
		
		
		//-------------------------------------------------------------
		private bool FrontToken(int iStartPos, ref char[] str1, 
								ref string	strToken)
		//-------------------------------------------------------------
		{
			int 		iTokenLength = strToken.Length;
			bool		bFound = false;
			int			iIndex= 0;
			bool		bMatch = true;
			
			//strnicmp()
			if (str1.Length > iTokenLength + iStartPos)
			{
				for (iIndex = 0; 
					 bMatch == true && iIndex < iTokenLength;
					 iIndex++)
				{
					bMatch = iCharEqual (str1[iIndex + iStartPos], strToken[iIndex]);
				}
				
				bFound = bMatch;
			}
			else 
			{
				// not found
			}// end of if (str1.Length > iTokenLength + iStartPos)
			
			return bFound;
		}// end of FrontToken
		//-------------------------------------------------------------
		
		
		//-------------------------------------------------------------
		private bool IsLowerLetter(char c1)
		{
			return (c1 >= 'a' && c1 <= 'z');
		}// end of IsLowerLetter(char c1)
		//-------------------------------------------------------------
		
		
		//-------------------------------------------------------------
		private bool iCharEqual(char c1, 				char c2)
		//-------------------------------------------------------------
		{
			// the same, convert to upper case for comparison
			// otherwise compare direct
			if (IsLowerLetter(c1)== true)
			{
				// m_iDeltaUpperLower is ' ' (32), so 'a' (97) becomes 'A' (65). Only ASCII a-z are
				// folded, which makes the key match case-insensitive.
				c1 -= m_iDeltaUpperLower;
			}
						
			if (IsLowerLetter(c2) == true)
			{
				c2 -= m_iDeltaUpperLower;
			}
			return (c1 == c2);

		}
		//-------------------------------------------------------------




		//----------------------------------------------------------------
		private bool FindFirstChart(int iSourcePos, ref char[] strSource, out int iPosFound, 
							ref char[] strChartNetName, out int iPosAfterToken)
		//----------------------------------------------------------------
		{
			int	iLen			= strSource.Length;
			int	iPos			= iSourcePos;
			bool bFind			= true;
			
			iPosFound			= 0;
			
			iPosAfterToken		= 0;
			
			while (iPos < iLen && bFind == true)
			{
				if (FrontToken(iPos, ref strSource, ref m_strChartKey))
				{
					// This value is the index just past "Graph/", where the file name starts.
					iPosAfterToken = iPos + m_strChartKey.Length;
					
					// A key with no usable quoted name is skipped, and the search goes on from the
					// next position.
					if (GetNetFileName(iPosAfterToken, 
							ref strSource, ref strChartNetName) > 0)
					{
						bFind	= false;
		
					}// end of if (GetNetFileName(...
				}// end of if (FrontToken(...
				iPos++;
			}// end of while (iPos < ...
			
			return (!bFind);
		}// end of FindFirstChart(...)
		//-------------------------------------------------------------




		//-------------------------------------------------------------
		private int SkipSpace(int  iStart,
			ref char[]  strSource)
		//-------------------------------------------------------------
		{
			int		iPos = iStart,
					iCount = 0;
			bool	bFind = true;
			
			/* start from the very beginning, skip space character until 1st non-space char */
			while (bFind && iPos < strSource.Length)
			{
				// Counts control chars and space (codes 1 to 32); a '\0' stops the count like any
				// other char.
				if (strSource[iPos] <= ' ' && strSource[iPos] > (char)0 )
					iCount++;
				else	
					bFind = false;
				iPos++;
			}// end of while 	(iPos < iSourceLen)
			
			return iCount;
		}// end of SkipSpace(...)
		//-------------------------------------------------------------






		//-------------------------------------------------------------
		private int GetNetFileName(int  iStart,
			ref char[]  strSource, ref char[] strFile)
		//-------------------------------------------------------------
		{
			int		iEnd,			
					iCopyLen;
		
				// end up with searching a " char from iStart to the end of the array
				if ((iEnd = FirstChar(iStart, ref strSource, '\"', 
										MAX_IMG_FILE_NAME_LENGTH )) > iStart)
				{
					iCopyLen = iEnd - iStart;
					
					// The name is '\0'-terminated here; readers take its length from the first
					// '\0' in strFile.
					CopyChars(ref strFile, 0, ref strSource, iStart, iCopyLen);
					strFile[iCopyLen] = (char)0;
					
					return 1;
				}
				else
				{
					return -1;
				}
		}// end of GetNetFileName(...)
		//-------------------------------------------------------------




		//-------------------------------------------------------------
		private int GetTableDataTag(ref char[] strOld, int iStart, ref char[] strVar)
		//-------------------------------------------------------------
		{
			bool	bFindName = true;
			int		iLen		= strOld.Length;
			int		iPos		= iStart;
			bool	bSearching	= true;
			int		iStrVarPos	= 0;
			
			while (bSearching 
				  && (iPos + 4 < iLen) 
				  && iStrVarPos < 50
				  && bFindName)
			{
				// The tag name ends at "</td", which must begin at least 4 chars before the array
				// end.
				if (	strOld[iPos] 	== '<' && 
						strOld[iPos+1]	== '/' && 
						strOld[iPos+2]	== 't' && 
						strOld[iPos+3]	== 'd')
					

				{
					bSearching  = false;
					strVar[iStrVarPos] = (char)0;
					
				}
				else if(IsNameChar(strOld[iPos]) == true)
				{
					strVar[iStrVarPos] = strOld[iPos];
				}
				else 
				{
					bFindName = false;
				}
				iPos++;
				iStrVarPos++;
			}// end of while(bFindName == true && iPos < iLen)
		
			// Returns -1 when no "</td" was found within 50 chars or a non-name char came first;
			// otherwise the name length.
			if (bSearching || !bFindName)
				iStrVarPos = 0;
				
			return iStrVarPos - 1;
		}// end of GetTableDataTag(ref char[] strOld, int iStart, ref char[] strVar)
		//-------------------------------------------------------------
		
		
		
		
		
		//-------------------------------------------------------------
		private bool IsNameChar(char c1)
		{
			// The range 'A'..'z' also admits the six chars [ \ ] ^ _ and backquote.
			return ((c1 >= 'A' && c1 <= 'z') || 	// there are additional 6 symbols 
												// inbetween these range
					(c1 >= '0' && c1 <= '9') ||
					c1 == '_');
		}// end of IsNameChar(...)
		//-------------------------------------------------------------
		
		
		
		//-------------------------------------------------------------
		private int GetVarName(ref char[] strOld, int iStart, ref char[] strVar)
		//-------------------------------------------------------------
		{
			int		iLen		= strOld.Length;
			int		iPos		= iStart;
			bool	bSearching	= true;
			int		iStrVarPos	= 0;
			
			// The name ends at '>' and holds at most 128 chars. The return value is its length,
			// which is 127 when no '>' is found within the limit.
			while (bSearching && iPos < iLen && iStrVarPos < 128)
			{
				if (strOld[iPos] == '>')
					// this is a name terminator
				{
					bSearching  = false;
					strVar[iStrVarPos] = (char)0;
					
				}
				else
				{
					strVar[iStrVarPos] = strOld[iPos];
				}
				iPos++;
				iStrVarPos++;
			}// end of while(bSearching && iPos < iLen)
		
			return iStrVarPos - 1;
		}// end of GetVarName(ref char[] strOld, int iStart, ref char[] strVar)
		//-------------------------------------------------------------

	}// end of class ChartBridge
	
}//end of namspace
//-------------------------------------------------------------
