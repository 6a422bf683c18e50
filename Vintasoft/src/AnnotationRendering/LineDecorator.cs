/*
 * Draws open lines and paths with optional arrowheads at their free ends. Both entry points first
 * stroke the line with the style's pen, then call DrawArrow once per end: the shape from
 * GetFillStyle goes on the first point and the shape from GetOutlineStyle on the last, each aimed
 * by a neighbouring point so it follows the line there. GetSegmentEndPoint lets the path variant
 * find where the segment before the last one ends. Arrowheads use a solid copy of the line pen, so
 * a dashed line still gets unbroken heads.
 */
using System;
using System.Windows.Media;
using System.Windows;

namespace AnnotationRendering
{
    internal static class LineDecorator
    {
        internal static void DrawPathArrows(DrawingContext drawingContext, DrawingStyle style, PathGeometry geometry)
        {
            // The whole geometry is stroked before any arrowhead, so the heads are painted over
            // the line ends.
            drawingContext.DrawGeometry(null, style.GetPen(), geometry);
            PathFigureCollection figures = geometry.Figures;
            for (Int32 i = 0; i < figures.Count; i++)
            {
                PathFigure currFigure = figures[i];
                // A closed figure has no loose ends, so only open figures with at least one
                // segment get arrowheads.
                if (!currFigure.IsClosed)
                {
                    PathSegmentCollection segments = currFigure.Segments;
                    Int32 segCount = segments.Count;
                    if (segCount > 0)
                    {
                        if (style.GetFillStyle() != null)
                        {
                            Point retPoint;
                            retPoint = new Point();
                            // The reference point is the first point the path heads toward after
                            // StartPoint: the end of a line, or the first control point of a
                            // Bézier, which sets the curve's starting tangent. Arc segments throw
                            // NotSupportedException here.
                            PathSegment currSegment = segments[0];
                            if (currSegment is LineSegment)
                                retPoint = ((LineSegment)currSegment).Point;
                            else if (currSegment is PolyLineSegment)
                                retPoint = ((PolyLineSegment)currSegment).Points[0];
                            else if (currSegment is BezierSegment)
                                retPoint = ((BezierSegment)currSegment).Point1;
                            else if (currSegment is PolyBezierSegment)
                                retPoint = ((PolyBezierSegment)currSegment).Points[0];
                            else if (currSegment is QuadraticBezierSegment)
                                retPoint = ((QuadraticBezierSegment)currSegment).Point1;
                            else if (currSegment is PolyQuadraticBezierSegment)
                                retPoint = ((PolyQuadraticBezierSegment)currSegment).Points[0];
                            else if (currSegment is ArcSegment)
                                throw new NotSupportedException();
                            // Changing the dash style on a clone leaves the pen that drew the line
                            // untouched.
                            Pen clonePen = style.GetPen().Clone();
                            clonePen.DashStyle = DashStyles.Solid;
                            DrawArrow(drawingContext, clonePen, style.GetFillStyle(), retPoint, currFigure.StartPoint);
                        }
                        if (style.GetOutlineStyle() != null)
                        {
                            Point retFirstPoint;
                            retFirstPoint = new Point();
                            Point retSecondPoint;
                            retSecondPoint = new Point();
                            // The end arrow needs the last point and the one before it, since
                            // their difference gives the direction the path arrives from.
                            PathSegment currLastSegment = segments[segCount - 1];
                            if (currLastSegment is LineSegment)
                            {
                                retSecondPoint = ((LineSegment)currLastSegment).Point;
                                // With one segment, the point before the end is StartPoint.
                                // Otherwise it is where the previous segment ends: from (5,0) to
                                // (5,5), DrawArrow gets atan2(-5, 0) = -90 degrees and rotates by
                                // 0.
                                if (segments.Count > 1)
                                    retFirstPoint = GetSegmentEndPoint(segments[segCount - 2]);
                                else
                                    retFirstPoint = currFigure.StartPoint;
                            }
                            else if (currLastSegment is PolyLineSegment)
                            {
                                PointCollection points = ((PolyLineSegment)currLastSegment).Points;
                                // Poly segments take their last two points, so their collection is
                                // expected to hold at least two.
                                retFirstPoint = points[points.Count - 2];
                                retSecondPoint = points[points.Count - 1];
                            }
                            else if (currLastSegment is BezierSegment)
                            {
                                BezierSegment bs = (BezierSegment)currLastSegment;
                                // The second control point and the end point give the cubic
                                // curve's tangent where it arrives.
                                retFirstPoint = bs.Point2;
                                retSecondPoint = bs.Point3;
                            }
                            else if (currLastSegment is PolyBezierSegment)
                            {
                                PointCollection points = ((PolyBezierSegment)currLastSegment).Points;
                                retFirstPoint = points[points.Count - 2];
                                retSecondPoint = points[points.Count - 1];
                            }
                            else if (currLastSegment is QuadraticBezierSegment)
                            {
                                QuadraticBezierSegment qbs = (QuadraticBezierSegment)currLastSegment;
                                retFirstPoint = qbs.Point1;
                                retSecondPoint = qbs.Point2;
                            }
                            else if (currLastSegment is PolyQuadraticBezierSegment)
                            {
                                PointCollection points = ((PolyQuadraticBezierSegment)currLastSegment).Points;
                                retFirstPoint = points[points.Count - 2];
                                retSecondPoint = points[points.Count - 1];
                            }
                            else if (currLastSegment is ArcSegment)
                                throw new NotSupportedException();
                            Pen clonePen = style.GetPen().Clone();
                            clonePen.DashStyle = DashStyles.Solid;
                            DrawArrow(drawingContext, clonePen, style.GetOutlineStyle(), retFirstPoint, retSecondPoint);
                        }
                    }
                }
            }
        }

