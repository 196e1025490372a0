using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;

namespace Ixrolia.Maintain.Sketch
{
    /// <summary>
    /// Represents line essentials for an area.  Ie, line length, 
    /// start point, and end point.  Also includes methods for 
    /// moving and drawing the area.
    /// </summary>
    abstract class AreaEntity
    {
        //--------------------------------------------------
        //defined in the constructor
        protected PointF startPt;
        protected PointF endPt;
        protected Handle hStart;
        protected Handle hEnd;
        //--------------------------------------------------
        public abstract List<Handle> Handles { get; }

        /// <summary>
        /// The points are returned by value, so callers cannot move the entity through them;
        /// Translate is the way to move it.
        /// </summary>
        public PointF StartPoint
        {
            get { return startPt; }
        }
        public PointF EndPoint
        {
            get { return endPt; }
        }
        public PointF Midpoint
        {
            get { return AreaEntity.GetMidpoint(startPt, endPt); }
        }
       
        private bool isVisible = true;
        public bool IsVisible
        {
            get { return isVisible; }
            set { isVisible = value; }
        }
       
        private bool dimensionIsVisible = true;
        public bool DimensionIsVisible
        {
            get { return dimensionIsVisible; }
            set { dimensionIsVisible = value; }
        }

        /// <summary>
        /// The length is rounded to a whole number, e.g. a 3-by-4 offset gives "5".
        /// </summary>
        public string Dimension
        {
            get
            {
                return Convert.ToString(Math.Round(GetDistance(startPt, endPt), 0));
            }
        }

        public bool IsHorizontal
        {
            get
            {
                // These compare floats exactly, so a tiny offset makes a line count as angled.
                return this.StartPoint.Y == this.EndPoint.Y;
            }
        }

        public bool IsVertical
        {
            get
            {
                return this.StartPoint.X == this.EndPoint.X;
            }
        }

        public bool IsAngle
        {
            get
            {
                return (
                    this.StartPoint.X != this.EndPoint.X &&
                    this.StartPoint.Y != this.EndPoint.Y );
            }
        }
       
        //--------------------------------------------------


        protected AreaEntity()
        {
        }
        
        public abstract PointF GetDimensionLocation(Graphics g, Font font, bool isClockwise);
        
        public abstract void Translate(float x, float y);
       
        
        public static float GetDistance(PointF p1, PointF p2)
        {
            //distance between 2 points is the sqrt of the
            //separate x and y lengths to dist btw p1, p2
            //-----
                //sqrt of : (x1-x2)^2 + (y1-y2)^2
            //-----
            return (float)Math.Sqrt(
                Math.Pow(p1.X - p2.X, 2) + 
                Math.Pow(p1.Y - p2.Y, 2));
        }
        
        public static PointF GetMidpoint(PointF p1, PointF p2)
        {
            //mid pt is half way between p1 and p2
            return new PointF((p1.X + p2.X) / 2, (p1.Y + p2.Y) / 2);
        }
       
        /// <summary>
        /// Mirrors startPt through midPt, e.g. start (2,3) and mid (5,1) give end (8,-1); both
        /// branches reduce to 2*mid - start.
        /// </summary>
        public static PointF GetEndpoint(PointF startPt, PointF midPt)
        {
            //mid pt is half way between p1 and p2
            //so end pt is same distance past midpt

            float endX;
            if (startPt.X < midPt.X)
                endX = (midPt.X) + (midPt.X - startPt.X);
            else
                endX = (midPt.X) - (startPt.X - midPt.X);

            float endY;
            if (startPt.Y < midPt.Y)
                endY = (midPt.Y) + (midPt.Y - startPt.Y);
            else
                endY = (midPt.Y) - (startPt.Y - midPt.Y);

            return new PointF(endX, endY);
        }

        public enum Direction { Origin, QuadrantI, QuadrantII, QuadrantIII, QuadrantIV,
            Left, Right, Up, Down } ;
        
