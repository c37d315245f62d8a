/*
 * Renders charts described by CSC settings files with ChartFX, and writes chart settings back to
 * such files. Each public render call takes the same path. GetInfoFromCSCFile loads the file into
 * the instance's chart and reports whether it was redirected. SetChartData then sizes the chart
 * and loads the title, values, axis labels and legend text. Last, the chart goes to an image file,
 * a device context or a caller's stream. WriteInfoToCSCFile turns chart properties into the
 * strings the reader converts back, so both sides must agree on every encoding. The static
 * IsTempCSC flag carries the redirect result from the reader to SetChartData.
 */
using System;
using System.Drawing;
using ChartFX.WinForms;
using ChartFX.WinForms.Adornments;
using System.IO;
using System.Drawing.Imaging;

namespace DalviVan
{
	/// <summary>
	/// Class to load and generate a chart
	/// </summary>
	public class CSCShow : ICSCShow
	{

		#region "Declarations"

		/// <summary>
		/// One chart object is reused by every call on this instance, so settings from an earlier
		/// file stay on it unless the next file overwrites them.
		/// </summary>
		private ChartFX.WinForms.Chart m_chart1;
		private ConditionalAttributes condition1;
		/// <summary>
		/// Static, so it is shared by all instances. GetInfoFromCSCFile's result is stored here and
		/// read by SetChartData. Constructing any instance resets it to false.
		/// </summary>
		public static bool IsTempCSC = false;

		#endregion

		#region "Constructors"

		/// <summary>
		/// Creates a chart with no conditional attributes.
		/// </summary>
		public CSCShow()
		{

			m_chart1 = new Chart();
			IsTempCSC = false;

		}

		/// <summary>
		/// Each given conditional attribute is added to the chart, and SetChartData recalculates
		/// them after loading values. A null array throws in the foreach.
		/// </summary>
		public CSCShow(ConditionalAttributes[] conditions)
		{

			m_chart1 = new Chart();

			foreach (ConditionalAttributes condition in conditions) {
				m_chart1.ConditionalAttributes.Add(condition);
			}
			IsTempCSC = false;

		}

		#endregion

		#region "Public Methods"

		private void InitializeComponent()
		{
		}

		/// <summary>
		/// Returns 1 after the image file is saved, or 0 if any step throws, because the catch
		/// swallows every exception. The CSC folder is everything before the last backslash. If
		/// there is none, LastIndexOf gives -1 and Substring(0, -1) throws, so the call returns 0
		/// before any chart work.
		/// </summary>
		public int ExportChartImage(string strCSCFileName, string strAliasName, string strImageFileName, string 
		strChartTitle, int intPointsNumber, int intSeriesNumber, string[] strarrLengendText, string[] 
		strarrAxisXLabel, double[,] dblarrValues, int lngLeft, int lngTop, int lngWidth, int lngHeight)
		{

			//pass variables to the chart object here.
			Bitmap objBitmap = null;
			// The metafile is exported into memory and reloaded as a Bitmap so it can be saved in
			// the format that the extension picks.
			MemoryStream msRet = null;
            
			try {

				string strFolderName = strCSCFileName.Substring(0, strCSCFileName.LastIndexOf("\\"));
				string strDebugFile = strFolderName + "\\debug.on";
				// Tracing is switched on only by a file named debug.on beside the CSC file. The
				// dump is appended to debug.dbg in the same folder.
				if (File.Exists(strDebugFile)) {

					string strDBGFile = strFolderName + "\\debug.dbg";

					using (StreamWriter objWriter = new StreamWriter(strDBGFile, true)) {
						// Each label is written with WriteLine and its value with Write, so every
						// value lands at the start of the next label's line.
						objWriter.WriteLine("FileName:");
						objWriter.Write(strCSCFileName);
						objWriter.WriteLine("Alias Name:");
						objWriter.Write(strAliasName);
						objWriter.WriteLine("Image file name");
						objWriter.Write(strImageFileName);
						objWriter.WriteLine("Chart Title");
						objWriter.Write(strChartTitle);
						objWriter.WriteLine("Number of Points: ");
						objWriter.Write(intPointsNumber);
						objWriter.WriteLine("Number of Series");
						objWriter.Write(intSeriesNumber);
						objWriter.WriteLine();

						for (int j = 0; j < intSeriesNumber; j++) {
							objWriter.Write(strarrLengendText[j]);
							objWriter.Write(" _ ");
						}
						objWriter.WriteLine();

						for (int k = 0; k < intPointsNumber; k++) {
							objWriter.Write(strarrAxisXLabel[k]);
							objWriter.Write(" _ ");
						}
						objWriter.WriteLine();

						// Values are dumped one row per point and one column per series, while the
						// array itself is indexed [series, point].
						for (int l = 0; l < intPointsNumber; l++) {
							for (int m = 0; m < intSeriesNumber; m++) {
								objWriter.Write(dblarrValues[m, l]);
								objWriter.Write("   ");
							}
							objWriter.WriteLine();
						}
						objWriter.Write(lngLeft);
						objWriter.WriteLine();
						objWriter.Write(lngTop);
						objWriter.WriteLine();
						objWriter.Write(lngWidth);
						objWriter.WriteLine();
						objWriter.Write(lngHeight);
						objWriter.WriteLine();
					}
				}

				// This must run before SetChartData. SetChartData reads IsTempCSC and writes
				// Titles[0], and both are set up here.
				IsTempCSC = GetInfoFromCSCFile(ref m_chart1, strCSCFileName, strAliasName);
				SetChartData(ref m_chart1, strChartTitle, intPointsNumber, intSeriesNumber, strarrLengendText, 
				strarrAxisXLabel, dblarrValues, lngLeft, lngTop, lngWidth, lngHeight);

				msRet = new MemoryStream();
				m_chart1.Export(FileFormat.Metafile, msRet);
				// The export leaves the stream positioned at its end, so it is rewound before the
				// Bitmap reads it.
				msRet.Position = 0;
				objBitmap = new Bitmap(msRet);

				// GDI+ takes the name as it is: the callers' "\" becomes this system's separator.
				strImageFileName = strImageFileName.Replace('\\', Path.DirectorySeparatorChar);
				// The extension is compared in upper case, so "chart.Jpg" saves as JPEG. With no
				// dot, ind is -1 and the whole name is compared, which falls to the default.
				int ind = strImageFileName.LastIndexOf(".");
				switch (strImageFileName.Substring(ind + 1).ToUpper()) {
					case "BMP":
						objBitmap.Save(strImageFileName, ImageFormat.Bmp);
						break;
					case "JPG":
						objBitmap.Save(strImageFileName, ImageFormat.Jpeg);
						break;
					case "JPEG":
						objBitmap.Save(strImageFileName, ImageFormat.Jpeg);
						break;
					case "GIF":
						objBitmap.Save(strImageFileName, ImageFormat.Gif);
						break;
					case "PNG":
						objBitmap.Save(strImageFileName, ImageFormat.Png);
						break;
					case "EMF":
						objBitmap.Save(strImageFileName, ImageFormat.Emf);
						break;
					case "EXIF":
						objBitmap.Save(strImageFileName, ImageFormat.Exif);
						break;
					case "ICO":
						objBitmap.Save(strImageFileName, ImageFormat.Icon);
						break;
					case "TIFF":
						objBitmap.Save(strImageFileName, ImageFormat.Tiff);
						break;
					case "TIF":
						objBitmap.Save(strImageFileName, ImageFormat.Tiff);
						break;
					case "WMF":
						objBitmap.Save(strImageFileName, ImageFormat.Wmf);
						break;
					// Unknown extensions are still saved, but as BMP content under the given name.
					default:
						objBitmap.Save(strImageFileName, ImageFormat.Bmp);
						break;
				}

				return 1;
			} catch {
				return 0;
			}
		}

