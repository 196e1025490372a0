using System;
using System.Collections.Generic;
using System.Text;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Xml;

namespace Ixrolia.Maintain.Sketch
{
    /// <summary>
    /// Provides all objects and functionality that is normally encapsulated in a Windows application's sketch canvas.  Once
    /// vector and properties have been set, provides the ability to create an image of a sketch.
    /// </summary>
    internal class SketchCanvas
    {
        #region Constants

        /// <summary>
        /// Fill colors - used to assign a color to each area in a sketch.
        /// </summary>
        protected static Color[] areaFillColors = new Color[] {
            ColorTranslator.FromHtml("#00FFFF"),
            ColorTranslator.FromHtml("#FF00FF"),
            ColorTranslator.FromHtml("#C0C0C0"),
            ColorTranslator.FromHtml("#FFAACC"),
            ColorTranslator.FromHtml("#8A2BE2"),
            ColorTranslator.FromHtml("#A52A2A"),
            ColorTranslator.FromHtml("#0099CC"),
            ColorTranslator.FromHtml("#00CCFF"),
            ColorTranslator.FromHtml("#336633"),
            ColorTranslator.FromHtml("#33FF33"),
            ColorTranslator.FromHtml("#660099"),
            ColorTranslator.FromHtml("#9933CC"),
            ColorTranslator.FromHtml("#CC00CC"),
            ColorTranslator.FromHtml("#FF00CC"),
            ColorTranslator.FromHtml("#CCCC33"),
            ColorTranslator.FromHtml("#FFCC66"),
            ColorTranslator.FromHtml("#FFCCCC"),
            ColorTranslator.FromHtml("#FF33FF"),
            ColorTranslator.FromHtml("#FFCC00"),
            ColorTranslator.FromHtml("#993300") };

        #endregion
        #region Properties

        /// <summary>
        /// The areas that make up the sketch.
        /// </summary>
        public List<Area> Areas { get { return areas; } }
        protected List<Area> areas = new List<Area>();

        /// <summary>
        /// Area label controller, provides area labels and descriptions.
        /// </summary>
        public LabelController LabelController;

        /// <summary>
        /// Not used when drawing, but saved for reference.
        /// </summary>
        public readonly string Jur = "";

        /// <summary>
        /// Not used when drawing, but saved for reference.
        /// </summary>
        public readonly string Parid = "";

        /// <summary>
        /// Not used when drawing, but saved for reference.
        /// </summary>
        public readonly int Taxyr;

        /// <summary>
        /// Not used when drawing, but saved for reference.
        /// </summary>
        public readonly int Card;

        /// <summary>
        /// Not used when drawing, but saved for reference.
        /// </summary>
        public readonly int Resmod = -1;

        /// <summary>
        /// Use fill colors when drawing (areas and dimensions).
        /// </summary>
        public bool UseColors = true;

        /// <summary>
        /// Show the image border in the sketch image.
        /// </summary>
        public bool ShowImageBorder = true;

        /// <summary>
        /// Show surface areas in the sketch image.
        /// </summary>
        public bool ShowSurfaceAreas = true;

        /// <summary>
        /// Show linear dimensions in the sketch image.
        /// </summary>
        public bool ShowLineDimensions = true;

        /// <summary>
        /// Show area outlines in the sketch image.
        /// </summary>
        public bool ShowAreaOutlines = true;

        /// <summary>
        /// The grid unit (must be 0 or greater).  If 0, the grid will not be drawn.
        /// </summary>
        public int GridUnits = 1;

        public SketchImageParameters.LabelType Labels = SketchImageParameters.LabelType.StandardLabels;
        public SketchImageParameters.LegendType Legend;

        #endregion
        #region Constructors

        public SketchCanvas()
        {
        }

        public SketchCanvas(string strJur, string strParid, int nTaxyr, int nCard, int nResmod, LabelController lc)
        {
            Jur = strJur;
            Parid = strParid;
            Taxyr = nTaxyr;
            Card = nCard;
            Resmod = nResmod;
            LabelController = lc;
        }

