/*
 * Drives chart drawing and chart-definition files end to end against real template files. Each
 * test makes its own temp folder and unpacks gzip-compressed templates from the test binary folder
 * into it. It then runs ChartBridgeII, CSCFile, CSCShow or the editor form on those copies and
 * checks what they produce. The assembly attribute makes the test classes run one after another.
 */
using System;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Windows.Forms;
using ChartFX.WinForms;
using DalviVan;
using MiteTix.Charts;
using Xunit;

// Windows Forms under Mono is used from one thread at a time: the test classes run one after the other.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

// Charts: 003 ChartBridgeII, 014 CSCShow / frmCSCEditor, 005 CSCFile, on the ChartFX stand-in and
// the shipped templates and graph rows (bin/*.dat, made by data/Data.proj).
public class ChartTests
{
    /// <summary>
    /// A GUID in "N" format (no hyphens) names the folder, so every call gets an empty directory of
    /// its own; nothing here deletes it afterwards.
    /// </summary>
    static string NewFolder()
    {
        string dir = Path.Combine(Path.GetTempPath(), "charts_" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        return dir;
    }

    // As the programs do with CMyXCeed.DoDecompress: a shipped .dat unpacked into the temp folder.
    static void Unpack(string datName, string target)
    {
        // The .dat is found beside the test assembly, not in the working directory, and must be
        // gzip data; File.Create overwrites an existing target.
        using (var src = new GZipStream(File.OpenRead(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, datName)), CompressionMode.Decompress))
        using (var dst = File.Create(target))
            src.CopyTo(dst);
    }

    /// <summary>
    /// Checks that an image is made and that its bytes depend on the 3D data: rising values and
    /// then falling values must give different files.
    /// </summary>
    [Fact]
    public void GenerateGraph3_DrawsTheSelectedColumnIntoTheImage()
    {
        string dir = NewFolder();
        Unpack("maplegraph.dat", Path.Combine(dir, "maplegraph.tmp"));
        Unpack("fv.dat", Path.Combine(dir, "fv.csc"));
        var calc = new double[3, 31, 24];
        var calc2D = new double[31, 24];
        var sel = new int[112, 3];
        // Index 0 is left at zero and indices 1 to 30 are filled: calc2D column 3 gets 41 to 70,
        // layer 0 column 6 of calc gets 1000 to 30000, and sel marks rows 1 to 30 in column 1.
        for (int i = 1; i <= 30; i++) { calc2D[i, 3] = 40 + i; calc[0, i, 6] = 1000 * i; sel[i, 1] = 1; }

        Func<byte[]> draw = () =>
        {
            // A new bridge is built for each draw, so the only difference between the two images
            // is the change made to calc.
            var bridge = new ChartBridgeII(dir + "\\", dir + "\\maplegraph.tmp", calc2D, 3);
            bridge.Set3DArray(calc);
            bridge.SetRowSelections(ref sel);
            string name = "rffv.jpg";
            // The name is passed by ref, and the file is read under whatever name it holds after
            // the call.
            Assert.Equal(1, bridge.GenerateGraph3(ref name, dir + "\\maplegraph.tmp"));
            // The Bitmap is disposed before the bytes are read, which releases its hold on the
            // file.
            using (var img = new System.Drawing.Bitmap(Path.Combine(dir, name))) Assert.Equal(390, img.Width);
            return File.ReadAllBytes(Path.Combine(dir, name));
        };
        byte[] rising = draw();
        // This reverses the series: row 1 goes from 1000 to 29000 and row 30 goes from 30000 to 0.
        for (int i = 1; i <= 30; i++) calc[0, i, 6] = 30000 - 1000 * i;
        Assert.NotEqual(rising, draw());
    }