		/// <summary>
		/// Paints the chart directly onto the device context whose handle is passed as an int.
		/// Returns 1 on success and 0 if any step throws.
		/// </summary>
		public int PaintChartImage(string strCSCFileName, string strAliasName, int intHDC, string 
		strChartTitle, int intPointsNumber, int intSeriesNumber, string[] strarrLengendText, string[] 
		strarrAxisXLabel, double[,] dblarrValues, int lngLeft, int lngTop, int lngWidth, int lngHeight, int 
		IsPrinting)
		{

			//pass variables to the chart object here.
			try {

				// Clears the values from the previous call before the new file and data are
				// applied.
				m_chart1.Data.Clear();
				IsTempCSC = GetInfoFromCSCFile(ref m_chart1, strCSCFileName, strAliasName);
				SetChartData(ref m_chart1, strChartTitle, intPointsNumber, intSeriesNumber, strarrLengendText, 
				strarrAxisXLabel, dblarrValues, lngLeft, lngTop, lngWidth, lngHeight);

				// SetChartData has just set Location and Size from lngLeft, lngTop, lngWidth and
				// lngHeight, so the chart is painted at exactly those bounds.
				Rectangle objR = new Rectangle(m_chart1.Location.X, m_chart1.Location.Y, 
				m_chart1.Size.Width, m_chart1.Size.Height);

				// A Graphics is wrapped around the caller's handle. ReleaseHdc is then called with
				// that same handle after painting.
				Graphics objG = Graphics.FromHdc((IntPtr)intHDC);
				m_chart1.Paint(objG, objR, default(PaintStyles));
				objG.ReleaseHdc((IntPtr)intHDC);

				return 1;
			} catch {
				return 0;
			}
		}

		/// <summary>
		/// Follows the same load-then-fill path as PaintChartImage. The chart is then exported as a
		/// metafile into the caller's stream, which the caller owns and reads. Returns 1 on success
		/// and 0 on any exception.
		/// </summary>
		public int PaintChartImageToMemStream(string strCSCFileName, string strAliasName, MemoryStream 
		memStream, string strChartTitle, int intPointsNumber, int intSeriesNumber, string[] 
		strarrLengendText, string[] strarrAxisXLabel, double[,] dblarrValues, int lngLeft, int lngTop, int 
		lngWidth, int lngHeight)
		{

			//pass variables to the chart object here.
			try {

				m_chart1.Data.Clear();
				IsTempCSC = GetInfoFromCSCFile(ref m_chart1, strCSCFileName, strAliasName);
				SetChartData(ref m_chart1, strChartTitle, intPointsNumber, intSeriesNumber, strarrLengendText, 
				strarrAxisXLabel, dblarrValues, lngLeft, lngTop, lngWidth, lngHeight);

				Rectangle objR = new Rectangle(m_chart1.Location.X, m_chart1.Location.Y, 
				m_chart1.Size.Width, m_chart1.Size.Height);

				// The export size is taken from the requested width and height. For example, 400
				// by 300 gives a 400x300 metafile.
				m_chart1.ExportImageSize = new Size(lngWidth, lngHeight);
				m_chart1.Export(ChartFX.WinForms.FileFormat.Metafile, memStream);

				return 1;
			} catch {
				return 0;
			}
		}

