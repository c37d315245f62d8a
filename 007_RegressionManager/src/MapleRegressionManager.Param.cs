using System.IO;

namespace RegressionManager
{

    namespace RegressionManager
    {
        public partial class MapleRegressionManager
        {
            // The text of the Param file, e.g. "GetCase>CaseDB|sAgentID|txtFolderB|GetListFileName|".
            private string GetParam(string sParameter)
            {
                return File.ReadAllText(sParameter);
            }
        }
    }
}
