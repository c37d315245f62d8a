/*
 * Runs QuoteSave's database save and load against copies of two database files in a fresh temp
 * folder, so the files beside the test assembly stay unchanged. Two saves check the numbering, and
 * a load checks the description and one field.
 */
using System;
using System.IO;
using MiteTix.Utilities;
using Xunit;

// The Jet OLE DB stand-in (stubs/OleDb) under 016 QuoteSave, on copies of the shipped
// maple.csm and agentclient.csm (bin/, made by data/Data.csproj).
public class OleDbDaoTests
{
    [Fact]
    public void SaveToDB_NumbersTheQuotesAndLoadsOneBack()
    {
        string dir = Path.Combine(Path.GetTempPath(), "oledb_" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        foreach (string file in new[] { "maple.csm", "agentclient.csm" })
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, file), Path.Combine(dir, file));
        string agentClient = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + dir + "\\agentclient.csm;";
        string maple = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + dir + "\\maple.csm;";

        var save = new QuoteSave();
        save.ListArray.Add("txtCurrSav", "25000");
        int first = 0, second = 0;
        // SaveToDB sets the quote number through the ref argument.
        save.SaveToDB(agentClient, maple, ref first, "First", "Jane", "Roy", 19600101);
        save.SaveToDB(agentClient, maple, ref second, "Second", "Jane", "Roy", 19600101);

        // Consecutive saves get consecutive numbers: if the first save is given 5, the second must
        // be 6.
        Assert.Equal(first + 1, second);
        var load = new QuoteSave();
        // Loading takes the folder and the maple connection string only, and looks up the number
        // that the first save returned.
        load.LoadFromDB(dir, maple, first);
        Assert.Equal("First|25000", load.descritpion + "|" + load.ListArray["txtCurrSav"]);
    }
}