        public SketchCanvas(string strJur, string strParid, int nTaxyr, int nCard, int nResmod, string connectString, string configFilePath)
        {
            Jur = strJur;
            Parid = strParid;
            Taxyr = nTaxyr;
            Card = nCard;
            Resmod = nResmod;
            LabelController = new LabelController(strJur, nTaxyr, nResmod, connectString, configFilePath);
        }

        #endregion
        #region Creating

        /// <summary>
        /// Eeads XML as stored in UT_SKETCH to add areas to the sketch.
        /// </summary>
        /// <param name="xml">The XML from the vector column in UT_SKETCH.</param>
        public void AddAreasFromXml(string xml)
        {
            XmlDocument xmldoc = new XmlDocument();
            xmldoc.LoadXml(xml);
            XmlNodeList areanodes = xmldoc.SelectNodes("//AREA");
            Area area;
            foreach (XmlNode areanode in areanodes)
            {
                area = new Area();
                area.CreateAreaFromXml(areanode.OuterXml);
                if (area.HasValidVector && !area.IsMark)
                    area.FillColor = areaFillColors[areas.Count % areaFillColors.Length];
                areas.Add(area);
            }
            // Sorting has to happen before SetLineVisibility, because that pass compares each area
            // only with the ones after it.
            areas.Sort();   // this will put all mark areas ('M' attribute) at the end of the list
            SetLineVisibility();
        }

        /// <summary>
        /// Adds areas to the sketch canvas based on a vector string.
        /// </summary>
        /// <param name="vector"></param>
        public void AddAreasFromVector(string vector)
        {
            vector = vector.ToUpper();
            // A vector like "A1A2" splits into "", "1" and "2". The empty piece and the bare "N"
            // or "NV" pieces are skipped, and the leading "A" that Split removed is put back
            // before parsing.
            string[] areavectors = vector.Split('A');
            Area area;
            foreach (string areavector in areavectors)
            {
                if (areavector != "" && areavector != "N" && areavector != "NV")
                {
                    area = new Area();
                    area.CreateAreaFromVector("A" + areavector);
                    if (area.HasValidVector)
                        area.FillColor = areaFillColors[areas.Count % areaFillColors.Length];
                    areas.Add(area);
                }
            }
            areas.Sort();   // this will put all mark areas ('M' attribute) at the end of the list
            SetLineVisibility();
        }

        /// <summary>
        /// Determines which lines are visible in all areas.
        /// </summary>
        public void SetLineVisibility()
        {
            // Every flag is reset first, so calling this again after adding more areas gives the
            // same result as a single pass.
            foreach (Area area in areas)
            {
                foreach (AreaEntity entity in area.AreaEntities)
                {
                    entity.IsVisible = true;
                    entity.DimensionIsVisible = true;
                }
            }

            //remove double lines (lines pointing in opposite directions that are together.
            for (int i = 0; i < areas.Count; i++)   // go through each area
            {
                Area currarea = areas[i];
                // see if the area has overlapping lines with itself or with another area (using a brute-force).
                // if it does - set one of the lines as invisible
                for (int j = 0; j < currarea.AreaEntities.Count; j++) // go though each entity in the current area
                {
                    AreaEntity curren = currarea.AreaEntities[j];
                    if (curren is LineEntity)
                    {
                        for (int k = j + 1; k < currarea.AreaEntities.Count; k++)   // for each entity (one up)
                        {
                            AreaEntity comparisonen = currarea.AreaEntities[k];

                            // Two lines in the same area that run over the same span in opposite
                            // directions cancel out. Both the lines and their dimensions are
                            // hidden.
                            if (comparisonen is LineEntity && curren.StartPoint == comparisonen.EndPoint && curren.EndPoint == comparisonen.StartPoint)
                            {
                                curren.IsVisible = false;
                                curren.DimensionIsVisible = false;
                                comparisonen.IsVisible = false;
                                comparisonen.DimensionIsVisible = false;
                            }
                        }
                    }
                }

                for (int j = i + 1; j < areas.Count; j++)   // go through remaining areas to check with current area for equality
                {
                    Area comparisonarea = areas[j];

                    foreach (AreaEntity currentaen in currarea.AreaEntities)    // go through all entities in the current area
                    {
                        foreach (AreaEntity comparisonaen in comparisonarea.AreaEntities)   // go through all entities of the comparison area
                        {
                            // Between different areas, a shared edge matches in either direction.
                            // Only the dimension is hidden, so the outline is still drawn.
                            if (currentaen.StartPoint == comparisonaen.EndPoint && currentaen.EndPoint == comparisonaen.StartPoint
                                || currentaen.StartPoint == comparisonaen.StartPoint && currentaen.EndPoint == comparisonaen.EndPoint)
                            {
                                // The dimension stays on the larger area. On a tie, the later area
                                // in the list loses its dimension.
                                if (currarea.SurfaceArea < comparisonarea.SurfaceArea)
                                    currentaen.DimensionIsVisible = false;
                                else
                                    comparisonaen.DimensionIsVisible = false;
                            }
                        }
                    }
                }
            }
        }