        internal static void DrawPolylineArrows(DrawingContext drawingContext, DrawingStyle style, Point[] points)
        {
            Pen linePen = style.GetPen();
            // Each consecutive pair becomes its own line. With fewer than two points, nothing is
            // drawn and no arrows follow.
            for (int index = 0; index < points.Length - 1; index++)
                drawingContext.DrawLine(linePen, points[index], points[index + 1]);
            if (points.Length > 1)
            {
                if (style.GetFillStyle() != null || style.GetOutlineStyle() != null)
                {
                    // One solid clone serves both heads and is made only when at least one head
                    // will be drawn.
                    Pen clonePen = linePen.Clone();
                    clonePen.DashStyle = DashStyles.Solid;
                    // The start head is aimed from points[0] toward points[1]. The end head is
                    // aimed from the last point toward the one before it.
                    if (style.GetFillStyle() != null)
                        DrawArrow(drawingContext, clonePen, style.GetFillStyle(), points[1], points[0]);
                    if (style.GetOutlineStyle() != null)
                        DrawArrow(drawingContext, clonePen, style.GetOutlineStyle(), points[points.Length - 2], points[points.Length - 1]);
                }
            }
        }

        #region Helper methods

        /// <summary>
        /// Gets the point of the PathSegment.
        /// </summary>
        /// <param name="segment">The PathSegment.</param>
        /// <returns>The Point.</returns>
        internal static Point GetSegmentEndPoint(PathSegment segment)
        {
            // Returns where the segment finishes, which is where the next segment of the figure
            // begins. Poly segments give the last point of their collection.
            if (segment is LineSegment)
                return ((LineSegment)segment).Point;
            else if (segment is PolyLineSegment)
            {
                PointCollection pc = ((PolyLineSegment)segment).Points;
                return pc[pc.Count - 1];
            }
            else if (segment is BezierSegment)
                return ((BezierSegment)segment).Point3;
            else if (segment is PolyBezierSegment)
            {
                PointCollection pc = ((PolyBezierSegment)segment).Points;
                return pc[pc.Count - 1];
            }
            else if (segment is QuadraticBezierSegment)
                return ((QuadraticBezierSegment)segment).Point2;
            else if (segment is PolyQuadraticBezierSegment)
            {
                PointCollection pc = ((PolyQuadraticBezierSegment)segment).Points;
                return pc[pc.Count - 1];
            }
            else if (segment is ArcSegment)
                return ((ArcSegment)segment).Point;
            else
                throw new NotSupportedException();
        }

        // draw arrow in the specified point and direction
        private static void DrawArrow(DrawingContext drawingContext, Pen pen, ShapeGeometry arrowShape, Point directionPoint, Point location)
        {
            Geometry arrow = arrowShape.GetGeometry();
            // Atan2 of the vector from location to directionPoint gives its angle in radians. For
            // example, location (0,0) with directionPoint (10,0) gives 0, and with (0,10) gives
            // π/2.
            double angle = Math.Atan2(directionPoint.Y - location.Y, directionPoint.X - location.X);
            angle = AngleCalculator.ConvertRadianToDegree(angle);
            // RotateTransform takes degrees. After adding 90, the two examples become rotations of
            // 90 and 180 degrees.
            angle += 90;
            // The geometry's own transform runs first, then the rotation about the origin, then
            // the move to location. Translating before rotating would swing the head around the
            // origin instead of turning it in place.
            TransformGroup tg = new TransformGroup();
            tg.Children.Add(arrow.Transform);
            tg.Children.Add(new RotateTransform(angle));
            tg.Children.Add(new TranslateTransform(location.X, location.Y));
            arrow.Transform = tg;
            Brush brush = null;
            // A filled shape is painted with the pen's brush, so head and line share one brush.
            // Otherwise the brush stays null and only the outline is stroked.
            if (arrowShape.IsFilled())
                brush = pen.Brush;
            drawingContext.DrawGeometry(brush, pen, arrow);
        }
        #endregion
    }
}