		/// <summary>
		/// Opens the editor form modally with no chart data. The call blocks until the form closes
		/// and then always returns 1.
		/// </summary>
		public int EditCSCFile()
		{

			frmCSCEditor frm = new frmCSCEditor();
			frm.ShowDialog();

			return 1;
		}

		/// <summary>
		/// Passes the file, the alias and the full data set to the editor form field by field, then
		/// shows it modally. Always returns 1 once the form closes.
		/// </summary>
		public int EditCSCFile(string strCSCFileName, string strAliasName, string strChartTitle, int 
		intPointsNumber, int intSeriesNumber, string[] strarrLengendText, string[] strarrAxisXLabel, double[,] 
		dblarrValues, int lngLeft, int lngTop, int lngWidth, int lngHeight)
		{

			frmCSCEditor frm = new frmCSCEditor();

			frm.strCSCFileName = strCSCFileName;
			frm.strAliasName = strAliasName;
			frm.strChartTitle = strChartTitle;
			frm.intPointsNumber = intPointsNumber;
			frm.intSeriesNumber = intSeriesNumber;
			frm.strarrLengendText = strarrLengendText;
			frm.strarrAxisXLabel = strarrAxisXLabel;
			frm.dblarrValues = dblarrValues;
			frm.lngLeft = lngLeft;
			frm.lngTop = lngTop;
			frm.lngWidth = lngWidth;
			frm.lngHeight = lngHeight;
			// The form is widened past the chart width; for example, a 600-pixel chart gives a
			// 618-pixel form.
			frm.Width = lngWidth + 18;

			frm.ShowDialog();

			return 1;
		}

		/// <summary>
		/// Hands the restore to CSCFile for the given file name and always returns 1.
		/// </summary>
		public int RestoreCSCFile(string strCSCFileName)
		{
			new CSCFile.CSCFile(strCSCFileName).RestoreCSCFile();
			return 1;
		}

		#endregion

		#region "functions and subs"