        #endregion
        #region Image

        /// <summary>
        /// Returns a rectangle that bounds the combination of all areas in the sketch.
        /// </summary>
        public RectangleF Bounds
        {
            get
            {
                if (areas.Count < 1)
                    return new RectangleF(0, 0, 0, 0);

                // The first area seeds the bounds. The loop visits it again, which changes
                // nothing.
                RectangleF bounds = areas[0].Path.GetBounds();

                foreach (Area area in areas)
                {
                    RectangleF curr = area.Path.GetBounds();
                    if (curr.Left < bounds.Left)
                    {
                        // Width grows by the shift so the right edge stays put. For example, with
                        // X=10 and W=5 (right edge 15), a curr.X of 4 gives W=11 and X=4.
                        bounds.Width += bounds.X - curr.X;
                        bounds.X = curr.X;
                    }
                    if (curr.Top < bounds.Top)
                    {
                        bounds.Height += bounds.Y - curr.Y;
                        bounds.Y = curr.Y;
                    }
                    if (curr.Right > bounds.Right)
                        bounds.Width = curr.Right - bounds.X;
                    if (curr.Bottom > bounds.Bottom)
                        bounds.Height = curr.Bottom - bounds.Y;
                }
                return bounds;
            }
        }

        /// <summary>
        /// Gets the midpoint of the bounds property.
        /// </summary>
        public PointF Midpoint
        {
            get
            {
                RectangleF bounds = Bounds;
                // With no areas the bounds are empty, so this gives (0,0).
                return new PointF(bounds.X + (bounds.Width / 2), bounds.Y + (bounds.Height / 2));
            }
        }

        /// <summary>
        /// Tells whether the canvas has vectors to draw.
        /// </summary>
        public bool HasVectors
        {
            get
            {
                foreach (Area area in areas)
                    if (area.HasValidVector || area.ErrorMessage != "")
                        return true;
                return false;
            }
        }

        /// <summary>
        /// Gets the label of an area using the label delegate, or returns the area's VectorCode property if the delegate is null.
        /// </summary>
        /// <param name="area">The area for which to report a label.</param>
        /// <returns>A label for the area.</returns>
        public string GetAreaLabel(Area area, Graphics g, Font f, float maxWidth)
        {
            if (LabelController != null)
            {
                // Mark labels are requested without a graphics object, font or width.
                if (area.IsMark)
                    return LabelController.GetLabel(area, null, null, 0);
                else
                    return LabelController.GetLabel(area, g, f, maxWidth);
            }
            else
                return area.VectorCode;
        }

        /// <summary>
        /// Gets the description of an area using the label delegate, or returns the area's VectorCode property if the delegate is null.
        /// </summary>
        /// <param name="area">The area for which to report a description.</param>
        /// <returns>A description for the area.</returns>
        public string GetAreaDescription(Area area)
        {
            if (LabelController != null)
                return LabelController.GetDescription(area);
            else
                return area.VectorCode;
        }

