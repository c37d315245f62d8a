/*
 * Loads and saves a chart settings document whose root is iiChart, with Chart, Series, LegendBox
 * and Axes sections plus an optional Redirect section, and exposes each setting as a public string
 * field. Reading goes through ReadCSCFileFunction, which may switch to another file named under
 * Redirect and then fills the fields one section at a time, taking each value from the child at
 * the position fixed by the private enums. Writing builds a new document from the same fields in
 * the same child order, so a file written here can be read back by the same position-based parser.
 * When strRedirectCSCFile is set, the settings go to that file and the named file only gains a
 * Redirect entry pointing at it; RestoreCSCFile reverses this by deleting the listed targets and
 * removing the section. The public read, write and restore methods return false instead of
 * throwing when a name is empty or loading, parsing or saving fails.
 */
using System;
using System.Xml;
using System.IO;

namespace CSCFile
{
    /// <summary>
    /// Callers fill or read the public string fields directly. Reading and writing share these
    /// fields, so a read followed by a write carries the values across, including any redirect
    /// target the read picked up.
    /// </summary>
    public class CSCFile
    {
        // *******************************
        // Define the childnodes in XML
        enum REDIRECTALIAS
        {
            CSCFILE=0
        }
        /// <summary>
        /// Indices 0 to 31 follow the order in which Write_iiChartChart appends the Chart children.
        /// For example, TITLEFONTSTYLE = 31 is the 32nd child, TitleFontStyle.
        /// </summary>
        enum CHART
        {
            GALLERY=0,
            POINTLABELS,
            FILLSCHEME,
            FILLCOLOR,
            BORDER,
            BORDEREFFECT,
            BORDERCOLOR,
            BORDERSTYLE,
            BORDERWEIGHT,
            BARGAPWIDTH,
            BARSHAPE,
            LINEMARKERSHAPE,
            LINEMARKERSIZE,
            SAMECOLORLINES,
            COLORSPALETTE,
            COLORSBACKGROUND,
            COLORSCHARTBOX,
            EFFECTSSTACKED,
            EFFECTSAXES,
            EFFECTSANTIALIASING,
            CLUSTER,
            THREED,
            THREEDROTATEDVIEW,
            THREEDROTATEDVIEWX,
            THREEDROTATEDVIEWY,
            FONTNAME,
            FONTSIZE,
            FONTSTYLE,
            TITLE,
            TITLEFONTNAME,
            TITLEFONTSIZE,
            TITLEFONTSTYLE
        }
        /// <summary>
        /// Only GALLERY through STACKED (0 to 14) are read and written for each series. STACKED =
        /// 14 is the 15th child, Stacked, which is the last one Write_iiChartSeries emits.
        /// </summary>
        enum SERIES
        {
            GALLERY = 0,
            POINTLABELS,
            FILLSCHEME,
            FILLCOLOR,
            BORDER,
            BORDEREFFECT,
            BORDERCOLOR,
            BORDERSTYLE,
            BORDERWEIGHT,
            BARGAPWIDTH,
            BARSHAPE,
            LINEMARKERSHAPE,
            LINEMARKERSIZE,
            SAMECOLORLINES,
            STACKED,
            COLORSPALETTE,
            COLORSBACKGROUND,
            COLORSCHARTBOX,
            EFFECTSSTACKED,
            EFFECTSAXES,
            EFFECTSANTIALIASING,
            THREED,
            THREEDROTATEDVIEW,
            THREEDROTATEDVIEWX,
            THREEDROTATEDVIEWY
        }
        enum LEGENDBOX
        {
            SHOWME = 0,
            DOCKED,
            FONTNAME,
            FONTSIZE,
            FONTSTYLE
        }
        /// <summary>
        /// Y-axis entries take indices 0 to 13 and X-axis entries take 14 to 20. For example, XGRID
        /// = 14 is the 15th Axes child, XGrid, written right after YLabelsFontStyle.
        /// </summary>
        enum AXES
        {
            YGRID=0,
            YTICKMARK,
            YCOLOR,
            YSTYLE,
            YWEIGHT,
            YINTERLANCED,
            YSCALEDECIMAL,
            YSCALEFORMAT,
            YLOGARITHMIC,
            YLABELSANGLE,
            YLABELSSTAGGERED,
            YLABELSFONTNAME,
            YLABELSFONTSIZE,
            YLABELSFONTSTYLE,
            XGRID,
            XVERTICALLABELS,
            XSTAGGERED,
            XSHOWLABELS,
            XLABELSFONTNAME,
            XLABELSFONTSIZE,
            XLABELSFONTSTYLE
        }
        // *******************************

        public string strCSCFileName;
        // Properties to handle redirection
        public string strRedirectAlias;
        /// <summary>
        /// Holds the path of the file that actually stores the settings when redirection is in use.
        /// ReadCSCFileFunction sets it from the Redirect entry that matches strRedirectAlias, so
        /// that alias must be set before the read. When this field is non-empty,
        /// WriteCSCFileFunction saves there and records the path in the named file. It stays set
        /// after a redirected read, so a later WriteCSCFile goes to the same target.
        /// </summary>
        public string strRedirectCSCFile;
        /// <summary>
        /// Only a read that follows a Redirect entry sets this to true. A later read that finds no
        /// entry leaves it as it was.
        /// </summary>
        public bool IsRedirected;

