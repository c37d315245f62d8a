/*
 * Declares a chart contract in which each drawing or editing call takes a CSC file name and alias,
 * a title, point and series counts, legend texts, X-axis labels, a two-dimensional value grid and
 * a left/top/width/height box, and returns an int; System.IO supplies the MemoryStream type.
 */
using System.IO;

namespace DalviVan
{
    public interface ICSCShow
    {
        int ExportChartImage(string strCSCFileName, string strAliasName, string strImageFileName, string strChartTitle, int intPointsNumber, int intSeriesNumber, string[] strarrLengendText, string[] strarrAxisXLabel, double[,] dblarrValues, int lngLeft, int lngTop, int lngWidth, int lngHeight);
		/// <summary>
		/// The device context handle is passed as an int, and printing is signalled by an int
		/// rather than a bool.
		/// </summary>
		int PaintChartImage(string strCSCFileName, string strAliasName, int intHDC, string strChartTitle, int intPointsNumber, int intSeriesNumber, string[] strarrLengendText, string[] strarrAxisXLabel, double[,] dblarrValues, int lngLeft, int lngTop, int lngWidth, int lngHeight, int IsPrinting);
		/// <summary>
		/// Takes the same inputs as ExportChartImage, but the output target is a MemoryStream
		/// supplied by the caller instead of an image file name.
		/// </summary>
		int PaintChartImageToMemStream(string strCSCFileName, string strAliasName, MemoryStream memStream, string strChartTitle, int intPointsNumber, int intSeriesNumber, string[] strarrLengendText, string[] strarrAxisXLabel, double[,] dblarrValues, int lngLeft, int lngTop, int lngWidth, int lngHeight);
        int EditCSCFile(string strCSCFileName, string strAliasName, string strChartTitle, int intPointsNumber, int intSeriesNumber, string[] strarrLengendText, string[] strarrAxisXLabel, double[,] dblarrValues, int lngLeft, int lngTop, int lngWidth, int lngHeight);
        int RestoreCSCFile(string strCSCFileName);
		/// <summary>
		/// Returns void, so callers get no int result from it, unlike every other member here.
		/// </summary>
		void Test(string strCSCFileName, string strAliasName, string strImageFileName, string strChartTitle, int intPointsNumber, int intSeriesNumberlong, string[] strarrLengendText, string[] strarrAxisXLabel, double[,] dblarrValues, int lngLeft, int lngTop, int lngWidth, int lngHeight);
    }
}