        /// <summary>
        /// Draws the sketch onto a graphics object.
        /// </summary>
        /// <param name="g">The graphics object upon which to draw the sketch.</param>
        /// <param name="pen">The pen with which to draw the areas.</param>
        /// <param name="selectedArea">The area to draw with the selected pen.</param>
        public void DrawSketch(Graphics g, Pen pen, Area selectedArea)
        {
            // Mapping a unit vector through the current transform gives d, the device pixels per
            // drawing unit. Dividing the 8 pt size by d keeps label text about the same size on
            // screen whatever the zoom. A zero scale would make d zero.
            PointF[] points = new PointF[] { new PointF(0, 0), new PointF(0, 1) };
            g.Transform.TransformPoints(points);
            float d = AreaEntity.GetDistance(points[0], points[1]);
            
            SolidBrush textBrush = new SolidBrush(Color.Black);
            SolidBrush dimBrush = UseColors ? new SolidBrush(Color.Blue) : new SolidBrush(Color.Black);
            Font areaLabelFont = new Font("Arial", 8 / d);

            for (int q = 0; q < areas.Count; q++)
            {
                Area area = areas[q];
                area.DrawArea(g, pen, area == selectedArea, null, UseColors, ShowAreaOutlines);

                string label = "";

                switch (Labels)
                {
                    case SketchImageParameters.LabelType.StandardLabels:
                        label = GetAreaLabel(area, g, areaLabelFont, area.Path.GetBounds().Width);
                        break;
                    case SketchImageParameters.LabelType.AreaCode:
                        label = area.AreaCode;
                        break;
                    case SketchImageParameters.LabelType.VectorCode:
                        label = area.VectorCode;
                        break;
                    case SketchImageParameters.LabelType.OverrideLabels:
                        // This gives A..Z for indexes 0-25 and prefixes an extra "A" for each
                        // further 26: 26 becomes "AA", 27 "AB", 52 "AAA". DrawLegend uses the same
                        // scheme on the same index, so the IDs match.
                        int i = q;
                        while (i > 25)
                        {
                            label += "A";
                            i -= 26;
                        }
                        label += (char)('A' + i);
                        break;
                    case SketchImageParameters.LabelType.NoLabels:
                        label = " ";
                        break;
                }
                area.DrawLabelAndDimensions(g, areaLabelFont, textBrush, dimBrush, label, ShowSurfaceAreas, ShowLineDimensions);
            }
        }

        /// <summary>
        /// Given a graphics object to draw on, a grid boundary and space between grid lines, this method will draw
        /// small gray lines around the sketch.
        /// </summary>
        /// <param name="g"></param>
        /// <param name="gridBounds"></param>
        /// <param name="units"></param>
        protected void DrawGrid(Graphics g, RectangleF gridBounds, int units)
        {
            Pen pen = new Pen(Color.LightGray);
            // A zero-width pen is drawn as a single device pixel whatever the transform.
            pen.Width = 0;   // note: by leaving the width as 0 the pen is always 1px wide (no thicker than 1px when zooming - regardless of the zomm factor)
            // The start is truncated to an integer, so grid lines fall on whole-number multiples
            // of units counted from that point. units must be positive or the loops never end.
            for (int i = (int)gridBounds.Left; i <= gridBounds.Right; i += units)
                g.DrawLine(pen, i, gridBounds.Top, i, gridBounds.Bottom);
            for (int i = (int)gridBounds.Top; i <= gridBounds.Bottom; i += units)
                g.DrawLine(pen, gridBounds.Left, i, gridBounds.Right, i);
        }