		//Return True if the CSC was redirected
		public static bool GetInfoFromCSCFile(ref ChartFX.WinForms.Chart chart1, string strCSCFileName, string 
		strAliasName)
		{

			// The alias is set before ReadCSCFile runs, and the return value comes from the
			// reader's IsRedirected. Every setting is a string converted with Convert, so a
			// malformed value throws out of this method. The public render calls turn that into a
			// 0.
			CSCFile.CSCFile myCSC = new CSCFile.CSCFile(strCSCFileName);
			myCSC.strRedirectAlias = strAliasName;
			myCSC.ReadCSCFile();

			//set properties for the chart here
			chart1.Gallery = DalviVan.CSCShow.GetGalaryInt(myCSC.strChartGallery);

			chart1.AllSeries.PointLabels.Visible = Convert.ToBoolean(myCSC.strChartPointLabels);
			chart1.AllSeries.FillMode = (ChartFX.WinForms.FillMode)Convert.ToInt16(myCSC.strChartFillScheme);
			chart1.AllSeries.Border.Visible = Convert.ToBoolean(myCSC.strChartBorder);
			chart1.AllSeries.Border.Effect = (BorderEffect)Convert.ToInt16(myCSC.strChartBorderEffect);
			chart1.AllSeries.Border.Color = Color.FromArgb(Convert.ToInt32(myCSC.strChartBorderColor));
			chart1.AllSeries.Line.Style = (System.Drawing.Drawing2D.DashStyle)Convert.ToInt16(myCSC.strChartBorderStyle);
		chart1.AllSeries.Line.Width = Convert.ToInt16(myCSC.strChartBorderWeight);
			chart1.AllSeries.Volume = Convert.ToInt16(myCSC.strChartBarGapWidth);
			// A stored bar shape of 32 is mapped to shape 0. Any other number is cast straight to
			// BarShape.
			if (Convert.ToInt16(myCSC.strChartBarShape) == 32) {
				chart1.AllSeries.BarShape = (BarShape)0;
			} else {
				chart1.AllSeries.BarShape = (BarShape)Convert.ToInt16(myCSC.strChartBarShape);
			}
			chart1.AllSeries.MarkerShape = (MarkerShape)Convert.ToInt16(myCSC.strChartLineMarkerShape);
			chart1.AllSeries.MarkerSize = Convert.ToInt16(myCSC.strChartLineMarkerSize);

			// The background is always the system control color. It is not read from the file,
			// even though WriteInfoToCSCFile stores strChartColorsBackground.
			SolidBackground objBackSB = new SolidBackground();
			objBackSB.Color = System.Drawing.SystemColors.Control;
			chart1.Background = objBackSB;
			chart1.PlotAreaColor = Color.FromArgb(Convert.ToInt32(myCSC.strChartColorsChartBox));
			chart1.AxesStyle = (AxesStyle)Convert.ToInt16(myCSC.strChartEffectsAxes);
			// Antialiasing is stored as the number 11 for on. Any other number means off, and
			// WriteInfoToCSCFile writes "11" or "0" to match.
			if (Convert.ToInt16(myCSC.strChartEffectsAntiAliasing) == 11) {
				chart1.Antialiasing = true;
			} else {
				chart1.Antialiasing = false;
			}
			chart1.View3D.Cluster = Convert.ToBoolean(myCSC.strChartCluster);
			// Enabled is assigned twice. The later value, from strChartThreeDRotatedView, is the
			// one left on the chart.
			chart1.View3D.Enabled = Convert.ToBoolean(myCSC.strChartThreeD);
			chart1.View3D.AngleX = Convert.ToInt16(myCSC.strChartThreeDRotatedViewX);
			chart1.View3D.AngleY = Convert.ToInt16(myCSC.strChartThreeDRotatedViewY);
			chart1.View3D.Enabled = Convert.ToBoolean(myCSC.strChartThreeDRotatedView);

			chart1.Font = new Font(myCSC.strChartFontName, Convert.ToSingle(myCSC.strChartFontSize), 
			(FontStyle)Convert.ToInt16(myCSC.strChartFontStyle));
			// Only these two palette names are translated. Any other stored palette leaves the
			// chart's current palette unchanged.
			if (myCSC.strChartColorsPalette.Equals("Default.EarthTones")) {
				chart1.Palette = "ChartFX6.EarthTones";
			} else if (myCSC.strChartColorsPalette.Equals("Default.Windows")) {
				chart1.Palette = "ChartFX6.Windows";
			}

			//add chart title
			TitleDockable objTitle = new TitleDockable(myCSC.strChartTitle);
			objTitle.Font = new Font(myCSC.strChartTitleFontName, Convert.ToSingle(myCSC.strChartTitleFontSize), 
			(FontStyle)Convert.ToInt16(myCSC.strChartTitleFontStyle));
			// The title replaces any earlier one. SetChartData and WriteInfoToCSCFile only ever use
			// Titles[0].
			chart1.Titles.Clear();
			chart1.Titles.Add(objTitle);

			//do the legend
			chart1.LegendBox.Visible = Convert.ToBoolean(myCSC.strLegendBoxShowMe);
			// Layout, border and docking of the legend are fixed here. Only its visibility and
			// font come from the file.
			chart1.LegendBox.ContentLayout = ContentLayout.Staggered;
			chart1.LegendBox.PlotAreaOnly = false;
			chart1.LegendBox.Border = DockBorder.None;
			chart1.LegendBox.Dock = DockArea.Right;
			chart1.LegendBox.Font = new Font(myCSC.strLegendBoxFontName, 
			Convert.ToSingle(myCSC.strLegendBoxFontSize), (FontStyle)Convert.ToInt16(myCSC.strLegendBoxFontStyle));
	
			//do the Y Axes
			chart1.AxisY.Grids.Major.Visible = Convert.ToBoolean(myCSC.strAxesYGrid);

			chart1.AxisY.Grids.Major.TickMark = (TickMark)Convert.ToInt16(myCSC.strAxesYTickMark);
			chart1.AxisY.Grids.Major.Line.Color = Color.FromArgb(Convert.ToInt32(myCSC.strAxesYColor));

			chart1.AxisY.Grids.Major.Line.Style = (System.Drawing.Drawing2D.DashStyle)Convert.ToInt16(myCSC.strAxesYStyle);
		chart1.AxisY.Grids.Major.Line.Width = Convert.ToInt16(myCSC.strAxesYWeight);
			chart1.AxisY.Grids.Interlaced = Convert.ToBoolean(myCSC.strAxesYInterLanced);
			chart1.AxisY.LabelsFormat.Decimals = Convert.ToInt16(myCSC.strAxesYScaleDecimal);
			chart1.AxisY.LabelsFormat.Format = (AxisFormat)Convert.ToInt16(myCSC.strAxesYScaleFormat);
			// The logarithmic setting is read as a double and used directly as the log base.
			chart1.AxisY.LogBase = Convert.ToDouble(myCSC.strAxesYLogarithmic);
			chart1.AxisY.LabelAngle = Convert.ToInt16(myCSC.strAxesYLabelsAngle);
			chart1.AxisY.Staggered = Convert.ToBoolean(myCSC.strAxesYLabelsStaggered);
			chart1.AxisY.Font = new Font(myCSC.strAxesYLabelsFontName, Convert.ToSingle(myCSC.strAxesYLabelsFontSize), 
			(FontStyle)Convert.ToInt16(myCSC.strAxesYLabelsFontStyle));
			
			//do the X Axes
			chart1.AxisX.Grids.Major.Visible = Convert.ToBoolean(myCSC.strAxesXGrid);
			// The stored "vertical labels" value is used as the X axis label angle in degrees.
			chart1.AxisX.LabelAngle = Convert.ToInt16(myCSC.strAxesXVerticalLabels);
			chart1.AxisX.Staggered = Convert.ToBoolean(myCSC.strAxesXStaggered);
			chart1.AxisX.Font = new Font(myCSC.strAxesXLabelsFontName, Convert.ToSingle(myCSC.strAxesXLabelsFontSize), 
			(FontStyle)Convert.ToInt16(myCSC.strAxesXLabelsFontStyle));

			//assign borders
			chart1.Border = new SimpleBorder(SimpleBorderType.None);

			//set the series properties here
			int intNumberSeries = myCSC.m_Series.GetLength(0);
			// When the file has no series, the existing series are not cleared, but the data
			// series count below still becomes 0.
			if (intNumberSeries > 0) {
				chart1.Series.Clear();
			}
			// The series count is set after the Clear and before indexing Series[i] below, so
			// every index up to intNumberSeries - 1 exists.
			chart1.Data.Series = intNumberSeries;
			for (int i = 0; i < intNumberSeries; i++) {
				// Each series' gallery string goes through GetGalaryInt, so an unknown name draws
				// as Bar.
				chart1.Series[i].Gallery = DalviVan.CSCShow.GetGalaryInt(myCSC.m_Series[i].strSeriesGallery);
				chart1.Series[i].PointLabels.Visible = Convert.ToBoolean(myCSC.m_Series[i].strSeriesPointLabels);
				chart1.Series[i].FillMode = (ChartFX.WinForms.FillMode)Convert.ToInt16(myCSC.m_Series[i].strSeriesFillScheme);
				chart1.Series[i].Border.Visible = Convert.ToBoolean(myCSC.m_Series[i].strSeriesBorder);
				chart1.Series[i].Border.Effect = (BorderEffect)Convert.ToInt16(myCSC.m_Series[i].strSeriesBorderEffect);
				chart1.Series[i].Border.Color = Color.FromArgb(Convert.ToInt32(myCSC.m_Series[i].strSeriesBorderColor));
				chart1.Series[i].Line.Style = (System.Drawing.Drawing2D.DashStyle)Convert.ToInt16(myCSC.m_Series[i].strSeriesBorderStyle);
				chart1.Series[i].Line.Width = Convert.ToInt16(myCSC.m_Series[i].strSeriesBorderWeight);
				chart1.Series[i].Volume = Convert.ToInt16(myCSC.m_Series[i].strSeriesBarGapWidth);
				chart1.Series[i].BarShape = (BarShape)Convert.ToInt16(myCSC.m_Series[i].strSeriesBarShape);
				chart1.Series[i].MarkerShape = (MarkerShape)Convert.ToInt16(myCSC.m_Series[i].strSeriesLineMarkerShape);
				chart1.Series[i].MarkerSize = Convert.ToInt16(myCSC.m_Series[i].strSeriesLineMarkerSize);
				chart1.Series[i].Color = Color.FromArgb(Convert.ToInt32(myCSC.m_Series[i].strSeriesFillColor));
				chart1.Series[i].Stacked = Convert.ToBoolean(myCSC.m_Series[i].strSeriesStacked);
			}
			// True means the settings came through a redirect. The callers store this in
			// IsTempCSC, which decides whether the caller's title overrides the file's.
			return myCSC.IsRedirected;

		}

