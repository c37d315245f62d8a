/*
 * Reads a regression command, then writes XML lists of agents and saved quote cases.
 * ParseCommandLineForRegression looks only at the first seven characters of the command to choose
 * an action. It then takes the real fields from the string GetParam returns for the Param file
 * beside the assembly, and stores them in the shared path and folder fields. RegressionExecution
 * must run after it, because it dispatches on the stored action and the writers depend on
 * strWorkingPath and sCaseListFileName. GenerateCaseList writes Quote elements whose ID, Name and
 * Selected children GenerateCSRComp reads back in that order to delete per-case .CSRComp files.
 */
using System;
using MiteTix;
using MiteTix.Utilities;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.IO;
using System.Xml;

namespace RegressionManager
{

    namespace RegressionManager
    {
        public partial class MapleRegressionManager
        {
            private struct AgentInfo
            {
                private string sAgentID;
                private string sAgentCode;
                private string sAgentName;
            }

            /// <summary>
            /// One entry of a case list file, filled from a Quote element's ID, Name and Selected
            /// children.
            /// </summary>
            protected struct CaseInfo
            {
                public string sCaseID;
                public string sCaseName;
                /// <summary>
                /// True only when the Selected text is exactly "1".
                /// </summary>
                public bool bCaseIncluded;
            }
            private const string AGENT_LIST = "Agents.lst";
            public bool IsRegression = false;
            public string Agent_dat;
            private string sWhatToDo;
            public string sCaseDB;
            public string sAgentID;
            public string sOutputFolder;
            public string sCaseListFileName;
            public string sCaseDBPassword;
            private string sCaseDBGetAllAgentSQL;
            private string sCaseDBGetAgentSQL;
            private string sCaseDBGetCasesSQL;
            private string sReportPath;
            private string sReportEngineGUIDName;
            private string sTempFolder;
            private string sLanguage;
            private string sRBConnectString;
            private string sRBPassword;
            private string sReportIniFile;