        /// <summary>
        /// Draws the legend (a table) to the sketch image.
        /// </summary>
        /// <param name="g">Graphics object we are drawing on.</param>
        /// <param name="width">The total width of the image.</width>
        /// <param name="height">The total height of the image.</height>
        /// <returns></returns>
        protected float DrawLegend(Graphics g, int width, int height)
        {
            int margin = 3;
            // For example, with a width of 800 the table may take (800 - 6) * 0.3 = 238.2 pixels
            // before the description column is shrunk.
            float maxpcentforlegend = 0.3F; //number from 0 to 1, this is the percent of the graphic that will be used for the legend table

            // The legend is drawn before the zoom transform is set, so d is normally 1 here and
            // the font is 8 pt.
            PointF[] points = new PointF[] { new PointF(0, 0), new PointF(0, 1) };
            g.Transform.TransformPoints(points);
            float d = AreaEntity.GetDistance(points[0], points[1]);

            Font legendFont = new Font("Arial", 8 / d);

            string jurstring = "", parstring = "";
            if (Legend == SketchImageParameters.LegendType.ExtendedLegend)
            {
                // The trailing "\n " adds a blank line so both header columns measure to the same
                // height.
                jurstring = "Jur: \nParcel: \nTaxyr: \nCard: \n ";
                parstring = Jur + "\n" + Parid + "\n" + Taxyr + "\n" + Card + "\n ";
            }

            // area calcuations:
            StringBuilder labelBuild = new StringBuilder();
            // The ID column only exists for override and vector-code labels. In other modes
            // labelBuild stays empty and measures near zero.
            if (Labels == SketchImageParameters.LabelType.OverrideLabels || Labels == SketchImageParameters.LabelType.VectorCode)
                labelBuild.Append("ID\n");
            StringBuilder codeBuild = new StringBuilder("Code\n");
            StringBuilder descBuild = new StringBuilder("Description\n");
            StringBuilder areaBuild = new StringBuilder("Area\n");

            string errmess = "";
            string errmarker = "*";
            for (int areaIndex = 0; areaIndex < areas.Count; areaIndex++)
            {
                Area area = areas[areaIndex];
                if (area.HasValidVector || area.ErrorMessage != "")
                {
                    string displaylabel = "";
                    if (Labels == SketchImageParameters.LabelType.VectorCode)
                    {
                        displaylabel = area.VectorCode;
                    }
                    else
                    {
                        int i = areaIndex;
                        while (i > 25)
                        {
                            displaylabel += "A";
                            i -= 26;
                        }
                        displaylabel += (char)('A' + i);
                    }

                    // An area with an error replaces its ID with a run of asterisks (*, **,
                    // ***...), and the same marker starts its line in the error list at the
                    // bottom.
                    if (area.ErrorMessage != "")
                    {
                        displaylabel = errmarker;
                        errmess += displaylabel + " " + area.ErrorMessage + "\n";
                        errmarker += "*";
                    }

                    if (Labels == SketchImageParameters.LabelType.OverrideLabels || Labels == SketchImageParameters.LabelType.VectorCode)
                        labelBuild.Append(displaylabel + "\n");
                    codeBuild.Append(area.AreaCode + "\n");
                    descBuild.Append(GetAreaDescription(area) + "\n");
                    areaBuild.Append(area.SurfaceArea.ToString() + "\n");
                }
            }

            float middlewidth = g.MeasureString(descBuild.ToString(), legendFont).Width + 3; // a little explanation for this 3 -
            // any text in a graphics object will have a small amount of padding to the left and/ right of it - our edge will be 3 pixels to either side

            float lastwidth = g.MeasureString(labelBuild.ToString(), legendFont).Width + 3
                + g.MeasureString(codeBuild.ToString(), legendFont).Width + 3
                + g.MeasureString(areaBuild.ToString(), legendFont).Width + 1; // small padding on the righ- the area field is right justified

            float topwidth = g.MeasureString(jurstring, legendFont).Width
                + g.MeasureString(parstring, legendFont).Width + 1;

            float legendwidth = Math.Max(middlewidth + lastwidth, topwidth);

            // Shrinking only happens when the columns, not the header, set the width and the table
            // is wider than its share. middlewidth can end up zero or negative, and then the
            // description column is left out below.
            if (((middlewidth+lastwidth) > topwidth) && (legendwidth > (width-(margin*2))*maxpcentforlegend))
            {
                middlewidth = ((width - (margin * 2)) * maxpcentforlegend) - lastwidth;
                legendwidth = Math.Max(middlewidth + lastwidth, topwidth);
            }

            // The table is right-aligned, one margin in from the image edge. typilright keeps that
            // left edge for the underline.
            float typistop = width - legendwidth - margin;
            float typilright = typistop,
                typilbot = margin;

            // draw the first row of extended legends - right aligns. should always fit b/c of previous calculations.
            Brush black = new SolidBrush(Color.Black);
            StringFormat drawFormatRight = new StringFormat();
            drawFormatRight.Alignment = StringAlignment.Far;
            StringFormat drawFormatCenter = new StringFormat();
            drawFormatCenter.Alignment = StringAlignment.Center;
            StringFormat drawFormatTrimming = new StringFormat();
            drawFormatTrimming.Trimming = StringTrimming.EllipsisCharacter;
            drawFormatTrimming.FormatFlags = StringFormatFlags.NoWrap;

            //two row output for header
            g.DrawString(jurstring, legendFont, black, typistop + g.MeasureString(jurstring, legendFont).Width, typilbot, drawFormatRight);
            g.DrawString(parstring, legendFont, black, typistop + g.MeasureString(jurstring, legendFont).Width, typilbot);
            typilbot += g.MeasureString(jurstring, legendFont).Height;

            // Centring uses x = left + width/2 with Center alignment.
            g.DrawString(labelBuild.ToString(), legendFont, black, typistop + g.MeasureString(labelBuild.ToString(), legendFont).Width / 2, typilbot, drawFormatCenter);
            typistop += g.MeasureString(labelBuild.ToString(), legendFont).Width + 3;

            g.DrawString(codeBuild.ToString(), legendFont, black, typistop, typilbot);
            typistop += g.MeasureString(codeBuild.ToString(), legendFont).Width + 3;

            if (middlewidth > 0)
            {
                g.DrawString(descBuild.ToString(), legendFont, black, new RectangleF(typistop, typilbot, middlewidth, height), drawFormatTrimming);
                typistop += middlewidth + 3;
            }

            // The area column is right-aligned, so x is moved to its right edge first.
            typistop += g.MeasureString(areaBuild.ToString(), legendFont).Width;
            g.DrawString(areaBuild.ToString(), legendFont, black, typistop, typilbot, drawFormatRight);

            // The header row's height is used to place the underline beneath the header line of
            // the columns.
            typilbot += g.MeasureString("ID Code Description Area", legendFont).Height;
            g.DrawLine(new Pen(Color.Black, 0), typilright, typilbot - 1, typistop, typilbot - 1);

            // Error text wraps to the legend width and is painted on white at the bottom of the
            // image, over anything below it.
            float errorlength = g.MeasureString(errmess, legendFont, (int)legendwidth).Height;
            RectangleF errstr = new RectangleF(typilright, height - errorlength - margin, legendwidth, errorlength + margin);
            g.FillRectangle(new SolidBrush(Color.White), errstr);
            g.DrawString(errmess, legendFont, black, errstr);
            // The result covers the table plus a margin on each side. The caller adds 1 and uses
            // it as the pixel width taken from the drawing area.
            return legendwidth + margin*2;
        }

