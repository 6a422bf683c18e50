using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media;

using Size = System.Windows.Size;
using Brush = System.Windows.Media.Brush;
using AnnotationRendering;
using Vintasoft.Imaging.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf.UI;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction
{
    /// <summary>
    /// User can rectangly transform (move, resize, rotate, mirror) WPF annotation with help of mouse.
    /// </summary>
    public class WpfPointBasedAnnotationRectangularTransformer : WpfPointBasedAnnotationInteractionControllerBase, ISupportWpfInteractiveObjectRotation
    {

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfPointBasedAnnotationRectangularTransformer"/> class.
        /// </summary>
        /// <param name="interactiveObject">The point based interactive object.</param>
        public WpfPointBasedAnnotationRectangularTransformer(IWpfPointBasedAnnotation interactiveObject)
            : base(interactiveObject)
        {
            boundingBoxArea = new WpfInteractiveObjectBoundingBoxArea(ResourceStrings.GetTextResource18(), interactiveObject, InteractionAreaType.Content, System.Windows.Input.Cursors.SizeAll, false);
            boundingBoxSelection = new WpfInteractiveObjectBoundingBoxSelection(interactiveObject, false);

            rotationAssistant = new WpfRotationAssistantArea();

            resizePoints = new WpfBoundingBoxInteractionPoints(new WpfInteractionPoint(ResourceStrings.GetTextResource19()));

            InteractionAreaList.AddRange(resizePoints);
            InteractionAreaList.Add(rotationPoint);
            InteractionAreaList.Add(rotationCenterPoint);
            InteractionAreaList.Add(boundingBoxArea);
            InteractionAreaList.Add(boundingBoxSelection);

            InteractionAreaList.Add(rotationAssistant);

            // disable and hide the rotation center point
            rotationCenterPoint.IsEnabled = false;
            rotationCenterPoint.IsVisible = false;
            rotationCenterPoint.Background = RotationPoint.Background;
        }

        #endregion



        #region Fields

        Point lastInteractionPointLocation;
        Size lastInteractionSize;

        Point[] lastInteractionPoints = null;
        Point[] prev = null;
        Point[] transformedPoints = null;

        double lastInteractionAngle;

        WpfInteractiveObjectBoundingBoxArea boundingBoxArea;
        WpfRotationPoint rotationPoint = new WpfRotationPoint();
        WpfInteractionPoint rotationCenterPoint = new WpfInteractionPoint(ResourceStrings.GetTextResource17(), System.Windows.Input.Cursors.Cross);
        double rotationPointDistance = 20;

        bool isPreviewXMirrored = false;
        bool isPreviewYMirrored = false;
        bool shouldMirrorX = false;
        bool shouldMirrorY = false;
        WpfInteractiveObjectBoundingBoxArea boundingBoxSelection;
        WpfBoundingBoxInteractionPoints resizePoints;

        bool canMove = true;
        bool canRotate = true;
        bool canResize = true;
        bool canMirror = true;

        WpfRotationAssistantArea rotationAssistant;

        int rotationAngle;

        #endregion



        #region Properties

        /// <summary>
        /// Gets or sets the bounding box area for the selected annotation.
        /// </summary>
        /// <value>The bounding box area for the selected annotation.</value>
        public WpfInteractiveObjectBoundingBoxArea BoundingBoxArea
        {
            get
            {
                return boundingBoxArea;
            }
            set
            {
                if (value == null)
                    throw new ArgumentNullException();

                boundingBoxArea = value;
                InteractionAreaList[10] = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether user can move the annotation.
        /// </summary>
        /// <value>
        /// <b>True</b> if user can move the annotation; otherwise, <b>false</b>.
        /// </value>
        public bool CanMove
        {
            get
            {
                return canMove;
            }
            set
            {
                canMove = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether user can rotate the annotation.
        /// </summary>
        /// <value>
        /// <b>True</b> if user can rotate the annotation; otherwise, <b>false</b>.
        /// </value>
        public bool CanRotate
        {
            get
            {
                return canRotate;
            }
            set
            {
                canRotate = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether user can resize the annotation.
        /// </summary>
        /// <value>
        /// <b>True</b> if user can resize the annotation; otherwise, <b>false</b>.
        /// </value>
        public bool CanResize
        {
            get
            {
                return canResize;
            }
            set
            {
                canResize = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether user can mirror the annotation.
        /// </summary>
        /// <value>
        /// <b>True</b> if user can mirror the annotation; otherwise, <b>false</b>.
        /// </value>
        public bool CanMirror
        {
            get
            {
                return canMirror;
            }
            set
            {
                canMirror = value;
            }
        }

        /// <summary>
        /// Gets the resize points for the annotation.
        /// </summary>
        /// <value>
        /// The resize points (Top, TopRight, Right, BottomRight, Bottom, BottomLeft and Left) for the annotation.
        /// </value>
        public WpfBoundingBoxInteractionPoints ResizePoints
        {
            get
            {
                return resizePoints;
            }
        }

        /// <summary>
        /// Gets or sets the rotation assistant for the annotation.
        /// </summary>
        /// <value>
        /// The rotation assistant for the annotation.
        /// </value>
        public WpfRotationAssistantArea RotationAssistant
        {
            get
            {
                return rotationAssistant;
            }
            set
            {
                if (value == null)
                    throw new ArgumentNullException();

                rotationAssistant = value;
                InteractionAreaList[12] = value;
            }
        }

        /// <summary>
        /// Gets or sets the rotation point for the annotation.
        /// </summary>
        /// <value>
        /// The rotation point for the annotation.
        /// </value>
        public WpfRotationPoint RotationPoint
        {
            get
            {
                return rotationPoint;
            }
            set
            {
                if (value == null)
                    throw new ArgumentNullException();

                rotationPoint = value;
                InteractionAreaList[8] = value;
            }
        }

        /// <summary>
        /// Gets or sets the rotation center point for the annotation.
        /// </summary>
        /// <value>
        /// The rotation center point for the annotation.
        /// </value>
        public WpfInteractionPoint RotationCenterPoint
        {
            get
            {
                return rotationCenterPoint;
            }
            set
            {
                if (value == null)
                    throw new ArgumentNullException();

                rotationCenterPoint = value;
                InteractionAreaList[9] = value;
            }
        }

        /// <summary>
        /// Gets or sets the distance (in screen pixels) between rectangle center
        /// and rotation area for the annotation.
        /// </summary>
        /// <value>
        /// The distance (in screen pixels) between rectangle center and rotation area
        /// for the annotation.
        /// </value>
        public double RotationPointDistance
        {
            get
            {
                return rotationPointDistance;
            }
            set
            {
                rotationPointDistance = value;
            }
        }

        #endregion



        #region Methods

        /// <summary>
        /// Gets the rotation angle value.
        /// </summary>
        /// <returns>The rotation angle value.</returns>
        internal int GetRotationAngle()
        {
            return rotationAngle;
        }

        /// <summary>
        /// Sets the rotation angle value.
        /// </summary>
        /// <param name="value">The rotation angle value.</param>
        internal void SetRotationAngle(int value)
        {
            rotationAngle = value;
        }

        /// <summary>
        /// Synchronizes the interaction areas location to the location of the annotation.
        /// </summary>
        /// <param name="viewer">The viewer where annotation are located.</param>
        public override void UpdateInteractionAreas(WpfImageViewer viewer)
        {
            Point[] absPoints = GetAbsoluteObjectPoints();

            boundingBoxArea.Points[0] = absPoints[0];
            boundingBoxArea.Points[1] = absPoints[2];
            boundingBoxArea.Points[2] = absPoints[4];
            boundingBoxArea.Points[3] = absPoints[6];

            boundingBoxArea.Points.CopyTo(boundingBoxSelection.Points, 0);

            InteractiveObject.GetPointTransform(viewer).Transform(absPoints);

            double vectorX;
            double vectorY;
            if (absPoints[6] == absPoints[0])
            {
                AngleCalculator.GetVector(absPoints[2], absPoints[0], out vectorX, out vectorY);
                AngleCalculator.RotateVector(vectorX, vectorY, out vectorX, out vectorY, (Math.PI) / 2);
            }
            else
                AngleCalculator.GetVector(absPoints[6], absPoints[0], out vectorX, out vectorY);

            absPoints[8] = AngleCalculator.GetPointOnVector(absPoints[8], vectorX, vectorY, RotationPointDistance);

            for (int i = 0; i < absPoints.Length; i++)
            {
                WpfInteractionPoint circle = (WpfInteractionPoint)InteractionAreaList[i];
                circle.Location = absPoints[i];
            }

            // change resize points cursors
            resizePoints.UpdateCursors(RotationAngle);

            rotationAssistant.Location = rotationCenterPoint.Location;

            // change boundingbox area visibility
            // and rotation transform manipulation areas visibility
            boundingBoxArea.IsVisible = CanMove;
            rotationCenterPoint.IsVisible = CanRotate;
            rotationPoint.IsVisible = CanRotate;
            for (int i = 0; i < 8; i++)
                InteractionAreaList[i].IsVisible = CanResize;
        }

        /// <summary>
        /// Resets interaction.
        /// </summary>
        public override void Reset()
        {
            lastInteractionPoints = null;
            prev = null;
            
            rotationAssistant.IsVisible = false;

            isPreviewXMirrored = false;
            isPreviewYMirrored = false;
            shouldMirrorX = false;
            shouldMirrorY = false;
        }



        #region PerformInteraction method

        /// <summary>
        /// Performs the interaction.
        /// </summary>
        /// <param name="args">The arguments of interactive action.</param>
        protected override void PerformInteraction(WpfInteractionEventArgs args)
        {
            switch (args.Action)
            {
                case InteractionAreaAction.MouseDown:
                    {
                        lastInteractionPointLocation = InteractiveObject.Location;
                        lastInteractionSize = InteractiveObject.Size;
                        lastInteractionAngle = RotationAngle;
                        lastInteractionPoints = GetObjectPoints();
                        prev = GetAbsoluteObjectPoints();
                        if (args.Area == rotationPoint)
                        {
                            rotationAssistant.IsVisible = true;
                            args.InteractionOccured();
                        }
                    }
                    break;

                case InteractionAreaAction.MouseUp:
                    rotationAssistant.IsVisible = false;

                    isPreviewXMirrored = false;
                    isPreviewYMirrored = false;
                    args.InteractionOccured();
                    break;

                case InteractionAreaAction.DoubleClick:
                    if (isPreviewXMirrored)
                    {
                        isPreviewXMirrored = !isPreviewXMirrored;
                        for (int i = 0; i < lastInteractionPoints.Length; i += 1)
                            lastInteractionPoints[i].X = -lastInteractionPoints[i].X;
                    }

                    if (isPreviewYMirrored)
                    {
                        isPreviewYMirrored = !isPreviewYMirrored;
                        for (int i = 0; i < lastInteractionPoints.Length; i += 1)
                            lastInteractionPoints[i].Y = -lastInteractionPoints[i].Y;
                    }

                    isPreviewXMirrored = false;
                    isPreviewYMirrored = false;

                    InteractiveObject.SetPoints(lastInteractionPoints);
                    RotationAngle = lastInteractionAngle;
                    InteractiveObject.Location = lastInteractionPointLocation;

                    rotationAssistant.IsVisible = false;

                    args.InteractionOccured();
                    args.InteractionFinished = true;
                    break;

                case InteractionAreaAction.MouseMove:
                    HandleMouseMove(args);
                    break;
            }
        }

        /// <summary>
        /// Handles the mouse move action.
        /// </summary>
        /// <param name="args">The event args.</param>
        private void HandleMouseMove(WpfInteractionEventArgs args)
        {
            Point start = args.StartLocation;
            Point end = args.Location;
            double deltaX = end.X - start.X;
            double deltaY = end.Y - start.Y;

            if (transformedPoints == null || transformedPoints.Length != lastInteractionPoints.Length)
                transformedPoints = new Point[lastInteractionPoints.Length];
            Point[] points = transformedPoints;
            lastInteractionPoints.CopyTo(points, 0);

            //depending on the interaction area that caused the message,
            //compute the transformation matrix on the abs points -
            //points during last interaction (during PreviewMouse down).

            Point[] spine = new Point[3];
            Matrix trans = new Matrix();
            Matrix resizeTrans = new Matrix();

            Point p1;
            double currentAngle;

            if (args.Area == boundingBoxArea)// drag
            {
                trans.Translate(deltaX, deltaY);
            }
            else if (args.Area == resizePoints.TopLeftPoint)// resize
            {
                spine[0] = prev[2];
                spine[1] = prev[4];
                spine[2] = prev[6];

                CalcResizeTransform(spine, ref trans, ref resizeTrans, deltaX, deltaY, -1, -1);
            }
            else if (args.Area == resizePoints.TopPoint)
            {
                spine[0] = prev[2];
                spine[1] = prev[4];
                spine[2] = prev[6];

                CalcResizeTransform(spine, ref trans, ref resizeTrans, deltaX, deltaY, 0, -1);
            }
            else if (args.Area == resizePoints.TopRightPoint)
            {
                spine[0] = prev[0];
                spine[1] = prev[6];
                spine[2] = prev[4];

                CalcResizeTransform(spine, ref trans, ref resizeTrans, deltaX, deltaY, 1, -1);
            }
            else if (args.Area == resizePoints.RightPoint)
            {
                spine[0] = prev[0];
                spine[1] = prev[6];
                spine[2] = prev[4];

                CalcResizeTransform(spine, ref trans, ref resizeTrans, deltaX, deltaY, 1, 0);
            }
            else if (args.Area == resizePoints.BottomRightPoint)
            {
                spine[0] = prev[6];
                spine[1] = prev[0];
                spine[2] = prev[2];

                CalcResizeTransform(spine, ref trans, ref resizeTrans, deltaX, deltaY, -1, -1);
            }
            else if (args.Area == resizePoints.BottomPoint)
            {
                spine[0] = prev[6];
                spine[1] = prev[0];
                spine[2] = prev[2];

                CalcResizeTransform(spine, ref trans, ref resizeTrans, deltaX, deltaY, 0, -1);
            }
            else if (args.Area == resizePoints.BottomLeftPoint)
            {
                spine[0] = prev[4];
                spine[1] = prev[2];
                spine[2] = prev[0];

                CalcResizeTransform(spine, ref trans, ref resizeTrans, deltaX, deltaY, 1, -1);
            }
            else if (args.Area == resizePoints.LeftPoint)
            {
                spine[0] = prev[2];
                spine[1] = prev[4];
                spine[2] = prev[6];

                CalcResizeTransform(spine, ref trans, ref resizeTrans, deltaX, deltaY, -1, 0);
            }
            else if (args.Area == rotationPoint)
            {
                //mouse is on the actual interaction area, activate rotation, according to azimuth

                p1 = prev[9];

                currentAngle = AngleCalculator.RadiansToDegrees(AngleCalculator.AngleBetweenPoints(p1, args.StartLocation, args.Location));

                if (rotationAssistant.IsVisible) // mouse moved on the assistance area, adjust for discrete jumps around assistance icons
                {
                    Point mouseP = args.Location;
                    mouseP = InteractiveObject.GetPointTransform(args.Viewer).Transform(mouseP);

                    if (rotationAssistant.IsViewerPointOnArea(args.Viewer, mouseP))
                        currentAngle = rotationAssistant.Discrete(lastInteractionAngle + currentAngle) - lastInteractionAngle;
                }

                RotationAngle = NormalizeAngle(lastInteractionAngle + currentAngle);

                args.InteractionOccured();
                return;
            }

            // mirror if nessessary, resize

            Point l = InteractiveObject.Location;

            if (!trans.IsIdentity)
            {
                Point originalLocation = trans.Transform(lastInteractionPointLocation);
                if (AngleCalculator.GetDistance(originalLocation, InteractiveObject.Location) > 0.001)
                    InteractiveObject.Location = originalLocation;
            }

            if (!resizeTrans.IsIdentity)
            {
                Vector lastInteractionSize = new Vector(this.lastInteractionSize.Width, this.lastInteractionSize.Height);
                lastInteractionSize = resizeTrans.Transform(lastInteractionSize);
                resizeTrans.Scale(Math.Abs(1 / resizeTrans.M11), Math.Abs(1 / resizeTrans.M22));

                resizeTrans.Transform(points);

                Size oldObjectSize = InteractiveObject.Size;

                InteractiveObject.SetPoints(points); // change size and mirror transformation points
                InteractiveObject.Size = new Size(Math.Abs(lastInteractionSize.X), Math.Abs(lastInteractionSize.Y));

                if (shouldMirrorX)
                    InteractiveObject.HorizontalMirrored = !InteractiveObject.HorizontalMirrored;

                if (shouldMirrorY)
                    InteractiveObject.VerticalMirrored = !InteractiveObject.VerticalMirrored;

                if (oldObjectSize == InteractiveObject.Size) // if transform failed, don't change location
                    InteractiveObject.Location = l;
            }

            args.InteractionOccured();
        }

        /// <summary>
        /// Normalizes the angle.
        /// </summary>
        /// <param name="angle">The angle.</param>
        /// <returns>Normalized angle.</returns>
        private static double NormalizeAngle(double angle)
        {
            while (angle < 0)
                angle += 360;
            while (angle > 360)
                angle -= 360;

            if (angle == 360)
                angle = 0;

            return angle;
        }

        /// <summary>
        /// Calculates the resize matrix.
        /// </summary>
        /// <param name="spine">The spine.</param>
        /// <param name="trans">The trans.</param>
        /// <param name="upTrans">The up trans.</param>
        /// <param name="deltaX">The delta X.</param>
        /// <param name="deltaY">The delta Y.</param>
        /// <param name="sideX">The side X.</param>
        /// <param name="sideY">The side Y.</param>
        private void CalcResizeTransform(Point[] spine, ref Matrix trans, ref Matrix upTrans, double deltaX, double deltaY, int sideX, int sideY)
        {
            if (deltaX == 0 && deltaY == 0)
                return;

            double fullWidth = AngleCalculator.GetDistance(spine[1], spine[2]);
            double fullHeight = AngleCalculator.GetDistance(spine[1], spine[0]);
            double angleRad = 0;
            if (fullHeight != 0)
                angleRad = (double)AngleCalculator.RadiansToDegrees(AngleCalculator.AngleBetweenCoordinates(spine[1].X, spine[1].Y, spine[1].X, spine[1].Y - 1, spine[0].X, spine[0].Y));

            // undo rotation for spine[1]

            trans.TranslatePrepend(-spine[1].X, -spine[1].Y);
            trans.Rotate(-angleRad);
            Vector downDelta = trans.Transform(new Vector(deltaX, deltaY));

            deltaX = downDelta.X;
            deltaY = downDelta.Y;

            double scaleX = fullWidth == 0 ? 1 : (1 + (double)sideX * deltaX / (double)fullWidth);
            double scaleY = fullHeight == 0 ? 1 : (1 + (double)sideY * deltaY / (double)fullHeight);

            if (Math.Abs(scaleX) < 0.005f)
                scaleX = scaleX == 0 ? 0.005f : Math.Sign(scaleX) * 0.005f;
            if (Math.Abs(scaleY) < 0.005f)
                scaleY = scaleY == 0 ? 0.005f : Math.Sign(scaleY) * 0.005f;

            if (CanMirror)
            {
                shouldMirrorX = isPreviewXMirrored ? scaleX > 0 : scaleX < 0;
                shouldMirrorY = isPreviewYMirrored ? scaleY > 0 : scaleY < 0;

                if (shouldMirrorX)
                {
                    isPreviewXMirrored = !isPreviewXMirrored;
                    for (int i = 0; i < lastInteractionPoints.Length; i += 1)
                        lastInteractionPoints[i].X = -lastInteractionPoints[i].X;
                }

                if (shouldMirrorY)
                {
                    isPreviewYMirrored = !isPreviewYMirrored;
                    for (int i = 0; i < lastInteractionPoints.Length; i += 1)
                        lastInteractionPoints[i].Y = -lastInteractionPoints[i].Y;
                }
            }
            else
            {
                if (isPreviewXMirrored != InteractiveObject.HorizontalMirrored)
                    scaleX = 0.005f;
                if (isPreviewYMirrored != InteractiveObject.VerticalMirrored)
                    scaleY = 0.005f;
            }

            trans.Scale(scaleX, scaleY);

            scaleX = Math.Abs(scaleX);
            scaleY = Math.Abs(scaleY);

            upTrans.ScalePrepend(scaleX, scaleY);

            // restore rotation
            trans.Rotate(angleRad);

            trans.Translate(spine[1].X, spine[1].Y);
        }

        /// <summary>
        /// Gets the interaction points.
        /// </summary>
        /// <returns>Interaction points.</returns>
        private Point[] GetInteractionPoints()
        {
            Point[] points = GetObjectPoints();
            Rect rect = AngleCalculator.GetBoundingBox(points);

            Point[] result = new Point[10];

            // create 8 resize points
            result[0].X = rect.X;
            result[0].Y = rect.Y;
            result[1].X = rect.X + rect.Width / 2;
            result[1].Y = rect.Y;
            result[2].X = rect.X + rect.Width;
            result[2].Y = rect.Y;

            result[3].X = rect.X + rect.Width;
            result[3].Y = rect.Y + rect.Height / 2;
            result[4].X = rect.X + rect.Width;
            result[4].Y = rect.Y + rect.Height;

            result[5].X = rect.X + rect.Width / 2;
            result[5].Y = rect.Y + rect.Height;
            result[6].X = rect.X;
            result[6].Y = rect.Y + rect.Height;

            result[7].X = rect.X;
            result[7].Y = rect.Y + rect.Height / 2;

            // create rotation line points
            result[8].X = rect.X + rect.Width / 2;
            result[8].Y = rect.Y;

            // create rotation center point
            result[9].X = rect.X + rect.Width / 2;
            result[9].Y = rect.Y + rect.Height / 2;

            return result;
        }

        /// <summary>
        /// Gets the absolute transformation points.
        /// </summary>
        /// <returns>Absolute transformation points.</returns>
        private Point[] GetAbsoluteObjectPoints()
        {
            Point[] points = GetObjectPoints();
            AngleCalculator.GetBoundingBox(points);

            Point[] result = GetInteractionPoints();
            Point rotationCenter = result[9];
            AngleCalculator.RotatePoints(result, rotationCenter, RotationAngle);
            AngleCalculator.TranslatePoints(result, GetUnrotatedLocation());
            return result;
        }

        #endregion

        #endregion
    }
}