            private double[] dMainArray1;
            private double[] dMainArray2;
            private double[] dMainArray3;
            /// <summary>
            /// Folder of the executing assembly with a trailing backslash; only
            /// ParseCommandLineForRegression sets it, so the agent list and Param paths need that
            /// call first.
            /// </summary>
            protected string strWorkingPath;
            private long winHandle;
            public MapleRegressionManager()
            {
            }
            /// <summary>
            /// Wraps Agent_dat, the SOAP-serialized file both list writers load to build the agent
            /// name; set it before RegressionExecution.
            /// </summary>
            public string Agentdat
            {
                get
                {
                    return Agent_dat;
                }
                set
                {
                    Agent_dat = value;
                }
            }
            public void ParseCommandLineForRegression(string sCmdLine)
            {
                // Reset so that a command matching no prefix leaves the instance marked as not a
                // regression run.
                IsRegression = false;
                strWorkingPath = System.Reflection.Assembly.GetExecutingAssembly().Location;
                strWorkingPath = System.IO.Path.GetDirectoryName(strWorkingPath) + "\\";
                int iLoc, iNext;
                string sParameter = strWorkingPath + "Param";

                // Only seven characters are compared, ignoring case, so the prefixes are
                // effectively getagen, getcase, dobench and dotestr, and "GetAgentX" still selects
                // GetAgent.
                string sCmdPrefix = Strings.LCase(Strings.Left(sCmdLine, 7));

                if (Operators.CompareString(sCmdPrefix, Strings.LCase(Strings.Left("GetAgent>CaseDB|", 7)), false) == 0)
                {
                    IsRegression = true;
                    sWhatToDo = "GetAgent";
                    sCmdLine = GetParam(sParameter);
                    // InStr is 1-based and returns 0 when nothing is found, so without '>' parsing
                    // starts at the first character. For "GetAgent>db.mdb|" the '>' is at 9, iNext
                    // is 10, the '|' is at 16, and Mid takes 6 characters: "db.mdb".
                    iNext = Strings.InStr(sCmdLine, ">", Microsoft.VisualBasic.CompareMethod.Binary) + 1;
                    iLoc = Strings.InStr(iNext, sCmdLine, "|", Microsoft.VisualBasic.CompareMethod.Binary);
                    sCaseDB = Strings.Mid(sCmdLine, iNext, iLoc - iNext);
                }
                else
                // "GetCase>CaseDB|sAgentID|txtFolderB|GetListFileName|"
                if (Operators.CompareString(sCmdPrefix, Strings.LCase(Strings.Left("GetCase>CaseDB|sAgentID|txtFolderB|GetListFileName|", 7)), false) == 0)
                {
                    IsRegression = true;
                    sWhatToDo = "GetCase";
                    sCmdLine = GetParam(sParameter);
                    iNext = Strings.InStr(sCmdLine, ">", Microsoft.VisualBasic.CompareMethod.Binary) + 1;
                    iLoc = Strings.InStr(iNext, sCmdLine, "|", Microsoft.VisualBasic.CompareMethod.Binary);
                    sCaseDB = Strings.Mid(sCmdLine, iNext, iLoc - iNext);
                    // Each later field starts just past the previous '|' and must end with '|'
                    // itself; a missing one gives a negative length, which Strings.Mid rejects
                    // with an exception.
                    iNext = iLoc + 1;
                    iLoc = Strings.InStr(iNext, sCmdLine, "|", Microsoft.VisualBasic.CompareMethod.Binary);
                    sAgentID = Strings.Mid(sCmdLine, iNext, iLoc - iNext);
                    iNext = iLoc + 1;
                    iLoc = Strings.InStr(iNext, sCmdLine, "|", Microsoft.VisualBasic.CompareMethod.Binary);
                    sOutputFolder = Strings.Mid(sCmdLine, iNext, iLoc - iNext);
                    iNext = iLoc + 1;
                    iLoc = Strings.InStr(iNext, sCmdLine, "|", Microsoft.VisualBasic.CompareMethod.Binary);
                    sCaseListFileName = Strings.Mid(sCmdLine, iNext, iLoc - iNext);
                }
                else
                if (Operators.CompareString(sCmdPrefix, Strings.LCase(Strings.Left("DoBenchmark>CaseDB|txtFolderB|GetListFileName|", 7)), false) == 0
                 || Operators.CompareString(sCmdPrefix, Strings.LCase(Strings.Left("DoTestRun>CaseDB|txtFolderT|GetListFileName|", 7)), false) == 0)
                {
                    IsRegression = true;
                    // The action name comes from the command before it is replaced: for
                    // "DoTestRun>..." the '>' is at 10, iLoc is 9 and Left gives "DoTestRun". With
                    // no '>' iLoc is -1 and the whole command is kept.
                    iLoc = Strings.InStr(sCmdLine, ">", Microsoft.VisualBasic.CompareMethod.Binary) - 1;
                    sWhatToDo = iLoc < 0 ? sCmdLine : Strings.Left(sCmdLine, iLoc);
                    sCmdLine = GetParam(sParameter);
                    iNext = Strings.InStr(sCmdLine, ">", Microsoft.VisualBasic.CompareMethod.Binary) + 1;
                    iLoc = Strings.InStr(iNext, sCmdLine, "|", Microsoft.VisualBasic.CompareMethod.Binary);
                    // These actions carry no agent ID, so the second field is the output folder.
                    sCaseDB = Strings.Mid(sCmdLine, iNext, iLoc - iNext);
                    iNext = iLoc + 1;
                    iLoc = Strings.InStr(iNext, sCmdLine, "|", Microsoft.VisualBasic.CompareMethod.Binary);
                    sOutputFolder = Strings.Mid(sCmdLine, iNext, iLoc - iNext);
                    iNext = iLoc + 1;
                    iLoc = Strings.InStr(iNext, sCmdLine, "|", Microsoft.VisualBasic.CompareMethod.Binary);
                    sCaseListFileName = Strings.Mid(sCmdLine, iNext, iLoc - iNext);
                }
            }
            /// <summary>
            /// Appends the text with no newline, so successive calls run together on one line.
            /// </summary>
            private object generateDebugfile(string filename, string mystring)
            {
                System.IO.File.AppendAllText(filename, mystring);
                return null;
            }
            /// <summary>
            /// Dispatches on the action stored by ParseCommandLineForRegression and returns it
            /// lowercased; only GetAgent and GetCase produce output, and the benchmark and test-run
            /// cases end without doing work.
            /// </summary>
            public string RegressionExecution()
            {
                string iRes = Conversions.ToString(IsRegression);
                switch (Strings.LCase(sWhatToDo))
                {
                    case var case1 when Operators.CompareString(case1, Strings.LCase("GetAgent"), false) == 0:
                        {
                            GenerateAgentList();
                            break;
                        }

                    case var case2 when Operators.CompareString(case2, Strings.LCase("GetCase"), false) == 0:
                        {
                            GenerateCaseList();
                            break;
                        }

                    case var case3 when Operators.CompareString(case3, Strings.LCase("DoBenchmark"), false) == 0:
                        {
                            break;
                        }

                    case var case4 when Operators.CompareString(case4, Strings.LCase("DoTestRun"), false) == 0:
                        {

                            break;
                        }
                }

                return Strings.LCase(sWhatToDo);
            }
            /// <summary>
            /// Writes one agent to Agents.lst in the working folder and always returns null;
            /// mydebug.fi gets a trace line before and after.
            /// </summary>
            private object GenerateAgentList()
            {
                object result = null;