        // Properties for Charts
        public string strChartGallery;
        public string strChartPointLabels;
        public string strChartFillScheme;
        public string strChartFillColor;
        public string strChartBorder;
        public string strChartBorderEffect;
        public string strChartBorderColor;
        public string strChartBorderStyle;
        public string strChartBorderWeight;
        public string strChartBarGapWidth;
        public string strChartBarShape;
        public string strChartLineMarkerShape;
        public string strChartLineMarkerSize;
        public string strChartSameColorLines;
        public string strChartColorsPalette;
        public string strChartColorsBackground;
        public string strChartColorsChartBox;
        public string strChartEffectsStacked;
        public string strChartEffectsAxes;
        public string strChartEffectsAntiAliasing;
        public string strChartCluster;
        public string strChartThreeD;
        public string strChartThreeDRotatedView;
        public string strChartThreeDRotatedViewX;
        public string strChartThreeDRotatedViewY;
        public string strChartFontName;
        public string strChartFontSize;
        public string strChartFontStyle;
        public string strChartTitle;
        public string strChartTitleFontName;
        public string strChartTitleFontSize;
        public string strChartTitleFontStyle;
        
        // Properities for legend box
        public string strLegendBoxShowMe;
        public string strLegendBoxDocked;
        public string strLegendBoxFontName;
        public string strLegendBoxFontSize;
        public string strLegendBoxFontStyle;

        // Properties for axes
        public string strAxesYGrid;
        public string strAxesYTickMark;
        public string strAxesYColor;
        public string strAxesYStyle;
        public string strAxesYWeight;
        public string strAxesYInterLanced;
        public string strAxesYScaleDecimal;
        public string strAxesYScaleFormat;
        public string strAxesYLogarithmic;
        public string strAxesYLabelsAngle;
        public string strAxesYLabelsStaggered;
        public string strAxesYLabelsFontName;
        public string strAxesYLabelsFontSize;
        public string strAxesYLabelsFontStyle;

        public string strAxesXGrid;
        public string strAxesXVerticalLabels;
        public string strAxesXStaggered;
        public string strAxesXShowLabels;
        public string strAxesXLabelsFontName;
        public string strAxesXLabelsFontSize;
        public string strAxesXLabelsFontStyle;

        // Other private members
        private bool m_bMixedSeries;

        // Properties for series
        public CSeries[] m_Series;

        // Constructors
        public CSCFile()
        {
            IsRedirected = false;
            // The mixed-series flag starts false and only GetMixedSeriesInfor raises it, when the
            // gallery value read from Chart carries a '|' suffix.
            m_bMixedSeries = false;
        }

        // Constructors
        public CSCFile( string CSCFileName )
        {
            // This only records the name; nothing is read until ReadCSCFile() is called.
            // m_bMixedSeries keeps its default of false.
            strCSCFileName = CSCFileName;
            IsRedirected = false;
        }

        //
        // Public Functions
        //
        public bool ReadCSCFile()
        {
            // Make sure that we have a file first
            if ( strCSCFileName == null || strCSCFileName.Trim().Length == 0 )
            {
                return false;
            }
            return ReadCSCFileFunction( strCSCFileName );
        }

        /// <summary>
        /// Reads the given file without storing its name. Later parameterless Read, Write and
        /// Restore calls still use strCSCFileName.
        /// </summary>
        public bool ReadCSCFile( string CSCFileName )
        {
            return ReadCSCFileFunction( CSCFileName );
        }

        public bool WriteCSCFile()
        { 
            // Make sure we actually have a file name first!
            if (strCSCFileName == null || strCSCFileName.Trim().Length == 0)
            {
                // An empty name falls back to this default, which resolves against the current
                // directory. The default is stored, so later parameterless reads and restores use
                // it as well.
                strCSCFileName = "noname.csc";
            }

            return WriteCSCFileFunction(strCSCFileName);
        }

        public bool RestoreCSCFile()
        { 
            // Make sure we actually have a file name first!
            if (strCSCFileName == null || strCSCFileName.Trim().Length == 0)
            {
                return false;
            }

            // Restoring removes the Redirect section from the named file and deletes each target
            // file it lists; see RemoveCSCRedirectSection.
            return RestoreCSCFileFunction( strCSCFileName);
        }

        public bool RestoreCSCFile( string CSCFileName)
        { 
            return RestoreCSCFileFunction( CSCFileName );
        }

        //
        // Private functions
        //

        private bool ReadCSCFileFunction(string CSCFileName)
        { 
            // A null, empty or whitespace-only name fails here without touching the disk.
            if (CSCFileName == null || CSCFileName.Trim().Length == 0) 
            {
                return false;
            }

            bool bRet = true;
            XmlDocument myXMLDOM = new XmlDocument();
            // With no resolver, external DTDs or entities referenced by the document are not
            // fetched during either Load below.
            myXMLDOM.XmlResolver = null;
            try
            {
                // Any exception from loading or parsing, including a missing child element, lands
                // in the catch and makes the read return false. Fields the parsers assigned before
                // the failure keep their new values.
                myXMLDOM.Load(CSCFileName);
                // When the document has a Redirect entry for strRedirectAlias, the same
                // XmlDocument is reloaded from the target. Every section below then comes from the
                // target file, and the first file's own sections are ignored.
                if (Parse_iiChartRedirect( myXMLDOM )) 
                {
                    myXMLDOM.Load(strRedirectCSCFile);
                    IsRedirected = true;
                }
                // Each section is found by its own XPath lookup, so section order in the file does
                // not matter. A section that is absent leaves its fields as they were.
                Parse_iiChartChart(myXMLDOM);
                Parse_iiChartSeries(myXMLDOM);
                Parse_iiChartLegendBox(myXMLDOM);
                Parse_iiChartAxes(myXMLDOM);
            }
            catch
            {
                bRet = false;
            }
            
            return bRet;
        }

