/*
 * Saves two fields to a temp file in a chosen serialization mode, loads them into a new QuoteSave
 * and joins the values for comparison; only Soap is tested.
 */
using System;
using System.IO;
using MiteTix;
using MiteTix.Utilities;
using Xunit;

public class QuoteSaveTests
{
    private static string RoundTrip(SerializeFileType mode, out string fileText)
    {
        string file = Path.Combine(Path.GetTempPath(), "qs" + Guid.NewGuid().ToString("N") + ".sav");
        var save = new QuoteSave();
        save.ListArray.Add("txtClFName", "Jane");
        save.ListArray.Add("txtCurrSav", "25000");
        save.SaveToFile(file, mode);
        fileText = File.ReadAllText(file);

        var load = new QuoteSave();
        load.LoadFile(file, mode);
        // The key was saved as "txtClFName" and is read back as "TXTCLFNAME", so the test passes
        // only if lookups after loading ignore case.
        return (string)load.ListArray["TXTCLFNAME"] + "|" + (string)load.ListArray["txtCurrSav"];
    }

    [Fact]
    public void SoapRoundTrip()
    {
        string text;
        Assert.Equal("Jane|25000", RoundTrip(SerializeFileType.Soap, out text));
        // Checks that the file is a SOAP envelope, not just that the values come back.
        Assert.Contains("SOAP-ENV:Envelope", text);
    }
}