                MiteTix.Utilities.UDTSortedList sortedList;
                var agentData = new QuoteSave();
                sortedList = new UDTSortedList();

                generateDebugfile(strWorkingPath + "mydebug.fi", "i am writinggenerateage");

                XmlWriter xtw;

                // Load errors are recorded and then cleared, so the list is still written when the
                // agent file cannot be read.
                try
                {
                    agentData.LoadFile(Agent_dat, SerializeFileType.Soap);
                }
                catch (Exception exc22)
                {
                    ProjectData.SetProjectError(exc22);
                    Exception ee = exc22;
                    ProjectData.ClearProjectError();
                }

                // The agent fields sit directly under the Agents root, with no per-agent element.
                xtw = System.Xml.XmlWriter.Create(strWorkingPath + AGENT_LIST);
                xtw.WriteStartDocument();
                xtw.WriteStartElement("Agents");

                xtw.WriteElementString("ID", "1");
                xtw.WriteElementString("Code", "011111");
                // AddObject is late-bound, so with string values this gives the AgentFName entry,
                // a space, and the AgentLName entry.
                xtw.WriteElementString("Name", Operators.AddObject(Operators.AddObject(agentData.ListArray["AgentFName"], " "), agentData.ListArray["AgentLName"]).ToString());

                xtw.WriteEndElement();

                xtw.WriteEndDocument();
                xtw.Flush();
                xtw.Close();
                xtw = null;
                generateDebugfile(strWorkingPath + "mydebug.fi", "i am done");
                return result;
            }

