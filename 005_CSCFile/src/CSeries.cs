using System;

namespace CSCFile
{
    // Style settings of one chart series, as text, the way CSCFile reads and writes them.
    public class CSeries
    {
        public string strSeriesGallery;
        public string strSeriesPointLabels;
        public string strSeriesFillScheme;
        public string strSeriesFillColor;
        public string strSeriesBorder;
        public string strSeriesBorderEffect;
        public string strSeriesBorderColor;
        public string strSeriesBorderStyle;
        public string strSeriesBorderWeight;
        public string strSeriesBarGapWidth;
        public string strSeriesBarShape;
        public string strSeriesLineMarkerShape;
        public string strSeriesLineMarkerSize;
        public string strSeriesSameColorLines;
        public string strSeriesStacked;
    }
}
