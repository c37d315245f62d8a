/*
 * Writes a Param file beside the MapleRegressionManager assembly. It checks that
 * ParseCommandLineForRegression("GetCase>") reads the "|"-separated values after that prefix into
 * the manager's fields. It then checks that RegressionExecution writes a case list.
 */
using System.IO;
using RegressionManager.RegressionManager;
using Xunit;

public class RegressionManagerTests
{
    [Fact]
    public void GetCaseReadsItsArgumentsFromParam()
    {
        var mgr = new MapleRegressionManager();
        string param = Path.Combine(Path.GetDirectoryName(typeof(MapleRegressionManager).Assembly.Location), "Param");
        // The line holds the prefix followed by four values, each ended by "|": case database,
        // agent ID, output folder and case-list file.
        File.WriteAllText(param, "GetCase>cases.csm|7|out|list.xml|\n");

        mgr.ParseCommandLineForRegression("GetCase>");

        Assert.True(mgr.IsRegression);
        Assert.Equal("cases.csm", mgr.sCaseDB);
        Assert.Equal("7", mgr.sAgentID);
        Assert.Equal("out", mgr.sOutputFolder);
        Assert.Equal("list.xml", mgr.sCaseListFileName);
        // Param is deleted before execution, so RegressionExecution works only from the fields
        // that were parsed.
        File.Delete(param);

        // A case list named without a folder lists the cases of the current folder.
        File.WriteAllText("a.sav", "");
        mgr.RegressionExecution();
        // a.sav and list.xml are relative paths, so both live in the current working directory.
        Assert.Contains("a.sav</Name>", File.ReadAllText("list.xml"));
        File.Delete("a.sav");
        File.Delete("list.xml");
    }
}