            private void GenerateCaseList()
            {
                string[] fileEntries;
                int iCount;
                var tempPath = Strings.Mid(sCaseListFileName, 1, sCaseListFileName.LastIndexOf("\\") + 1);
                var mysetting = new XmlWriterSettings();
                mysetting.Indent = true;
                mysetting.IndentChars = ("\t");
                // The list file is created before the agent file loads, so it exists even when
                // loading fails.
                var xtw = XmlWriter.Create(sCaseListFileName, mysetting);
                var agentData = new QuoteSave();
                try
                {
                    agentData.LoadFile(Agent_dat, SerializeFileType.Soap);
                }
                catch (Exception ee )
                {
                }
                iCount = 1;
                xtw.WriteStartDocument();
                xtw.WriteStartElement("CaseList");
                // Agent is the first child of CaseList, and the Quote elements follow it as
                // siblings.
                xtw.WriteStartElement("Agent");
                xtw.WriteElementString("ID", "1");
                xtw.WriteElementString("Code", "011111");
                xtw.WriteElementString("Name", Operators.AddObject(Operators.AddObject(agentData.ListArray["AgentFName"], " "), agentData.ListArray["AgentLName"]).ToString());
                xtw.WriteEndElement();
                fileEntries = Directory.GetFiles(tempPath == "" ? "." : tempPath);
                foreach (var fileName in fileEntries)
                {
                    // A case-sensitive match anywhere in the full path, so a folder name
                    // containing ".sav" also qualifies.
                    if (Strings.InStr(fileName, ".sav", Microsoft.VisualBasic.CompareMethod.Binary) != 0)
                    {
                        // LastIndexOf is 0-based, so adding 2 covers the 1-based offset and skips
                        // the backslash: for C:\cases\q1.sav the index is 8, Mid starts at 10,
                        // clamps the overlong length, and returns q1.sav.
                        object quoteName = Strings.Mid(fileName, fileName.LastIndexOf("\\") + 2, fileName.Length);
                        xtw.WriteStartElement("Quote");
                        // IDs run 1, 2, 3 in the order GetFiles returns the files, and every quote
                        // starts selected.
                        xtw.WriteElementString("ID", Conversions.ToString(iCount));
                        xtw.WriteElementString("Name", Conversions.ToString(quoteName));
                        xtw.WriteElementString("Selected", "1");
                        xtw.WriteEndElement();
                        iCount = iCount + 1;
                    }
                }
                xtw.WriteEndElement();
                xtw.WriteEndDocument();
                xtw.Flush();
                xtw.Close();
                xtw = null;
                fileEntries = null;
            }
            /// <summary>
            /// Deletes the .CSRComp file in sOutputFolder for each selected case in the case list
            /// file; if loading fails, the message goes to the console and the empty document
            /// yields no cases.
            /// </summary>
            private void GenerateCSRComp()
            {
                int iLook = 0;
                MapleRegressionManager.CaseInfo[] CaseList;
                XmlNodeList Node;
                string fFullpath;

                XmlDocument xDoc = new XmlDocument();
                try
                {
                    xDoc.Load(sCaseListFileName);
                }
                catch (Exception ee)
                {
                    Console.WriteLine(ee.Message.ToString());
                }

                Node = xDoc.GetElementsByTagName("Quote");
                // One slot per Quote element; zero elements give an empty array, and both loops
                // then do nothing.
                CaseList = new CaseInfo[Node.Count - 1 + 1];

                for (iLook = 0; iLook <= Node.Count - 1; iLook++)
                {
                    // Children are read by position, matching the ID, Name, Selected order
                    // GenerateCaseList writes; XmlDocument drops indentation whitespace by
                    // default, so these positions hold the elements.
                    CaseList[iLook].sCaseID = Node.Item(iLook).ChildNodes.Item(0).InnerText;
                    CaseList[iLook].sCaseName = Node.Item(iLook).ChildNodes.Item(1).InnerText;
                    CaseList[iLook].bCaseIncluded = Conversions.ToBoolean(Interaction.IIf(Operators.CompareString(Node.Item(iLook).ChildNodes.Item(2).InnerText, "1", false) == 0, true, false));
                }

                for (iLook = 0; iLook <= Information.UBound(CaseList, 1); iLook++)
                {
                    if (CaseList[iLook].bCaseIncluded == true)
                    {
                        // The file name uses the case ID, not the case name: ID 3 gives
                        // sOutputFolder\3.CSRComp.
                        fFullpath = sOutputFolder + "\\" + CaseList[iLook].sCaseID + ".CSRComp";
                        // Dir returns an empty string when no file matches, so only files that
                        // exist are deleted.
                        if (Operators.CompareString(FileSystem.Dir(fFullpath, FileAttribute.Normal), "", false) != 0)
                            FileSystem.Kill(fFullpath);
                    }
                }
            }
            /// <summary>
            /// Returns null for any argument.
            /// </summary>
            public object RetrieveQuote(object sCaseName)
            {
                return null;
            }
        }
    }
}