        /// <summary>
        /// Y grows downward in screen space, so a negative deltaY means up and QuadrantI is up and
        /// to the right; equal points give Origin.
        /// </summary>
        public static Direction GetRelativeDirection(PointF startPt, PointF endPt)
        {
            float deltaX = endPt.X - startPt.X;
            float deltaY = endPt.Y - startPt.Y;
            if (deltaX > 0 && deltaY < 0)
            {
                return Direction.QuadrantI;
            }
            else if (deltaX < 0 && deltaY < 0)
            {
                return Direction.QuadrantII;
            }
            else if (deltaX < 0 && deltaY > 0)
            {
                return Direction.QuadrantIII;
            }
            else if (deltaX > 0 && deltaY > 0)
            {
                return Direction.QuadrantIV;
            }
            else if (deltaX < 0 && deltaY == 0)
            {
                return Direction.Left;
            }
            else if (deltaX > 0 && deltaY == 0)
            {
                return Direction.Right;
            }
            else if (deltaX == 0 && deltaY < 0)
            {
                return Direction.Up;
            }
            else if (deltaX == 0 && deltaY > 0)
            {
                return Direction.Down;
            }
            else
            {
                return Direction.Origin;
            }
            
        }

        public abstract void Paint(Graphics g, Pen pen, bool showHandles);
        
        public abstract void DrawEntity(Graphics g, Pen pen, bool showHandles, Handle h);
        
        public abstract AreaEntity Clone();
        
        public abstract void AddToPath(GraphicsPath path);
    }

    class LineEntity : AreaEntity
    {

        public override List<Handle> Handles
        {
            get
            {
                List<Handle> handles = new List<Handle>();
                handles.Add(hStart);
                handles.Add(hEnd);
                return handles;
            }
        }
         
        /// <summary>
        /// The handles copy the points at construction, so Translate rebuilds them at the moved
        /// points.
        /// </summary>
        public LineEntity(PointF pStart, PointF pEnd)
        {
            startPt = pStart;
            endPt = pEnd;
            
            hStart = new Handle(startPt);
            hEnd = new Handle(endPt);
        }

        public override void Translate(float x, float y)
        {
            startPt.X += x;
            startPt.Y += y;
            endPt.X += x;
            endPt.Y += y;

            hStart = new Handle(startPt);
            hEnd = new Handle(endPt);
        }

        public override AreaEntity Clone()
        {
            // The clone gets new handles at the current points.
            return new LineEntity(this.startPt, this.endPt);
        }

        public override void AddToPath(GraphicsPath path)
        {
            path.AddLine(this.StartPoint, this.EndPoint);
        }

        
        public override void Paint(Graphics g, Pen pen, bool showHandles)
        {
            this.DrawEntity(g, pen, showHandles, null);
        }


        public override void DrawEntity(Graphics g, Pen pen, bool showHandles, Handle h)
        {
            //if the handles are visible draw rectangles around the handles, then draw the line
            if(showHandles)
            {
                hStart.Paint(g, pen, h == hStart);
                hEnd.Paint(g, pen, h == hEnd);
            }
            g.DrawLine(pen, this.StartPoint, this.EndPoint);
        }
       
        /// <summary>
        /// Moves the label off the line's midpoint by half the text height and width, toward the
        /// side set by direction and winding, so the text does not sit on the line.
        /// </summary>
        public override PointF GetDimensionLocation(Graphics g, Font font, bool isClockwise)
        {            
            //get location of midpoint of line
            PointF midPt = AreaEntity.GetMidpoint(StartPoint, EndPoint);            

            //get quardrant direction
            AreaEntity.Direction c = AreaEntity.GetRelativeDirection(this.StartPoint, this.EndPoint);

 
            //get size of dimension
            SizeF sz = g.MeasureString(this.Dimension, font);

            //height adjustements (for non-vertical lines)
            //-----
            if (!this.IsVertical)
            {
                if (c == Direction.Right ||
                    c == Direction.QuadrantI ||
                    c == Direction.QuadrantIV)
                {
                    if (isClockwise)
                    {
                        midPt.Y += (sz.Height / (float)2);
                    }
                    else
                    {
                        midPt.Y -= (sz.Height / (float)2);
                    }
                }
                else
                {
                    if (isClockwise)
                    {
                        midPt.Y -= (sz.Height / (float)2);
                    }
                    else
                    {
                        midPt.Y += (sz.Height / (float)2);
                    }
                }
            }


            //width adjustments (for non-horizontal lines)
            //----
            if (!this.IsHorizontal)
            {
                if (c == Direction.Up ||
                    c == Direction.QuadrantI ||
                    c == Direction.QuadrantII)
                {
                    if (isClockwise)
                    {
                        midPt.X += (sz.Width / (float)2);
                    }
                    else
                    {
                        midPt.X -= (sz.Width / (float)2);
                    }
                }
                else
                {
                    if (isClockwise)
                    {
                        midPt.X -= (sz.Width / (float)2);
                    }
                    else
                    {
                        midPt.X += (sz.Width / (float)2);
                    }
                }
            }

            return midPt;
        }
    }