        /// <summary>
        /// Returns true only when strRedirectAlias is set and /iiChart/Redirect/&lt;alias&gt;
        /// matches at least one element; as a side effect it stores the target path. For example,
        /// with alias Report, an element Redirect/Report whose first child holds a path puts that
        /// path into strRedirectCSCFile.
        /// </summary>
        private bool Parse_iiChartRedirect(XmlDocument xmlDoc)
        {
            if (strRedirectAlias == null || strRedirectAlias.Length == 0)
            {
                return false;
            }

            XmlNodeList xmlNodeList;
            xmlNodeList = xmlDoc.SelectNodes("/iiChart/Redirect/" + (strRedirectAlias));
            if (xmlNodeList.Count == 0)
            {
                return false;
            }
            
            foreach (XmlNode xmlNode in xmlNodeList)
            {
                // If several alias elements match, the last one wins. An alias element with no
                // child makes Item return null, so the InnerText access throws and the caller
                // reports a failed read.
                strRedirectCSCFile = xmlNode.ChildNodes.Item((int)REDIRECTALIAS.CSCFILE).InnerText;
            }

            return true;
        }

        /// <summary>
        /// Detects a gallery value of the form first|rest. When '|' appears after at least one
        /// character, it raises m_bMixedSeries, cuts the ref string back to the part before the bar
        /// and returns that part. For example, 'Bar|Line' has '|' at index 3, so the field becomes
        /// 'Bar'. A bar at index 0, or no bar at all, leaves the string unchanged and returns null.
        /// </summary>
        private string GetMixedSeriesInfor( ref string strChartGallary) 
        {
            int nIndex = -1;
            nIndex = strChartGallary.IndexOf('|');
            if (nIndex > 0) 
            {
                m_bMixedSeries = true;
                return strChartGallary = strChartGallary.Substring(0, nIndex);
            }
            return null;
        }

        /// <summary>
        /// Reads the Chart section by child position into the strChart fields. The Chart element
        /// needs at least 32 children in CHART order; otherwise Item returns null and the read
        /// throws.
        /// </summary>
        private void Parse_iiChartChart(XmlDocument xmlDoc)
        {
            XmlNodeList xmlNodeList = xmlDoc.SelectNodes("/iiChart/Chart");
            
            if (xmlNodeList.Count == 0)
            {
                return;
            }
            
            foreach (XmlNode xmlNode in xmlNodeList)
            {
                // The stored gallery is cut at '|' by the next call, so a file written afterwards
                // carries only the part before the bar.
                strChartGallery = xmlNode.ChildNodes.Item((int)CHART.GALLERY).InnerText;
                // get rid of mixed indicator
                GetMixedSeriesInfor(ref strChartGallery);

                strChartPointLabels = xmlNode.ChildNodes.Item((int)CHART.POINTLABELS).InnerText;
                strChartFillScheme = xmlNode.ChildNodes.Item((int)CHART.FILLSCHEME).InnerText;
                strChartFillColor = xmlNode.ChildNodes.Item((int)CHART.FILLCOLOR).InnerText;
                strChartBorder = xmlNode.ChildNodes.Item((int)CHART.BORDER).InnerText;
                strChartBorderEffect = xmlNode.ChildNodes.Item((int)CHART.BORDEREFFECT).InnerText;
                strChartBorderColor = xmlNode.ChildNodes.Item((int)CHART.BORDERCOLOR).InnerText;
                strChartBorderStyle = xmlNode.ChildNodes.Item((int)CHART.BORDERSTYLE).InnerText;
                strChartBorderWeight = xmlNode.ChildNodes.Item((int)CHART.BORDERWEIGHT).InnerText;
                strChartBarGapWidth = xmlNode.ChildNodes.Item((int)CHART.BARGAPWIDTH).InnerText;
                strChartBarShape = xmlNode.ChildNodes.Item((int)CHART.BARSHAPE).InnerText;
                strChartLineMarkerShape = xmlNode.ChildNodes.Item((int)CHART.LINEMARKERSHAPE).InnerText;
                strChartLineMarkerSize = xmlNode.ChildNodes.Item((int)CHART.LINEMARKERSIZE).InnerText;
                strChartSameColorLines = xmlNode.ChildNodes.Item((int)CHART.SAMECOLORLINES).InnerText;
                strChartColorsPalette = xmlNode.ChildNodes.Item((int)CHART.COLORSPALETTE).InnerText;
                strChartColorsBackground = xmlNode.ChildNodes.Item((int)CHART.COLORSBACKGROUND).InnerText;
                strChartColorsChartBox = xmlNode.ChildNodes.Item((int)CHART.COLORSCHARTBOX).InnerText;
                strChartEffectsStacked = xmlNode.ChildNodes.Item((int)CHART.EFFECTSSTACKED).InnerText;
                strChartEffectsAxes = xmlNode.ChildNodes.Item((int)CHART.EFFECTSAXES).InnerText;
                strChartEffectsAntiAliasing = xmlNode.ChildNodes.Item((int)CHART.EFFECTSANTIALIASING).InnerText;
                strChartCluster = xmlNode.ChildNodes.Item((int)CHART.CLUSTER).InnerText;
                strChartThreeD = xmlNode.ChildNodes.Item((int)CHART.THREED).InnerText;
                strChartThreeDRotatedView = xmlNode.ChildNodes.Item((int)CHART.THREEDROTATEDVIEW).InnerText;
                strChartThreeDRotatedViewX = xmlNode.ChildNodes.Item((int)CHART.THREEDROTATEDVIEWX).InnerText;
                strChartThreeDRotatedViewY = xmlNode.ChildNodes.Item((int)CHART.THREEDROTATEDVIEWY).InnerText;
                strChartFontName = xmlNode.ChildNodes.Item((int)CHART.FONTNAME).InnerText;
                strChartFontSize = xmlNode.ChildNodes.Item((int)CHART.FONTSIZE).InnerText;
                strChartFontStyle = xmlNode.ChildNodes.Item((int)CHART.FONTSTYLE).InnerText;
                strChartTitle = xmlNode.ChildNodes.Item((int)CHART.TITLE).InnerText;
                strChartTitleFontName = xmlNode.ChildNodes.Item((int)CHART.TITLEFONTNAME).InnerText;
                strChartTitleFontSize = xmlNode.ChildNodes.Item((int)CHART.TITLEFONTSIZE).InnerText;
                strChartTitleFontStyle = xmlNode.ChildNodes.Item((int)CHART.TITLEFONTSTYLE).InnerText;
            }
        }