		/// <summary>
		/// Builds a fresh SeriesAttributes for each CSC series and appends it after clearing the
		/// chart's series. It sets the same properties as GetInfoFromCSCFile's loop except Stacked.
		/// </summary>
		private static void SetSeriaProperties(ref ChartFX.WinForms.Chart chart1, ref CSCFile.CSCFile myCSC)
		{

			int intNumberSeries = myCSC.m_Series.GetLength(0);
			
			if (intNumberSeries > 0) {
				chart1.Series.Clear();
			}
			for (int i = 0; i < intNumberSeries; i++) {
				SeriesAttributes objSeries = new SeriesAttributes();

				objSeries.Gallery = DalviVan.CSCShow.GetGalaryInt(myCSC.m_Series[i].strSeriesGallery);
				objSeries.PointLabels.Visible = Convert.ToBoolean(myCSC.m_Series[i].strSeriesPointLabels);
				objSeries.FillMode = (ChartFX.WinForms.FillMode)Convert.ToInt16(myCSC.m_Series[i].strSeriesFillScheme);
				objSeries.Border.Visible = Convert.ToBoolean(myCSC.m_Series[i].strSeriesBorder);
				objSeries.Border.Effect = (BorderEffect)Convert.ToInt16(myCSC.m_Series[i].strSeriesBorderEffect);
				objSeries.Border.Color = Color.FromArgb(Convert.ToInt32(myCSC.m_Series[i].strSeriesBorderColor));
				objSeries.Line.Style = (System.Drawing.Drawing2D.DashStyle)Convert.ToInt16(myCSC.m_Series[i].strSeriesBorderStyle);
				objSeries.Line.Width = Convert.ToInt16(myCSC.m_Series[i].strSeriesBorderWeight);
				objSeries.Volume = Convert.ToInt16(myCSC.m_Series[i].strSeriesBarGapWidth);
				objSeries.BarShape = (BarShape)Convert.ToInt16(myCSC.m_Series[i].strSeriesBarShape);
				objSeries.MarkerShape = (MarkerShape)Convert.ToInt16(myCSC.m_Series[i].strSeriesLineMarkerShape);
				objSeries.MarkerSize = Convert.ToInt16(myCSC.m_Series[i].strSeriesLineMarkerSize);
				objSeries.Color = Color.FromArgb(Convert.ToInt32(myCSC.m_Series[i].strSeriesFillColor));

				chart1.Series.Add(objSeries);
			}
		}