        /// <summary>
        /// Given a graphics width, a sketch canvas, and specified sketch size and cushion, this method will draw the sketch image
        /// </summary>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <returns></returns>
        public Bitmap CreateSketchImage(int width, int height)
        {
            int imageBorderWidth = 2;
            int cushion = 3;
            int cush = cushion;
            if (ShowImageBorder)
                cush += imageBorderWidth;


            // Returns null rather than an empty image when no area has a valid vector or an error.
            if (!HasVectors)
                return null;
            
            Bitmap image = new Bitmap(width, height);

            // draw background (a bianca background)
            Graphics g = Graphics.FromImage(image);

            // draw outline
            Pen blackPen = new Pen(Color.Black);
            blackPen.Width = 0;   // note: by leaving the width as 0 the pen is always 1px wide (no thicker than 1px when zooming - regardless of the zomm factor)
            RectangleF bounds = Bounds;

            // The background is filled before anything else, because a new Bitmap starts
            // transparent.
            g.FillRectangle(new SolidBrush(Color.White), 0, 0, width, height);

            int legendwidth = 0;
            int errheight = 0;
            if (Legend != SketchImageParameters.LegendType.NoLegend)
            {
                legendwidth = (int)(DrawLegend(g, width, height) + 1);
            }
            else
            {
                StringBuilder errlabelbuild = new StringBuilder();
                foreach (Area area in areas)
                    if (area.ErrorMessage != "")
                        errlabelbuild.Append("Error: " + area.ErrorMessage + '\n');
                if (errlabelbuild.Length > 0)
                {
                    Font legendFont = new Font("Arial", 8);
                    // The 0.5 rounds the measured height, and the cushion adds space above the
                    // error text.
                    errheight = (int)(g.MeasureString(errlabelbuild.ToString(), legendFont, width-cush*2).Height + cushion + 0.5F);
                    g.DrawString(errlabelbuild.ToString(), legendFont, new SolidBrush(Color.Black), new RectangleF(cush, height - errheight - imageBorderWidth, width-cush*2, errheight));
                }
            }

            float zoom = 1;
            // The scale fits the bounds into the space left after the legend and error text. An
            // empty or degenerate sketch keeps a zoom of 1.
            if (bounds.Width > 0 && bounds.Height > 0)
                zoom = Math.Min((width - legendwidth - 2 * cush) / (bounds.Width), (height - errheight - 2 * cush) / (bounds.Height));
            
            if (zoom > 0)
            {
                // first zom
                g.ScaleTransform(zoom, zoom);
                // then move drawing contents to center of drawing box
                g.TranslateTransform(((width - legendwidth)) / 2 - (bounds.Left + bounds.Right)*zoom / 2, ((height - errheight)) / 2 - (bounds.Top + bounds.Bottom)*zoom/2, MatrixOrder.Append);
            }

            int currgrid = GridUnits;
            if (currgrid > 0 && zoom > 0)    // zero means no grid
            {
                // The grid step is multiplied by 10 until lines are at least 2 pixels apart. For
                // example, unit 1 at zoom 0.05: 1*0.05 = 0.05, then 10 gives 0.5, then 100 gives 5
                // and stops.
                while (currgrid * zoom < 2)
                    currgrid *= 10; // draw a grid of each grid unit until it is too detailed so that it looks too muddled for a user
                
                RectangleF gridBounds = new RectangleF(bounds.Location, bounds.Size);
                // The bounds are widened in drawing units to cover the whole free region, so the
                // grid fills the image and not just the sketch.
                gridBounds.X -= ((width - legendwidth) / zoom - bounds.Width) / 2;
                gridBounds.Width += (width - legendwidth) / zoom - bounds.Width;
                gridBounds.Y -= ((height - errheight) / zoom - bounds.Height) / 2;
                gridBounds.Height += (height - errheight) / zoom - bounds.Height;
                DrawGrid(g, gridBounds, currgrid);
            }

            if (Legend != SketchImageParameters.LegendType.NoLegend)
            {
                // The separator is drawn in pixels with the identity transform, and the sketch
                // transform is then restored.
                Matrix m = g.Transform;
                g.Transform = new Matrix();
                g.DrawLine(blackPen, width - legendwidth, 0, width - legendwidth, height);
                g.Transform = m; 
            }
            if (zoom > 0)
                DrawSketch(g, blackPen, null);

            if (ShowImageBorder)
            {
                // The border is drawn last in pixel space so it sits over the grid, sketch and
                // legend.
                g.Transform = new Matrix();
                Brush blackBrush = new SolidBrush(Color.Black);
                g.FillRectangle(blackBrush, new Rectangle(0, 0, imageBorderWidth, height));
                g.FillRectangle(blackBrush, new Rectangle(0, 0, width, imageBorderWidth));
                g.FillRectangle(blackBrush, new Rectangle(width - imageBorderWidth, 0, imageBorderWidth, height));
                g.FillRectangle(blackBrush, new Rectangle(0, height - imageBorderWidth, width, imageBorderWidth));
            }
            return image;
        }
        #endregion
    }
}