        /// <summary>
        /// Builds one CSeries per Series1 element under /iiChart/Series, in document order. It
        /// replaces m_Series only when at least one such element exists; with none, the previous
        /// array stays.
        /// </summary>
        private void Parse_iiChartSeries(XmlDocument xmlDoc)
        {
            XmlNodeList xmlNodeList = xmlDoc.SelectNodes("/iiChart/Series/Series1");
            int nSeriesCount = 0;

            if (xmlNodeList.Count == 0)
            {
                return;
            }
            // The array is sized from the node count, so nSeriesCount cannot run past its end.
            m_Series = new CSeries[xmlNodeList.Count];
            CSeries cSeries = null;
            nSeriesCount = 0;
            foreach (XmlNode xmlNode in xmlNodeList)
            {
                cSeries = new CSeries();
                // Each Series1 element needs at least 15 children (GALLERY to STACKED). The later
                // SERIES positions are not read.
                cSeries.strSeriesGallery = xmlNode.ChildNodes.Item((int)SERIES.GALLERY).InnerText;
                cSeries.strSeriesPointLabels = xmlNode.ChildNodes.Item((int)SERIES.POINTLABELS).InnerText;
                cSeries.strSeriesFillScheme = xmlNode.ChildNodes.Item((int)SERIES.FILLSCHEME).InnerText;
                cSeries.strSeriesFillColor = xmlNode.ChildNodes.Item((int)SERIES.FILLCOLOR).InnerText;
                cSeries.strSeriesBorder = xmlNode.ChildNodes.Item((int)SERIES.BORDER).InnerText;
                cSeries.strSeriesBorderEffect = xmlNode.ChildNodes.Item((int)SERIES.BORDEREFFECT).InnerText;
                cSeries.strSeriesBorderColor = xmlNode.ChildNodes.Item((int)SERIES.BORDERCOLOR).InnerText;
                cSeries.strSeriesBorderStyle = xmlNode.ChildNodes.Item((int)SERIES.BORDERSTYLE).InnerText;
                cSeries.strSeriesBorderWeight = xmlNode.ChildNodes.Item((int)SERIES.BORDERWEIGHT).InnerText;
                cSeries.strSeriesBarGapWidth = xmlNode.ChildNodes.Item((int)SERIES.BARGAPWIDTH).InnerText;
                cSeries.strSeriesBarShape = xmlNode.ChildNodes.Item((int)SERIES.BARSHAPE).InnerText;
                cSeries.strSeriesLineMarkerShape = xmlNode.ChildNodes.Item((int)SERIES.LINEMARKERSHAPE).InnerText;
                cSeries.strSeriesLineMarkerSize = xmlNode.ChildNodes.Item((int)SERIES.LINEMARKERSIZE).InnerText;
                cSeries.strSeriesSameColorLines = xmlNode.ChildNodes.Item((int)SERIES.SAMECOLORLINES).InnerText;
                cSeries.strSeriesStacked = xmlNode.ChildNodes.Item((int)SERIES.STACKED).InnerText;

                // nSeriesCount follows the foreach position, so m_Series[k] is the k-th Series1
                // element in document order.
                m_Series[nSeriesCount++] = cSeries;
            }
        }

        /// <summary>
        /// Reads the five LegendBox children by position. If there is more than one LegendBox
        /// element, the last one's values remain.
        /// </summary>
        private void Parse_iiChartLegendBox(XmlDocument xmlDoc)
        {
            XmlNodeList xmlNodeList = xmlDoc.SelectNodes("/iiChart/LegendBox");

            if (xmlNodeList.Count == 0)
            {
                return;
            }
            
            foreach (XmlNode xmlNode in xmlNodeList)
            {
                strLegendBoxShowMe = xmlNode.ChildNodes.Item((int)LEGENDBOX.SHOWME).InnerText;
                strLegendBoxDocked = xmlNode.ChildNodes.Item((int)LEGENDBOX.DOCKED).InnerText;
                strLegendBoxFontName = xmlNode.ChildNodes.Item((int)LEGENDBOX.FONTNAME).InnerText;
                strLegendBoxFontSize = xmlNode.ChildNodes.Item((int)LEGENDBOX.FONTSIZE).InnerText;
                strLegendBoxFontStyle = xmlNode.ChildNodes.Item((int)LEGENDBOX.FONTSTYLE).InnerText;
            }
        }