		/// <summary>
		/// Reverses the series loop of GetInfoFromCSCFile, replacing the file's series array with
		/// one entry per chart series. Booleans are stored as "True" or "False", which
		/// Convert.ToBoolean reads back. Enums are stored as their integer values.
		/// </summary>
		private static void WriteSeriesToCSC(ref CSCFile.CSCFile myCSC, ref Chart chartParam)
		{

			int intNumberSeries = chartParam.Series.Count;
			ChartFX.WinForms.SeriesAttributesCollection colSeries = chartParam.Series;
			myCSC.m_Series = new CSCFile.CSeries[intNumberSeries];

			for (int i = 0; i < intNumberSeries; i++) {
				CSCFile.CSeries objSeria = new CSCFile.CSeries();
				objSeria.strSeriesGallery = GetGalaryStr(colSeries[i].Gallery);
				objSeria.strSeriesPointLabels = colSeries[i].PointLabels.Visible.ToString();
				objSeria.strSeriesFillScheme = ((int)(colSeries[i].FillMode)).ToString();
				objSeria.strSeriesBorder = colSeries[i].Border.Visible.ToString();
				objSeria.strSeriesBorderEffect = ((int)(colSeries[i].Border.Effect)).ToString();
				// Colors are stored as signed ARGB integers. Opaque red, 0xFFFF0000, becomes
				// "-65536", and Color.FromArgb turns it back into the same color.
				objSeria.strSeriesBorderColor = Convert.ToString(colSeries[i].Border.Color.ToArgb());
				objSeria.strSeriesBorderStyle = ((int)(colSeries[i].Line.Style)).ToString();
				objSeria.strSeriesBorderWeight = colSeries[i].Line.Width.ToString();
			objSeria.strSeriesBarGapWidth = colSeries[i].Volume.ToString();
			objSeria.strSeriesBarShape = ((int)(colSeries[i].BarShape)).ToString();
			objSeria.strSeriesLineMarkerShape = ((int)(colSeries[i].MarkerShape)).ToString();
			objSeria.strSeriesLineMarkerSize = colSeries[i].MarkerSize.ToString();
				objSeria.strSeriesFillColor = colSeries[i].Color.ToArgb().ToString();
				objSeria.strSeriesStacked = colSeries[i].Stacked.ToString();
				myCSC.m_Series[i] = objSeria;
			}

		}

		/// <summary>
		/// Only allocates the series array when the chart has series. The new entries are left
		/// null, and a count of 0 leaves any existing array as it was.
		/// </summary>
		private void WriteSeries(ref CSCFile.CSCFile myCSC, ref Chart objChart1)
		{
			int intNumberSeries = objChart1.Series.Count;
			if (intNumberSeries > 0) {
				myCSC.m_Series = new CSCFile.CSeries[intNumberSeries];
			}
		}

		/// <summary>
		/// Builds a new CSCFile from the chart's current properties and writes it. The chart must
		/// have at least one title, because Titles[0] is read. strRedirectSeed must not be null,
		/// because its Length is read.
		/// </summary>
		public static void WriteInfoToCSCFile(ChartFX.WinForms.Chart chart1, string strCSCFileName, string 
		strRedirectSeed)
		{

			CSCFile.CSCFile myCSC = new CSCFile.CSCFile();

			myCSC.strCSCFileName = strCSCFileName;
			myCSC.strRedirectAlias = strRedirectSeed;
			// An empty seed stores no redirect file. Otherwise the target name is the CSC name
			// with the seed inserted before its last four characters.
			myCSC.strRedirectCSCFile = (strRedirectSeed.Length == 0 ? 
			"" : //No Redirection needed
			GenerateTempCSCFileName(strCSCFileName, strRedirectSeed));
			myCSC.strChartGallery = GetGalaryStr(chart1.Gallery);
			myCSC.strChartPointLabels = chart1.AllSeries.PointLabels.Visible.ToString();
			myCSC.strChartFillScheme = ((int)(chart1.AllSeries.FillMode)).ToString();
			myCSC.strChartBorder = chart1.AllSeries.Border.Visible.ToString();
			myCSC.strChartBorderEffect = ((int)(chart1.AllSeries.Border.Effect)).ToString();
			myCSC.strChartBorderColor = Convert.ToString(chart1.AllSeries.Border.Color.ToArgb());
			myCSC.strChartBorderStyle = ((int)(chart1.AllSeries.Line.Style)).ToString();
			myCSC.strChartBorderWeight = chart1.AllSeries.Line.Width.ToString();
			myCSC.strChartBarGapWidth = chart1.AllSeries.Volume.ToString();
			myCSC.strChartBarShape = ((int)(chart1.AllSeries.BarShape)).ToString();
			myCSC.strChartLineMarkerShape = ((int)(chart1.AllSeries.MarkerShape)).ToString();
			myCSC.strChartLineMarkerSize = chart1.AllSeries.MarkerSize.ToString();
			// The palette is stored under its own name, while the reader only translates the
			// "Default.EarthTones" and "Default.Windows" names.
			myCSC.strChartColorsPalette = chart1.Palette.ToString();
			myCSC.strChartColorsBackground = Convert.ToString(chart1.BackColor.ToArgb());
			myCSC.strChartColorsChartBox = Convert.ToString(chart1.PlotAreaColor.ToArgb());
			myCSC.strChartEffectsStacked = ((int)chart1.AllSeries.Stacked).ToString();
			myCSC.strChartEffectsAxes = ((int)(chart1.AxesStyle)).ToString();
			if (chart1.Antialiasing) {
				myCSC.strChartEffectsAntiAliasing = "11";
			} else {
				myCSC.strChartEffectsAntiAliasing = "0";
			}
			myCSC.strChartCluster = chart1.View3D.Cluster.ToString();
			myCSC.strChartThreeD = chart1.View3D.Enabled.ToString();
			// Both 3D fields are written from the same Enabled value. The reader lets the second
			// one decide Enabled.
			myCSC.strChartThreeDRotatedView = chart1.View3D.Enabled.ToString();
			myCSC.strChartThreeDRotatedViewX = chart1.View3D.AngleX.ToString();
			myCSC.strChartThreeDRotatedViewY = chart1.View3D.AngleY.ToString();
			myCSC.strChartFontName = chart1.Font.Name.ToString();
			myCSC.strChartFontSize = chart1.Font.Size.ToString();
			// Font styles are stored as the integer value of the FontStyle flags. For example,
			// Bold | Italic is 3, which the reader casts back to FontStyle.
			myCSC.strChartFontStyle = Convert.ToInt16(chart1.Font.Style).ToString();
			myCSC.strChartTitle = chart1.Titles[0].Text;
			myCSC.strChartTitleFontName = chart1.Titles[0].Font.Name.ToString();
			myCSC.strChartTitleFontSize = chart1.Titles[0].Font.Size.ToString();
			myCSC.strChartTitleFontStyle = Convert.ToInt16(chart1.Titles[0].Font.Style).ToString();
			myCSC.strLegendBoxShowMe = chart1.LegendBox.Visible.ToString();
			myCSC.strLegendBoxDocked = Convert.ToInt16(chart1.LegendBox.Dock).ToString();
			myCSC.strLegendBoxFontName = chart1.LegendBox.Font.Name.ToString();
			myCSC.strLegendBoxFontSize = chart1.LegendBox.Font.Size.ToString();
			myCSC.strLegendBoxFontStyle = Convert.ToInt16(chart1.LegendBox.Font.Style).ToString();
			myCSC.strAxesYGrid = chart1.AxisY.Grids.Major.Visible.ToString();
			myCSC.strAxesYTickMark = ((int)(chart1.AxisY.Grids.Major.TickMark)).ToString();
			myCSC.strAxesYColor = chart1.AxisY.Grids.Major.Line.Color.ToArgb().ToString();
			myCSC.strAxesYStyle = ((int)(chart1.AxisY.Grids.Major.Line.Style)).ToString();
			myCSC.strAxesYWeight = chart1.AxisY.Grids.Major.Line.Width.ToString();
			myCSC.strAxesYInterLanced = chart1.AxisY.Grids.Interlaced.ToString();
			myCSC.strAxesYScaleDecimal = chart1.AxisY.LabelsFormat.Decimals.ToString();
			myCSC.strAxesYScaleFormat = ((int)(chart1.AxisY.LabelsFormat.Format)).ToString();
			myCSC.strAxesYLogarithmic = chart1.AxisY.LogBase.ToString();
			myCSC.strAxesYLabelsAngle = chart1.AxisY.LabelAngle.ToString();
			myCSC.strAxesYLabelsStaggered = chart1.AxisY.Staggered.ToString();
			myCSC.strAxesYLabelsFontName = chart1.AxisY.Font.Name.ToString();
			myCSC.strAxesYLabelsFontSize = chart1.AxisY.Font.Size.ToString();
			myCSC.strAxesYLabelsFontStyle = Convert.ToInt16(chart1.AxisY.Font.Style).ToString();
			myCSC.strAxesXGrid = chart1.AxisX.Grids.Major.Visible.ToString();
			myCSC.strAxesXVerticalLabels = chart1.AxisX.LabelAngle.ToString();
			myCSC.strAxesXStaggered = chart1.AxisX.Staggered.ToString();
			myCSC.strAxesXLabelsFontName = chart1.AxisX.Font.Name.ToString();
			myCSC.strAxesXLabelsFontSize = chart1.AxisX.Font.Size.ToString();
			myCSC.strAxesXLabelsFontStyle = Convert.ToInt16(chart1.AxisX.Font.Style).ToString();
			// Series are written last, after every chart-wide field, and then the whole record is
			// saved in one WriteCSCFile call.
			WriteSeriesToCSC(ref myCSC, ref chart1);

			myCSC.WriteCSCFile();
		}