    class Handle
    {
        public static readonly float HANDLE_SIZE = 8f;
        public static readonly float HIGHLIGHT_WIDTH = 2f;
        public static readonly float OSNAP_RADIUS = 10f;

        private PointF centerPt;
        public PointF CenterPoint
        {
            get { return centerPt; }
        }

        Color SEL_HANDLE_COLOR = Color.Yellow;
        Color OSNAP_HIGHLIGHT_COLOR = Color.Red;


        public Handle(PointF p)
        {
            centerPt = p;
        }

        
        //This method is the function that
        //tells us if the user has clicked on
        //the control handles. When the user
        //presses down the mouse, the X and Y
        //coordinates are passed to this function
        //and we compare if the X,Y is inside
        //any of the control handles.
        public bool Contains(PointF p, float scale)
        {
            // Dividing by scale keeps the hit box the same on screen at any zoom; a scale of 0
            // gives infinity.
            float sz = HANDLE_SIZE * (1 / scale);

            //start with a rectangle around
            //the center point with a size as big as the 
            //width of the handle
            //---------
            RectangleF testRectangle = new RectangleF();
            testRectangle.X = centerPt.X - (sz / 2);
            testRectangle.Y = centerPt.Y - (sz / 2);
            testRectangle.Height = sz;
            testRectangle.Width = sz;
            
            //if the X,Y is inside the rectangle return true.
            //---------
            return testRectangle.Contains(p);
        }

        public bool isPointInOsnapRadius(PointF p, float scale)
        {
            float osnapRadius = OSNAP_RADIUS * (1 / scale);
            float distance = AreaEntity.GetDistance(centerPt, p);
            return distance <= osnapRadius;
        }

        public void Paint(Graphics g, Pen pen)
        {
            this.Paint(g, pen, false, false);
        }

        public void Paint(Graphics g, Pen pen, bool selected)
        {
            this.Paint(g, pen, selected, false);
        }

        //The paint methods draws a small rectangle around
        //the calling coordinates. It draws a rectangle
        //whose width is HANDLE_SIZE and whose center point is the calling coordinates.
        public void Paint(Graphics g, Pen pen, bool selected, bool highlight)
        {
            //transform a line with known length (1 unit) into device space
            PointF[] p = { new PointF(0, 0), new PointF(0, 1) };
            // Graphics.Transform returns a copy, so this only measures the transform and leaves g
            // unchanged.
            g.Transform.TransformPoints(p);

            //measure the distance that (0,1) was transformed => 1 unit length
            float unitDist = AreaEntity.GetDistance(p[0], p[1]);
            // Converts the handle size in device pixels to world units, e.g. at 2 pixels per unit
            // an 8-pixel handle spans 4 units.
            float distInc = HANDLE_SIZE / unitDist;
            // The highlight box is larger by the highlight width on each side, e.g. 4 + 2*2/2 = 6
            // units at that scale.
            float selDistInc = distInc + (2 * HIGHLIGHT_WIDTH / unitDist);

            if (highlight)
            {
                g.FillRectangle(new SolidBrush(OSNAP_HIGHLIGHT_COLOR),
                    CenterPoint.X - selDistInc / 2,
                    CenterPoint.Y - selDistInc / 2,
                    selDistInc,
                    selDistInc);
                g.DrawRectangle(pen,
                    CenterPoint.X - selDistInc / 2,
                    CenterPoint.Y - selDistInc / 2,
                    selDistInc,
                    selDistInc);
            }

            //if the handle is "selected"
            //then the background will be drawn yellow
            if (selected)
                g.FillRectangle(new SolidBrush(SEL_HANDLE_COLOR),
                    CenterPoint.X - distInc / 2,
                    CenterPoint.Y - distInc / 2,
                    distInc,
                    distInc);

            //draw a rectangle around the coordinate
            g.DrawRectangle(pen, 
                CenterPoint.X - distInc / 2, 
                CenterPoint.Y - distInc / 2, 
                distInc, 
                distInc);
        }

    }
}