        /// <summary>
        /// Reads the 21 Axes children by position: Y-axis settings first (0 to 13), then X-axis
        /// settings (14 to 20).
        /// </summary>
        private void Parse_iiChartAxes(XmlDocument xmlDoc)
        {
            XmlNodeList xmlNodeList = xmlDoc.SelectNodes("/iiChart/Axes");

            if (xmlNodeList.Count == 0)
            {
                return;
            }
            
            foreach (XmlNode xmlNode in xmlNodeList)
            {
                strAxesYGrid = xmlNode.ChildNodes.Item((int)AXES.YGRID).InnerText;
                strAxesYTickMark = xmlNode.ChildNodes.Item((int)AXES.YTICKMARK).InnerText;
                strAxesYColor = xmlNode.ChildNodes.Item((int)AXES.YCOLOR).InnerText;
                strAxesYStyle = xmlNode.ChildNodes.Item((int)AXES.YSTYLE).InnerText;
                strAxesYWeight = xmlNode.ChildNodes.Item((int)AXES.YWEIGHT).InnerText;
                strAxesYInterLanced = xmlNode.ChildNodes.Item((int)AXES.YINTERLANCED).InnerText;
                strAxesYScaleDecimal = xmlNode.ChildNodes.Item((int)AXES.YSCALEDECIMAL).InnerText;
                strAxesYScaleFormat = xmlNode.ChildNodes.Item((int)AXES.YSCALEFORMAT).InnerText;
                strAxesYLogarithmic = xmlNode.ChildNodes.Item((int)AXES.YLOGARITHMIC).InnerText;
                strAxesYLabelsAngle = xmlNode.ChildNodes.Item((int)AXES.YLABELSANGLE).InnerText;
                strAxesYLabelsStaggered = xmlNode.ChildNodes.Item((int)AXES.YLABELSSTAGGERED).InnerText;
                strAxesYLabelsFontName = xmlNode.ChildNodes.Item((int)AXES.YLABELSFONTNAME).InnerText;
                strAxesYLabelsFontSize = xmlNode.ChildNodes.Item((int)AXES.YLABELSFONTSIZE).InnerText;
                strAxesYLabelsFontStyle = xmlNode.ChildNodes.Item((int)AXES.YLABELSFONTSTYLE).InnerText;
                strAxesXGrid = xmlNode.ChildNodes.Item((int)AXES.XGRID).InnerText;
                strAxesXVerticalLabels = xmlNode.ChildNodes.Item((int)AXES.XVERTICALLABELS).InnerText;
                strAxesXStaggered = xmlNode.ChildNodes.Item((int)AXES.XSTAGGERED).InnerText;
                strAxesXShowLabels = xmlNode.ChildNodes.Item((int)AXES.XSHOWLABELS).InnerText;
                strAxesXLabelsFontName = xmlNode.ChildNodes.Item((int)AXES.XLABELSFONTNAME).InnerText;
                strAxesXLabelsFontSize = xmlNode.ChildNodes.Item((int)AXES.XLABELSFONTSIZE).InnerText;
                strAxesXLabelsFontStyle = xmlNode.ChildNodes.Item((int)AXES.XLABELSFONTSTYLE).InnerText;
            }
        }

        private void Parse_iiChartBorder(XmlDocument xmlDoc)
        { 
            XmlNodeList xmlNodeList = xmlDoc.SelectNodes("/iiChart/Border");

            if (xmlNodeList.Count == 0)
            {
                return;
            }
            
        }

        /// <returns>
        /// true: success
        /// false: fail
        /// </returns>
        private bool WriteCSCFileFunction(string CSCFileName)
        { 
            // If there's no file name then return false
            if (CSCFileName == null || CSCFileName.Trim().Length == 0)
            {
                return false;
            }

            bool bRet;
            try
            {
                // A new document is built from the fields on every write. Elements an existing
                // file holds that these fields do not cover are not carried over when that file is
                // overwritten.
                XmlDocument xmlDoc = new XmlDocument();
                XmlDeclaration xmldecl;
                xmldecl = xmlDoc.CreateXmlDeclaration("1.0", "utf-8", null);
                XmlElement root = xmlDoc.CreateElement("iiChart");
                // DocumentElement is still null here, and inserting before null appends. In the
                // empty document that puts the declaration first, ahead of the root appended next.
                xmlDoc.InsertBefore(xmldecl, xmlDoc.DocumentElement);
                xmlDoc.AppendChild(root);
                // Each Write_ method prepends its section to the root, so the saved order is Axes,
                // LegendBox, Series, Chart. Reading depends only on the child order inside each
                // section, not on this order.
                Write_iiChartChart(xmlDoc);
                Write_iiChartSeries(xmlDoc);
                Write_iiChartLegendBox(xmlDoc);
                Write_iiChartAxes(xmlDoc);
                // Without a redirect target, the settings overwrite CSCFileName itself, and any
                // Redirect section it had is not kept.
                if (strRedirectCSCFile == null || strRedirectCSCFile.Trim().Length == 0)
                {
                    xmlDoc.Save(CSCFileName);
                }
                else
                {
                    // With a target, the settings go there and CSCFileName is then reopened to add
                    // or replace its alias entry. CSCFileName must already exist as a readable
                    // iiChart document; otherwise the load throws and the write returns false
                    // after the target has already been saved.
                    xmlDoc.Save(strRedirectCSCFile);
                    // Make a redirect section in the template file...
                    AddCSCRedirectSection(CSCFileName);
                }
                bRet = true;
            }
            catch
            {
                bRet = false;
            }

            return bRet;
        }