		/// <summary>
		/// Needs Titles[0] to exist, which GetInfoFromCSCFile provides. dblarrValues is indexed
		/// [series, point] and must hold at least intSeriesNumber by intPointsNumber entries. The
		/// label and legend arrays must cover those counts.
		/// </summary>
		public static void SetChartData(ref ChartFX.WinForms.Chart chart1, string strChartTitle, int 
		intPointsNumber, int intSeriesNumber, string[] strarrLengendText, string[] strarrAxisXLabel, double[,] 
		dblarrValues, int lngLeft, int lngTop, int lngWidth, int lngHeight)
		{

			chart1.Location = new Point(lngLeft, lngTop);
			chart1.Size = new Size(lngWidth, lngHeight);

			// Without a redirect, the caller's title always wins. With a redirect, the file's
			// title is kept unless it is blank.
			if (!IsTempCSC) {
				chart1.Titles[0].Text = strChartTitle;
			}

			//If user did not specify a Chart Title, then always use the Application Chart title
			if (chart1.Titles[0].Text.Trim().Length == 0) {
				chart1.Titles[0].Text = strChartTitle;
			}

			// Setting both data dimensions before writing Y values makes every [j, i] index and
			// Series[j] valid.
			chart1.Data.Series = intSeriesNumber;
			chart1.Data.Points = intPointsNumber;
			for (int i = 0; i < intPointsNumber; i++) {
				for (int j = 0; j < intSeriesNumber; j++) {
					chart1.Data.Y[j, i] = dblarrValues[j, i];
					// Negative values in a Scatter series are hidden rather than dropped. A value
					// of -1 at point 2 becomes a transparent point with no border.
					if (chart1.Series[j].Gallery == Gallery.Scatter && dblarrValues[j, i] < 0) {
						chart1.Points[j, i].Color = Color.Transparent;
						chart1.Points[j, i].Border.Visible = false;
					}
				}
				chart1.AxisX.Labels[i] = strarrAxisXLabel[i];
			}
			// Conditional attributes are recalculated only after all values are loaded, so their
			// conditions test the new data.
			chart1.ConditionalAttributes.Recalculate();

			for (int i = 0; i < intSeriesNumber; i++) {
				chart1.Series[i].Text = strarrLengendText[i];
			}

		}

