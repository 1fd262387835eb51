/*
 * A user control with a draggable arrow whose Angle sets the rotation and raises OnRotate.
 * Hovering fades the arrow in, turns it opaque yellow and grows it to full size. Leaving reverses
 * that after a one second delay. A press starts a drag that captures the mouse and sets Angle from
 * the turn of the pointer around the control's centre. A double-click animates Angle back to 0
 * instead. Each change of Angle goes through Rotate, which updates the RotateTransform and raises
 * OnRotate only when the value differs.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;

namespace Encx.Wpf.S57Example
{
    public partial class NorthArrow
    {
        /// <summary>
        /// The alpha values make the unfocused colour nearly transparent (0x14 out of 0xff) and the
        /// focused one fully opaque, with the same yellow.
        /// </summary>
        public readonly Color UnfocusedColour = new Color { A = 0x14, R = 0xff, G = 0xff, B = 0x00 };
        public readonly Color FocusedColour = new Color { A = 0xff, R = 0xff, G = 0xff, B = 0x00 };
        public const double UnfocusedScale = 0.95;
        public delegate void RotateHandler();
        public event RotateHandler OnRotate;

        public NorthArrow()
        {
            InitializeComponent();
            var ts = new TransformGroup();
            // A new, unfrozen brush is created here so that the hover handlers can animate its
            // colour.
            Arrow.Fill = new SolidColorBrush(UnfocusedColour);
            // Field initialisers have already created Rotator and Scaler, so the group rotates
            // first and then scales. Assigning a new Scaler or Rotator later does not change the
            // group already set as the render transform.
            ts.Children.Add(Rotator);
            ts.Children.Add(Scaler);
            ArrowGrid.RenderTransform = ts;

            MouseEnter += NorthArrow_MouseEnter;
            MouseLeave += NorthArrow_MouseLeave;

            MouseMove += DoDrag;
            MouseDown += BeginDrag;
            MouseUp += EndDrag;
        }

        private ScaleTransform m_Scaler = new ScaleTransform(UnfocusedScale, UnfocusedScale);
        public ScaleTransform Scaler
        {
            get => m_Scaler;
            set => m_Scaler = value;
        }

        private RotateTransform m_Rotator = new RotateTransform(0);
        public RotateTransform Rotator
        {
            get => m_Rotator;
            set => m_Rotator = value;
        }

        private void NorthArrow_MouseLeave(object sender, MouseEventArgs e)
        {
            // The one second BeginTime delays the fade, and Compose blends it with any animation
            // still running from MouseEnter.
            var opacityDoubleAnimation = new DoubleAnimation(0.45, new TimeSpan(0, 0, 0, 0, 500))
            {
                BeginTime = new TimeSpan(0, 0, 0, 1, 0)
            };
            ArrowGrid.BeginAnimation(OpacityProperty, opacityDoubleAnimation, HandoffBehavior.Compose);

            var colourAnimation = new ColorAnimation(UnfocusedColour, new TimeSpan(0, 0, 0, 0, 500))
            {
                BeginTime = new TimeSpan(0, 0, 0, 1, 0)
            };
            Arrow.Fill.BeginAnimation(SolidColorBrush.ColorProperty, colourAnimation);

            // scale it down
            var sizeDoubleAnimation = new DoubleAnimation(UnfocusedScale, new TimeSpan(0, 0, 0, 0, 500))
            {
                BeginTime = new TimeSpan(0, 0, 0, 1, 0)
            };
            Scaler.BeginAnimation(ScaleTransform.ScaleXProperty, sizeDoubleAnimation, HandoffBehavior.Compose);
            Scaler.BeginAnimation(ScaleTransform.ScaleYProperty, sizeDoubleAnimation, HandoffBehavior.Compose);
            e.Handled = true;
        }

        private void NorthArrow_MouseEnter(object sender, MouseEventArgs e)
        {
            // make it all opaque
            var opacityDoubleAnimation = new DoubleAnimation(0.85, new TimeSpan(0, 0, 0, 0, 500));
            // Without a handoff argument the default replaces running animations, so a pending
            // delayed fade from MouseLeave is cancelled when the pointer returns.
            ArrowGrid.BeginAnimation(OpacityProperty, opacityDoubleAnimation);

            var colourAnimation = new ColorAnimation(FocusedColour, new TimeSpan(0, 0, 0, 0, 500));
            Arrow.Fill.BeginAnimation(SolidColorBrush.ColorProperty, colourAnimation);

            // scale it up
            var sizeDoubleAnimation = new DoubleAnimation(1.0, new TimeSpan(0, 0, 0, 0, 500));
            Scaler.BeginAnimation(ScaleTransform.ScaleXProperty, sizeDoubleAnimation);
            Scaler.BeginAnimation(ScaleTransform.ScaleYProperty, sizeDoubleAnimation);
            e.Handled = true;
        }

        #region Angle

        public double Angle
        {
            get => (double)GetValue(AngleProperty);
            set => SetValue(AngleProperty, value);
        }

        /// <summary>
        /// The change callback calls Rotate for every new value, including each step of an
        /// animation on Angle, so OnRotate fires as the value moves.
        /// </summary>
        public static readonly DependencyProperty AngleProperty =
            DependencyProperty.Register("Angle", typeof(double), typeof(NorthArrow), new UIPropertyMetadata(0.0d, (dpo, p) =>
            {
                // Whenever the Angle changes, correspondingly rotate the arrow
                ((NorthArrow)dpo).Rotate((double)p.NewValue);
            }));

        #endregion

        /// <summary>
        /// Drag vectors are measured from the centre of the rendered size.
        /// </summary>
        private Point Midpoint => new Point(RenderSize.Width / 2, RenderSize.Height / 2);

        #region Drag handling

        private bool m_isDragging = false;
        private double m_preDragAngle;
        private Vector m_dragStart;

        private void BeginDrag(object sender, MouseButtonEventArgs e)
        {
            e.Handled = true;
            var parent = (UserControl)sender;
            // On a double-click the reset runs instead of a drag.
            if (e.ClickCount > 1)
            {
                // reset orientation
                parent.ReleaseMouseCapture();

                // Angle is set to 0 as the base value before the animation starts, and
                // FillBehavior.Stop then drops the animation at its end so the property rests at
                // that 0.
                var resetAnimation = new DoubleAnimation(0, new Duration(new TimeSpan(0, 0, 0, 0, 500)))
                {
                    FillBehavior = FillBehavior.Stop,
                    From = Angle,
                    To = 0
                };
                Angle = 0;

                BeginAnimation(AngleProperty, resetAnimation, HandoffBehavior.SnapshotAndReplace);
                m_isDragging = false;
                return;
            }

            if (m_isDragging)
            {
                return;
            }

            // Removing any running reset animation makes Angle read and write its base value
            // during the drag.
            BeginAnimation(AngleProperty, null);
            m_preDragAngle = Angle;
            m_dragStart = e.GetPosition(this) - Midpoint;
            // Dragging starts only if the mouse capture succeeds.
            m_isDragging = parent.CaptureMouse();
        }

        private void DoDrag(object sender, MouseEventArgs e)
        {
            if (!m_isDragging)
            {
                return;
            }

            e.Handled = true;

            var current = e.GetPosition(this) - Midpoint;
            // The signed angle is in degrees, for example a start of (10,0) and a current of
            // (0,10) gives 90, so with a pre-drag angle of 15 theta becomes 105.
            var delta = Vector.AngleBetween(m_dragStart, current);
            var theta = m_preDragAngle + delta;
            Angle = theta;
            // Setting Angle has already rotated through the property callback, so this call
            // returns early unless the value was coerced differently.
            Rotate(theta);
        }

        private void EndDrag(object sender, MouseButtonEventArgs e)
        {
            e.Handled = true;
            (sender as UIElement)?.ReleaseMouseCapture();
            m_isDragging = false;
        }

        #endregion

        public void Rotate()
        {
            Rotate(Angle);
        }

        public void Rotate(double theta)
        {
            // The equality check stops OnRotate from firing twice when a drag sets Angle and then
            // calls Rotate with the same value.
            if (theta == Rotator.Angle)
                return;
            Rotator.Angle = theta;
            OnRotate?.Invoke();
        }
    }
}
