using System;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace Ixrolia.Maintain.Sketch
{
  internal class BowEntity : AreaEntity
  {
    #region Data

    protected PointF ctrlPt;
    protected Handle hCtrl;

    #endregion

    #region Accessors

    public PointF CtrlPoint { get { return ctrlPt; } }
    /// <summary>
    /// The handle list is built anew on each read, with the control handle last.
    /// </summary>
    public override System.Collections.Generic.List<Handle> Handles
    {
      get
      {
        System.Collections.Generic.List<Handle> handles = new System.Collections.Generic.List<Handle>();
        handles.Add(hStart);
        handles.Add(hEnd);
        handles.Add(hCtrl);
        return handles;
      }
    }

    #endregion

    #region Constructor

    public BowEntity(PointF startPt, PointF endPt, PointF ctrlPt)
    {
      this.startPt = startPt;
      this.endPt = endPt;
      this.ctrlPt = ctrlPt;
      this.hStart = new Handle(startPt);
      this.hEnd = new Handle(endPt);
      this.hCtrl = new Handle(ctrlPt);
    }

    #endregion

    #region Method(s)

    /// <summary>
    /// The points move and the handles are rebuilt at the new points.
    /// </summary>
    public override void Translate(float x, float y)
    {
      startPt.X = startPt.X + x;
      startPt.Y = startPt.Y + y;
      endPt.X = endPt.X + x;
      endPt.Y = endPt.Y + y;
      ctrlPt.X = ctrlPt.X + x;
      ctrlPt.Y = ctrlPt.Y + y;
      hStart = new Handle(startPt);
      hEnd = new Handle(endPt);
      hCtrl = new Handle(ctrlPt);
    }

    public override AreaEntity Clone()
    {
      return new BowEntity(startPt, endPt, ctrlPt);
    }

    /// <summary>
    /// The dimension text is centered on the control point and then pushed half its height and
    /// width to one side. The side depends on which way the edge runs from start to end, so the
    /// text sits off the curve.
    /// </summary>
    public override PointF GetDimensionLocation(Graphics g, Font font, bool isClockwise)
    {
      SizeF eSize = g.MeasureString(this.Dimension, font);
      PointF p = CtrlPoint;
      AreaEntity.Direction dir = AreaEntity.GetRelativeDirection(this.StartPoint, this.EndPoint);

      if (!this.IsVertical)
      {
        if ((dir == AreaEntity.Direction.Right) ||
            (dir == AreaEntity.Direction.QuadrantI) ||
            (dir == AreaEntity.Direction.QuadrantIV))
        {
          p.Y = p.Y + eSize.Height / 2;
        }
        else
        {
          p.Y = p.Y - eSize.Height / 2;
        }
      }

      if (!this.IsHorizontal)
      {
        if ((dir == AreaEntity.Direction.Up) ||
            (dir == AreaEntity.Direction.QuadrantI) ||
            (dir == AreaEntity.Direction.QuadrantII))
        {
          p.X = p.X + eSize.Width / 2;
        }
        else
        {
          p.X = p.X - eSize.Width / 2;
        }
      }

      return p;
    }

    /// <summary>
    /// GetArc returns its matrix already inverted for sloped bows. The path is mapped by that
    /// matrix, the arc is added in the rotated frame, and then the path is mapped back by the
    /// inverse. The result is that only the new arc ends up rotated.
    /// </summary>
    public override void AddToPath(GraphicsPath path)
    {
      // Check for rotation
      float x, y, width, height, startAngle, sweepAngle;
      Matrix m = GetArc(out x, out y, out width, out height, out startAngle, out sweepAngle);

      if (m != null)
      {
        path.Transform(m);
      }

      path.AddArc(x, y, width, height, startAngle, sweepAngle);

      // Undo the transformation if it was applied
      if (m != null)
      {
        m.Invert();
        path.Transform(m);
      }
    }

    public override void Paint(Graphics g, Pen pen, bool showHandles)
    {
      this.DrawEntity(g, pen, showHandles, null);
    }

    public override void DrawEntity(Graphics g, Pen pen, bool showHandles, Handle h)
    {
      if (showHandles)
      {
        hStart.Paint(g, pen, (h == hStart));
        hEnd.Paint(g, pen, (h == hEnd));
        hCtrl.Paint(g, pen, (h == hCtrl));
      }

      // Check for rotation
      float x, y, width, height, startAngle, sweepAngle;
      Matrix m = GetArc(out x, out y, out width, out height, out startAngle, out sweepAngle);

      // Drawing inverts the matrix before multiplying it into the transform, which is the opposite
      // order from AddToPath. The second Invert restores the original matrix, and multiplying by
      // it undoes the first change to the Graphics transform.
      if (m != null)
      {
        m.Invert();
        g.MultiplyTransform(m);
      }

      g.DrawArc(pen, x, y, width, height, startAngle, sweepAngle);

      // Undo the transformation if it was applied
      if (m != null)
      {
        m.Invert();
        g.MultiplyTransform(m);
      }
    }

    /// <summary>
    /// Returns null for horizontal and vertical bows, whose arc rectangle is in sketch coordinates.
    /// For a sloped bow it returns a matrix and fills in a rectangle centered on the origin.
    /// </summary>
    private Matrix GetArc(out float x, out float y, out float width, out float height, out float startAngle, out float sweepAngle)
    {
      PointF mid = AreaEntity.GetMidpoint(this.StartPoint, this.EndPoint);

      // A typical horizontal bow entity
      if (this.IsHorizontal)
      {
        // Upper left corner of the rectangle
        x = Math.Min(this.StartPoint.X, this.EndPoint.X);

        // Width of the rectangle
        width = AreaEntity.GetDistance(this.StartPoint, this.EndPoint);

        // Height of the rectangle
        height = AreaEntity.GetDistance(this.CtrlPoint, mid) * 2;

        // Starting Angle
        startAngle = ((this.StartPoint.X < this.EndPoint.X) ? 180 : 0);

        // Y: Upper left corner and the line is above the StartPoint
        // If this is the case, the startAngle determines if we add
        //   or subtract from Y
        if ((this.CtrlPoint.Y < this.StartPoint.Y))
        {
          y = this.CtrlPoint.Y;

          // Sweep Angle
          sweepAngle = ((this.StartPoint.X < this.EndPoint.X) ? 180 : -180);
        }
        else
        {
          y = this.CtrlPoint.Y - height;

          // Sweep Angle
          sweepAngle = ((this.StartPoint.X < this.EndPoint.X) ? -180 : 180);
        }

        return null;
      }
      else if (this.IsVertical)
      {
        // Upper left corner of the rectangle
        y = Math.Min(this.StartPoint.Y, this.EndPoint.Y);

        // Width of the rectangle
        width = AreaEntity.GetDistance(this.CtrlPoint, mid) * 2;

        // Height of the rectangle
        height = AreaEntity.GetDistance(this.StartPoint, this.EndPoint);

        // Starting Angle
        startAngle = ((this.StartPoint.Y < this.EndPoint.Y) ? 270 : 90);

        // X: Upper left corner and the line is to the left of the StartPoint
        // If this is the case, the startAngle determines if we add
        //   or subtract from X
        if ((this.CtrlPoint.X < this.StartPoint.X))
        {
          x = this.CtrlPoint.X;

          // Sweep Angle
          sweepAngle = ((this.StartPoint.Y < this.EndPoint.Y) ? -180 : 180);
        }
        else
        {
          x = this.CtrlPoint.X - width;

          // Sweep Angle
          sweepAngle = ((this.StartPoint.Y < this.EndPoint.Y) ? 180 : -180);
        }

        return null;
      }
      else // Sloped bow
      {
        PointF rectEndpoint = ((this.StartPoint.X < this.EndPoint.X) ? this.StartPoint : this.EndPoint);
        PointF controlEndpoint;
        PointF newA, newB, newC;
        Matrix m;

        // Compensate for default width and height depending on direction of line
        width = AreaEntity.GetDistance(this.StartPoint, this.EndPoint);
        height = AreaEntity.GetDistance(this.CtrlPoint, mid) * 2;
        // The rectangle is centered on the origin, so the matrix alone decides where the arc is
        // placed and how it is rotated.
        x = (-1 * width / 2);
        y = (-1 * height / 2);

        // Get the start angle (based on horizontal) and the sweep angle depending on
        //   the location of the control point
        startAngle = (this.StartPoint.X < this.EndPoint.X ? 180 : 0);

        if (this.CtrlPoint.Y < mid.Y)
        {
          sweepAngle = (this.StartPoint.X < this.EndPoint.X ? 180 : -180);
          newA = new PointF(this.CtrlPoint.X - mid.X + rectEndpoint.X, this.CtrlPoint.Y - mid.Y + rectEndpoint.Y);
          newB = AreaEntity.GetEndpoint(newA, this.CtrlPoint);
          newC = AreaEntity.GetEndpoint(newA, rectEndpoint);
        }
        else
        {
          sweepAngle = (this.StartPoint.X < this.EndPoint.X ? -180 : 180);
          // When the control point is below the midpoint, it is mirrored through the midpoint
          // first, so the parallelogram is always built from a point above the chord.
          newA = new PointF((AreaEntity.GetEndpoint(this.CtrlPoint, mid)).X - mid.X + rectEndpoint.X, (AreaEntity.GetEndpoint(this.CtrlPoint, mid).Y - mid.Y + rectEndpoint.Y));
          newB = AreaEntity.GetEndpoint(newA, AreaEntity.GetEndpoint(this.CtrlPoint, mid));
          newC = AreaEntity.GetEndpoint(newA, rectEndpoint);
        }

        RectangleF rect = new System.Drawing.RectangleF(x, y, width, height);
        PointF[] pts = { newA, newB, newC };
        // This matrix maps the rectangle's upper-left, upper-right and lower-left corners onto
        // newA, newB and newC.
        m = new System.Drawing.Drawing2D.Matrix(rect, pts);
        m.Invert();

        return m;
      }
    }

    #endregion
  }
}