		/// <summary>
		/// Needs a name of at least four characters, or Insert throws. "C:\a\chart.csc" with seed
		/// "X" has length 14, so the seed is inserted at index 10, giving "C:\a\chartX.csc".
		/// </summary>
		public static string GenerateTempCSCFileName(string strCurrCSC, string strRedirectSeed)
		{
			//Insert the redirect seed right before the file extension (".csc")
			string strTempCSC = strCurrCSC;
			strTempCSC = strTempCSC.Insert(strTempCSC.Length-4, strRedirectSeed);
			return strTempCSC;

		}

		/// <summary>
		/// Maps stored gallery names to ChartFX galleries. It must stay the exact inverse of
		/// GetGalaryStr, for example "Line" to Lines and "Candlestick" to Financial. Any unmatched
		/// name, including null, gives Bar.
		/// </summary>
		private static ChartFX.WinForms.Gallery GetGalaryInt(string strChartGallary)
		{

			switch (strChartGallary) {
				case "Bar":
					return Gallery.Bar;
				case "Line":
					return Gallery.Lines;
				case "Area":
					return Gallery.Area;
				case "Bubble":
					return Gallery.Bubble;
				case "Candlestick":
					return Gallery.Financial;
				case "Contour":
					return Gallery.Contour;
				case "Cube":
					return Gallery.Cube;
				case "Curve":
					return Gallery.Curve;
				case "CurveArea":
					return Gallery.CurveArea;
				case "Doughnut":
					return Gallery.Doughnut;
				case "Gantt":
					return Gallery.Gantt;
				case "HiLowClose":
					return Gallery.HiLow;
				case "OpenHiLowClose":
					return Gallery.HiLowOpenClose;
				case "Pareto":
					return Gallery.Pareto;
				case "Pie":
					return Gallery.Pie;
				case "Pyramid":
					return Gallery.Pyramid;
				case "Radar":
					return Gallery.Radar;
				case "Scatter":
					return Gallery.Scatter;
				case "Step":
					return Gallery.Step;
				case "Surface":
					return Gallery.Surface;
				default:
					return Gallery.Bar;
			}
		}

		/// <summary>
		/// Inverse of GetGalaryInt. A gallery without a case here is stored as "Bar" and reloads as
		/// a bar chart.
		/// </summary>
		public static string GetGalaryStr(ChartFX.WinForms.Gallery intChartGallary)
		{
            switch (intChartGallary) {
				case Gallery.Bar:
					return "Bar";
				case Gallery.Lines:
					return "Line";
				case Gallery.Area:
					return "Area";
				case Gallery.Bubble:
					return "Bubble";
				case Gallery.Financial:
					return "Candlestick";
				case Gallery.Contour:
					return "Contour";
				case Gallery.Cube:
					return "Cube";
				case Gallery.Curve:
					return "Curve";
				case Gallery.CurveArea:
					return "CurveArea";
				case Gallery.Doughnut:
					return "Doughnut";
				case Gallery.Gantt:
					return "Gantt";
				case Gallery.HiLow:
					return "HiLowClose";
				case Gallery.HiLowOpenClose:
					return "OpenHiLowClose";
				case Gallery.Pareto:
					return "Pareto";
				case Gallery.Pie:
					return "Pie";
				case Gallery.Pyramid:
					return "Pyramid";
				case Gallery.Radar:
					return "Radar";
				case Gallery.Scatter:
					return "Scatter";
				case Gallery.Step:
					return "Step";
				case Gallery.Surface:
					return "Surface";
				default:
					return "Bar";
			}
		}

		//Test function for test purpose only
		public void Test(string strCSCFileName, string strAliasName, string strImageFileName, string 
		strChartTitle, int intPointsNumber, int intSeriesNumber, string[] strarrLengendText, string[] 
		strarrAxisXLabel, double[,] dblarrValues, int lngLeft, int lngTop, int lngWidth, int lngHeight)
		{
			// Shows the received arguments in three message boxes: the scalar values, then the
			// legend texts followed by the axis labels, then the values.
			string strTemp;
			int l, m, n, o;

			System.Windows.Forms.MessageBox.Show(strCSCFileName+" "+strAliasName+" "+strImageFileName+" "+strChartTitle+" "+intPointsNumber.ToString()+" "+intSeriesNumber.ToString()+" "+lngLeft.ToString()+" "+lngTop.ToString()+" "+lngWidth.ToString()+" "+lngHeight.ToString());

			strTemp = "";
			for (l = 0; l < intSeriesNumber; l++) {
				strTemp = strTemp + strarrLengendText[l] + " ";
			}

			for (m = 0; m < intPointsNumber; m++) {
				strTemp = strTemp + strarrAxisXLabel[m] + " ";
			}
			System.Windows.Forms.MessageBox.Show(strTemp);

			strTemp = "";
			// Values are listed series by series, each with all its points, which is the reverse
			// of the point-by-point order of the debug file dump.
			for (n = 0; n < intSeriesNumber; n++) {
				for (o = 0; o < intPointsNumber; o++) {
					strTemp = strTemp + dblarrValues[n, o].ToString() + " ";
				}
			}
			System.Windows.Forms.MessageBox.Show(strTemp);
		}

		#endregion

	}
}