        /// <summary>
        /// Writes the Chart children in exactly CHART enum order, because Parse_iiChartChart finds
        /// them by index rather than by name. Adding or moving an element here needs the same
        /// change in the enum.
        /// </summary>
        private void Write_iiChartChart(XmlDocument xmlDoc)
        {
            XmlElement xmlChart = xmlDoc.CreateElement("Chart");

            xmlDoc.DocumentElement.PrependChild(xmlChart);
            XmlElement nodes;
            nodes = xmlDoc.CreateElement("Gallery");
            nodes.InnerText = strChartGallery;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("PointLabels");
            nodes.InnerText = strChartPointLabels;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("FillScheme");
            nodes.InnerText = strChartFillScheme;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("FillColor");
            nodes.InnerText = strChartFillColor;
            xmlChart.AppendChild(nodes);

            nodes = xmlDoc.CreateElement("Border");
            nodes.InnerText = strChartBorder;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("BorderEffect");
            nodes.InnerText = strChartBorderEffect;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("BorderColor");
            nodes.InnerText = strChartBorderColor;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("BorderStyle");
            nodes.InnerText = strChartBorderStyle;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("BorderWeight");
            nodes.InnerText = strChartBorderWeight;
            xmlChart.AppendChild(nodes);

            nodes = xmlDoc.CreateElement("BarGapWidth");
            nodes.InnerText = strChartBarGapWidth;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("BarShape");
            nodes.InnerText = strChartBarShape;
            xmlChart.AppendChild(nodes);

            nodes = xmlDoc.CreateElement("LineMarkerShape");
            nodes.InnerText = strChartLineMarkerShape;
            xmlChart.AppendChild(nodes);

            nodes = xmlDoc.CreateElement("LineMarkerSize");
            nodes.InnerText = strChartLineMarkerSize;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("SameColorLines");
            nodes.InnerText = strChartSameColorLines;
            xmlChart.AppendChild(nodes);

            nodes = xmlDoc.CreateElement("ColorsPalette");
            nodes.InnerText = strChartColorsPalette;
            xmlChart.AppendChild(nodes);

            nodes = xmlDoc.CreateElement("ColorsBackground");
            nodes.InnerText = strChartColorsBackground;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("ColorsChartBox");
            nodes.InnerText = strChartColorsChartBox;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("EffectsStacked");
            nodes.InnerText = strChartEffectsStacked;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("EffectsAxes");
            nodes.InnerText = strChartEffectsAxes;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("EffectsAntiAliasing");
            nodes.InnerText = strChartEffectsAntiAliasing;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("Cluster");
            nodes.InnerText = strChartCluster;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("ThreeD");
            nodes.InnerText = strChartThreeD;
            xmlChart.AppendChild(nodes );
            
            nodes = xmlDoc.CreateElement("ThreeDRotatedView");
            nodes.InnerText = strChartThreeDRotatedView;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("ThreeDRotatedViewX");
            nodes.InnerText = strChartThreeDRotatedViewX;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("ThreeDRotatedViewY");
            nodes.InnerText = strChartThreeDRotatedViewY;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("FontName");
            nodes.InnerText = strChartFontName;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("FontSize");
            nodes.InnerText = strChartFontSize;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("FontStyle");
            nodes.InnerText = strChartFontStyle;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("Title");
            nodes.InnerText = strChartTitle;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("TitleFontName");
            nodes.InnerText = strChartTitleFontName;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("TitleFontSize");
            nodes.InnerText = strChartTitleFontSize;
            xmlChart.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("TitleFontStyle");
            nodes.InnerText = strChartTitleFontStyle;
            xmlChart.AppendChild(nodes);
        }