    [Fact]
    public void CSCFile_WriteReadAndRestoreRedirect_ThroughCSCShow()
    {
        string dir = NewFolder();
        string main = Path.Combine(dir, "main.csc"), session = Path.Combine(dir, "main_s.csc");
        // The gallery "Bar|Line" is written as given; the check after reading shows how the "|"
        // part is handled.
        var csc = new CSCFile.CSCFile(main) { strChartTitle = "Main", strChartGallery = "Bar|Line", m_Series = new[] { new CSCFile.CSeries { strSeriesGallery = "Line" } } };
        Assert.True(csc.WriteCSCFile());
        csc.strChartTitle = "Session";
        csc.strRedirectAlias = "Scenario";
        csc.strRedirectCSCFile = session;
        // The second write sets a redirect alias and a redirect file, so the "Session" title
        // written here is only seen through the redirect.
        Assert.True(csc.WriteCSCFile());

        // The alias matches the one that was written, and reading then reports IsRedirected with
        // the session values.
        var read = new CSCFile.CSCFile(main) { strRedirectAlias = "Scenario" };
        Assert.True(read.ReadCSCFile());
        Assert.True(read.IsRedirected);
        Assert.Equal("Session", read.strChartTitle);
        Assert.Equal("Line", read.m_Series[0].strSeriesGallery);
        // A mixed chart's gallery is read without its "|" marker and what follows it.
        Assert.Equal("Bar", read.strChartGallery);

        // RestoreCSCFile returns 1, removes the session file, and leaves main reading unredirected
        // with its first title.
        Assert.Equal(1, new CSCShow().RestoreCSCFile(main));
        Assert.False(File.Exists(session));
        read = new CSCFile.CSCFile(main) { strRedirectAlias = "Scenario" };
        Assert.True(read.ReadCSCFile());
        Assert.False(read.IsRedirected);
        Assert.Equal("Main", read.strChartTitle);
    }

    [Fact]
    public void GetInfoFromCSCFile_ASecondDefinitionReplacesTheTitle()
    {
        // As the editor does: open one definition, then another, then save.
        string dir = NewFolder(), saved = Path.Combine(dir, "saved.csc");
        Unpack("dw.dat", Path.Combine(dir, "dw.csc"));
        Unpack("fv.dat", Path.Combine(dir, "fv.csc"));
        // Both loads and the save use the same chart variable, passed by ref, so the second file's
        // values land on top of the first.
        var chart = new Chart();
        CSCShow.GetInfoFromCSCFile(ref chart, Path.Combine(dir, "dw.csc"), "");
        CSCShow.GetInfoFromCSCFile(ref chart, Path.Combine(dir, "fv.csc"), "");
        CSCShow.WriteInfoToCSCFile(chart, saved, "");
        var read = new CSCFile.CSCFile(saved);
        Assert.True(read.ReadCSCFile());
        // "Fund Value" is what fv.dat holds; the dw.dat title must not survive the second load.
        Assert.Equal("Fund Value", read.strChartTitle);
    }

    [Fact]
    public void EditCSCFile_SaveCommandWritesTheFile()
    {
        string file = Path.Combine(NewFolder(), "edit.csc");
        Unpack("dw.dat", file);
        EventHandler idle = null;
        // EditCSCFile does not return until its editor closes, so the test acts on the form from
        // Application.Idle while that form's message loop runs.
        idle = (s, e) =>
        {
            Form editor = Application.OpenForms.OfType<frmCSCEditor>().FirstOrDefault();
            // Idle can fire before the editor exists or is shown; the handler waits until a
            // visible frmCSCEditor is open.
            if (editor == null || !editor.Visible) return;
            // The handler unsubscribes first, so the clicks happen once even though Idle keeps
            // firing.
            Application.Idle -= idle;
            try
            {
                // The user gives the chart a title, then presses Save CSC File and Exit.
                Chart chart = editor.Controls.OfType<Chart>().Single();
                chart.Titles.Add(new TitleDockable("Edited"));
                // Buttons are matched by Text across every ToolStrip on the chart; Single throws
                // if a label matches no button or more than one.
                var buttons = chart.Controls.OfType<ToolStrip>().SelectMany(t => t.Items.OfType<ToolStripButton>()).ToList();
                buttons.Single(b => b.Text == "Save CSC File").PerformClick();
                buttons.Single(b => b.Text == "Exit").PerformClick();
            }
            finally { editor.Close(); }
        };
        Application.Idle += idle;
        new CSCShow().EditCSCFile(file, "Scenario", "t", 2, 1, new[] { "a" }, new[] { "1", "2" }, new double[1, 2], 0, 0, 400, 300);

        // The file is read back only after the editor has closed, so it reflects what Save wrote.
        var saved = new CSCFile.CSCFile(file);
        Assert.True(saved.ReadCSCFile());
        Assert.Equal("Edited", saved.strChartTitle);
        // The saved definition holds 4 series.
        Assert.Equal(4, saved.m_Series.Length);
    }
}
