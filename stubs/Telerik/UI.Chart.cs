// Stand-in for Telerik UI for WinForms (Telerik.WinControls.ChartView.dll and Telerik.Charting, a
// commercial library that no package registry serves). It replaces RadChartView with a plain control that
// keeps its bar series and draws them as simple grouped bars, one colour per series.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Telerik.Charting;

namespace Telerik.Charting
{
    public class CategoricalDataPoint
    {
        public CategoricalDataPoint(double value, object category) { Value = value; Category = category; }
        public double Value { get; set; }
        public object Category { get; set; }
    }
}

namespace Telerik.WinControls.UI
{
    public class CartesianArea
    {
    }

    public class BarSeries
    {
        public BarSeries(string valueMember, string categoryMember)
        {
            ValueMember = valueMember;
            CategoryMember = categoryMember;
        }

        public string Name { get; set; }
        public string ValueMember { get; set; }
        public string CategoryMember { get; set; }
        public List<CategoricalDataPoint> DataPoints { get; } = new List<CategoricalDataPoint>();
    }

    public class RadChartView : Control, ISupportInitialize
    {
        static readonly Color[] Palette = { Color.SteelBlue, Color.DarkOrange, Color.SeaGreen, Color.IndianRed };

        public RadChartView() { DoubleBuffered = true; }

        public CartesianArea AreaDesign { get; set; }
        /// <summary>
        /// DataSource is kept but nothing is drawn from it: only points added to a series'
        /// DataPoints appear, while Telerik creates the points of a bound series from it through
        /// ValueMember and CategoryMember.
        /// </summary>
        public object DataSource { get; set; }
        /// <summary>
        /// ShowGrid is kept but no grid lines are drawn, unlike Telerik.
        /// </summary>
        public bool ShowGrid { get; set; }
        public List<BarSeries> Series { get; } = new List<BarSeries>();

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var categories = Series.SelectMany(s => s.DataPoints).Select(p => p.Category).Distinct().ToList();
            if (categories.Count == 0) return;
            double max = Math.Max(1, Series.SelectMany(s => s.DataPoints).Max(p => p.Value));
            float groupWidth = (float)ClientSize.Width / categories.Count;
            float barWidth = groupWidth * 0.8f / Series.Count;
            float plotHeight = ClientSize.Height - Font.Height - 2;
            for (int s = 0; s < Series.Count; s++)
            {
                using (var brush = new SolidBrush(Palette[s % Palette.Length]))
                    foreach (var point in Series[s].DataPoints)
                    {
                        int c = categories.IndexOf(point.Category);
                        float height = (float)(point.Value / max * plotHeight);
                        e.Graphics.FillRectangle(brush, c * groupWidth + groupWidth * 0.1f + s * barWidth, plotHeight - height, barWidth, height);
                    }
            }
            for (int c = 0; c < categories.Count; c++)
                TextRenderer.DrawText(e.Graphics, Convert.ToString(categories[c]), Font,
                    new Rectangle((int)(c * groupWidth), (int)plotHeight + 2, (int)groupWidth, Font.Height), ForeColor);
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}