        /// <summary>
        /// Writes one Series1 element per m_Series entry, in array order, under a Series element. A
        /// null or empty array gives an empty Series element, which reads back as no series and
        /// leaves m_Series untouched.
        /// </summary>
        private void Write_iiChartSeries(XmlDocument xmlDoc)
        {
            XmlElement master = xmlDoc.CreateElement("Series");

            xmlDoc.DocumentElement.PrependChild(master);

            XmlElement nodeSeries;
            XmlElement nodes;
            // For this one-dimensional array, GetLength(0) is its Length; a null array counts as
            // zero series.
            int nSeriesNumber = m_Series == null ? 0 : m_Series.GetLength(0);
            int i;

            if (nSeriesNumber > 0)
            {
                for (i = 0; i < nSeriesNumber; i++)
                {
                    nodeSeries = xmlDoc.CreateElement("Series1");
                    // The element is first prepended to the root, then AppendChild at the end of
                    // the loop moves it under master, since a DOM node is detached from its
                    // current parent when appended elsewhere. Every Series1 therefore ends up
                    // under Series in index order.
                    xmlDoc.DocumentElement.PrependChild(nodeSeries);

                    // Child order here must match SERIES indices 0 to 14. A null entry in m_Series
                    // throws, and the whole write returns false.
                    nodes = xmlDoc.CreateElement("Gallery");
                    nodes.InnerText = m_Series[i].strSeriesGallery;
                    nodeSeries.AppendChild(nodes);
                    nodes = xmlDoc.CreateElement("PointLabels");
                    nodes.InnerText = m_Series[i].strSeriesPointLabels;
                    nodeSeries.AppendChild(nodes);
                    nodes = xmlDoc.CreateElement("FillScheme");
                    nodes.InnerText = m_Series[i].strSeriesFillScheme;
                    nodeSeries.AppendChild(nodes);
                    nodes = xmlDoc.CreateElement("FillColor");
                    nodes.InnerText = m_Series[i].strSeriesFillColor;
                    nodeSeries.AppendChild(nodes);
                    nodes = xmlDoc.CreateElement("Border");
                    nodes.InnerText = m_Series[i].strSeriesBorder;
                    nodeSeries.AppendChild(nodes);
                    nodes = xmlDoc.CreateElement("BorderEffect");
                    nodes.InnerText = m_Series[i].strSeriesBorderEffect;
                    nodeSeries.AppendChild(nodes);
                    nodes = xmlDoc.CreateElement("BorderColor");
                    nodes.InnerText = m_Series[i].strSeriesBorderColor;
                    nodeSeries.AppendChild(nodes);
                    nodes = xmlDoc.CreateElement("BorderStyle");
                    nodes.InnerText = m_Series[i].strSeriesBorderStyle;
                    nodeSeries.AppendChild(nodes);
                    nodes = xmlDoc.CreateElement("BorderWeight");
                    nodes.InnerText = m_Series[i].strSeriesBorderWeight;
                    nodeSeries.AppendChild(nodes);
                    nodes = xmlDoc.CreateElement("BarGapWidth");
                    nodes.InnerText = m_Series[i].strSeriesBarGapWidth;
                    nodeSeries.AppendChild(nodes);
                    nodes = xmlDoc.CreateElement("BarShape");
                    nodes.InnerText = m_Series[i].strSeriesBarShape;
                    nodeSeries.AppendChild(nodes);
                    nodes = xmlDoc.CreateElement("LineMarkerShape");
                    nodes.InnerText = m_Series[i].strSeriesLineMarkerShape;
                    nodeSeries.AppendChild(nodes);
                    nodes = xmlDoc.CreateElement("LineMarkerSize");
                    nodes.InnerText = m_Series[i].strSeriesLineMarkerSize;
                    nodeSeries.AppendChild(nodes);
                    nodes = xmlDoc.CreateElement("SameColorLines");
                    nodes.InnerText = m_Series[i].strSeriesSameColorLines;
                    nodeSeries.AppendChild(nodes);
                    nodes = xmlDoc.CreateElement("Stacked");
                    nodes.InnerText = m_Series[i].strSeriesStacked;
                    nodeSeries.AppendChild(nodes);
                    master.AppendChild(nodeSeries);
                }
            }
        }

        /// <summary>
        /// Writes the five legend children in LEGENDBOX order, which is what Parse_iiChartLegendBox
        /// indexes by.
        /// </summary>
        private void Write_iiChartLegendBox(XmlDocument xmlDoc)
        {
            XmlElement xmlLegendBox = xmlDoc.CreateElement("LegendBox");

            xmlDoc.DocumentElement.PrependChild(xmlLegendBox);
            XmlElement nodes;
            nodes = xmlDoc.CreateElement("ShowMe");
            nodes.InnerText = strLegendBoxShowMe;
            xmlLegendBox.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("Docked");
            nodes.InnerText = strLegendBoxDocked;
            xmlLegendBox.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("FontName");
            nodes.InnerText = strLegendBoxFontName;
            xmlLegendBox.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("FontSize");
            nodes.InnerText = strLegendBoxFontSize;
            xmlLegendBox.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("FontStyle");
            nodes.InnerText = strLegendBoxFontStyle;
            xmlLegendBox.AppendChild(nodes);
        }

        /// <summary>
        /// Writes the 21 axis children in AXES order: all Y-axis settings, then all X-axis
        /// settings.
        /// </summary>
        private void Write_iiChartAxes(XmlDocument xmlDoc)
        {
            XmlElement xmlAxes = xmlDoc.CreateElement("Axes");

            xmlDoc.DocumentElement.PrependChild(xmlAxes);
            XmlElement nodes;
            nodes = xmlDoc.CreateElement("YGrid");
            nodes.InnerText = strAxesYGrid;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("YTickMark");
            nodes.InnerText = strAxesYTickMark;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("YColor");
            nodes.InnerText = strAxesYColor;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("YStyle");
            nodes.InnerText = strAxesYStyle;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("YWeight");
            nodes.InnerText = strAxesYWeight;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("YInterLanced");
            nodes.InnerText = strAxesYInterLanced;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("YScaleDecimal");
            nodes.InnerText = strAxesYScaleDecimal;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("YScaleFormat");
            nodes.InnerText = strAxesYScaleFormat;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("YLogarithmic");
            nodes.InnerText = strAxesYLogarithmic;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("YLabelsAngle");
            nodes.InnerText = strAxesYLabelsAngle;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("YLabelsStaggered");
            nodes.InnerText = strAxesYLabelsStaggered;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("YLabelsFontName");
            nodes.InnerText = strAxesYLabelsFontName;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("YLabelsFontSize");
            nodes.InnerText = strAxesYLabelsFontSize;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("YLabelsFontStyle");
            nodes.InnerText = strAxesYLabelsFontStyle;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("XGrid");
            nodes.InnerText = strAxesXGrid;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("XVerticalLabels");
            nodes.InnerText = strAxesXVerticalLabels;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("XStaggered");
            nodes.InnerText = strAxesXStaggered;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("XShowLabels");
            nodes.InnerText = strAxesXShowLabels;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("XLabelsFontName");
            nodes.InnerText = strAxesXLabelsFontName;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("XLabelsFontSize");
            nodes.InnerText = strAxesXLabelsFontSize;
            xmlAxes.AppendChild(nodes);
            
            nodes = xmlDoc.CreateElement("XLabelsFontStyle");
            nodes.InnerText = strAxesXLabelsFontStyle;
            xmlAxes.AppendChild(nodes);
        }

        private void Write_iiChartBorder(XmlDocument xmlDoc)
        {
        }
        
        /// <returns>
        /// true: success
        /// false: fail
        /// </returns>
        private bool RestoreCSCFileFunction(string CSCFileName)
        { 
            // If there's no file name then return false
            if (CSCFileName == null || CSCFileName.Trim().Length == 0) 
            {
                return false;
            }

            bool bRet = true;
            try
            {
                // Any failure, such as a missing or malformed file or a target that cannot be
                // deleted, is caught and reported as false. Deletions that succeeded before the
                // failure are not undone.
                RemoveCSCRedirectSection(CSCFileName);
            }
            catch
            {
                bRet = false;
            }

            return bRet;
        }

        /// <summary>
        /// Loads the named file, deletes each target file listed in its first Redirect section,
        /// removes that section and saves the file back. Only the first Redirect element is
        /// processed; if there is none, the file is re-saved as loaded.
        /// </summary>
        private void RemoveCSCRedirectSection(string CSCFileName)
        { 
            XmlDocument xmlDoc = new XmlDocument();
            xmlDoc.XmlResolver = null;
            // This load also runs without a resolver, and it throws to the caller when the file is
            // missing or is not well-formed XML.
            xmlDoc.Load(CSCFileName);
            // Matches the root element when it is iiChart; that root is the parent the Redirect
            // section is removed from.
            XmlNodeList xmlNodeList1 = xmlDoc.DocumentElement.SelectNodes("/iiChart");
            // Look for 'Redirect' section
            XmlNodeList xmlNodeList = xmlDoc.DocumentElement.SelectNodes("/iiChart/Redirect");

            if (xmlNodeList.Count != 0) 
            {
                // Remove all the csc files named in Redirect section first
                foreach(XmlNode xmlNode in xmlNodeList[0].ChildNodes ) 
                {
                    // Each child of Redirect is an alias element whose first child holds a target
                    // path. A path that no longer exists is skipped, so a second restore does not
                    // fail on deletion. An alias element with no child throws here, and the file
                    // is then not saved.
                    if (File.Exists(xmlNode.ChildNodes.Item((int)REDIRECTALIAS.CSCFILE).InnerText))
                    {
                        File.Delete(xmlNode.ChildNodes.Item((int)REDIRECTALIAS.CSCFILE).InnerText);
                    }
                }
                xmlNodeList1[0].RemoveChild(xmlNodeList[0]);
            }
            xmlDoc.Save(CSCFileName);
        }

        /// <summary>
        /// Records strRedirectAlias and strRedirectCSCFile in the named file and leaves the rest of
        /// its loaded content as it was. It creates Redirect when missing, appends a new alias
        /// element when the alias is absent, or replaces the first existing element with that
        /// alias.
        /// </summary>
        private void AddCSCRedirectSection(string CSCFileName) 
        {
            XmlDocument xmlDoc = new XmlDocument();
            xmlDoc.XmlResolver = null;
            xmlDoc.Load(CSCFileName);
            XmlNodeList xmlNodeList = xmlDoc.DocumentElement.SelectNodes("/iiChart/Redirect");

            XmlElement xmlRedirect;
            // CreateElement throws when strRedirectAlias is not a valid XML name, and the calling
            // write then returns false.
            XmlElement xmlAlias = xmlDoc.CreateElement(strRedirectAlias);
            // The path goes into child position 0, matching REDIRECTALIAS.CSCFILE, which is where
            // reading and RemoveCSCRedirectSection look for it.
            XmlElement xmlCSCFile = xmlDoc.CreateElement("CSCFILE");
            xmlCSCFile.InnerText = strRedirectCSCFile;
            xmlAlias.AppendChild(xmlCSCFile);

            if (xmlNodeList.Count == 0)
            {
                xmlRedirect = xmlDoc.CreateElement("Redirect");
                // A newly created Redirect section is prepended, so it comes before the existing
                // sections in the saved file.
                xmlDoc.DocumentElement.PrependChild(xmlRedirect);
                xmlRedirect.AppendChild(xmlAlias);
            }
            else
            {
                // Looks up the alias by the same path ReadCSCFileFunction uses, so a second write
                // for the same alias replaces its entry instead of adding a duplicate.
                XmlNodeList xmlNodeList1 = xmlDoc.DocumentElement.SelectNodes("/iiChart/Redirect/" + strRedirectAlias);
                if (xmlNodeList1.Count == 0)
                { 
                    xmlNodeList[0].AppendChild(xmlAlias);
                }
                else
                {
                    // Replace it
                    xmlNodeList[0].ReplaceChild(xmlAlias, xmlNodeList1[0]);
                }
            }            
                        
            xmlDoc.Save(CSCFileName);
        } 
    }
}
