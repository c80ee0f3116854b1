using System.Windows;
using System.Windows.Controls ;
using System.Windows.Media;
using System.Windows.Threading;

namespace WeldeNorHelper.Controls
{
    /// <summary>
    /// Button that shows HighColour or LowColour according to Status.
    /// </summary>
    public class BiStatusButton : Button
    {
        /// <summary>
        /// The constructor does not apply the colours. Background follows Status only after the
        /// Status setter or setBackgroundColor runs.
        /// </summary>
        public BiStatusButton()
        {
            // Reuses the stock Button style, so the subclass needs no style of its own.
            this.DefaultStyleKey = typeof(Button);
            // Clicking does not take keyboard focus from other controls.
            this.Focusable = false;
        }

        #region Styling

        /// <summary>
        /// Gets or sets High Status Colour (true)
        /// </summary>
        public static readonly DependencyProperty HighColourProperty =
            DependencyProperty.Register("HighColour", typeof(Brush), typeof(BiStatusButton), new PropertyMetadata(Brushes.Green));


        /// <summary>
        /// Gets or sets low Status Colour (False)
        /// </summary>
        public static readonly DependencyProperty LowColourProperty =
            DependencyProperty.Register("LowColour", typeof(Brush), typeof(BiStatusButton), new PropertyMetadata(Brushes.DimGray));

        /// <summary>
        /// Gets or sets flash colour
        /// </summary>
        public static readonly DependencyProperty FlashColourProperty =
            DependencyProperty.Register("FlashColour", typeof(Brush), typeof(BiStatusButton), new PropertyMetadata(Brushes.Yellow));




        /// <summary>
        /// Gets or sets Warning State
        /// </summary>
        public static readonly DependencyProperty WarningStateProperty =
            DependencyProperty.Register("WarningState", typeof(bool), typeof(BiStatusButton), new PropertyMetadata(false));

        /// <summary>
        /// Gets or sets Status
        /// </summary>
        public static readonly DependencyProperty StatusProperty =
            DependencyProperty.Register("Status", typeof(bool), typeof(BiStatusButton), new PropertyMetadata(true, null));

        /// <summary>
        /// Sets the Background based on the Status Property Value
        /// </summary>
        public void setBackgroundColor()
        {
            // Later changes to HighColour or LowColour show only on the next call.
            Background = Status == true ? HighColour : LowColour;
        }

        /// <summary>
        /// Gets or Sets High Status Color
        /// </summary>
        public Brush HighColour
        {
            get { return (Brush)GetValue(HighColourProperty); }
            set { SetValue(HighColourProperty, value); }
        }

        /// <summary>
        /// Gets or Sets Low Status Color
        /// </summary>
        public Brush LowColour
        {
            get { return (Brush)GetValue(LowColourProperty); }
            set { SetValue(LowColourProperty, value); }
        }

        /// <summary>
        /// Gets or Sets Flash Color
        /// </summary>
        public Brush FlashColour
        {
            get { return (Brush)GetValue(FlashColourProperty); }
            set { SetValue(FlashColourProperty, value); }
        }

        /// <summary>
        /// Gets or Sets Warning State
        /// </summary>
        public bool WarningState
        {
            get { return (bool)GetValue(WarningStateProperty); }
            set { SetValue(WarningStateProperty, value); }
        }
        /// <summary>
        /// Gets or Sets Status
        /// </summary>
        public bool Status
        {
            get { return (bool)GetValue(StatusProperty); }
            // StatusProperty has no change callback, so only this setter updates Background.
            // Bindings or direct SetValue calls change Status without recolouring.
            set
            {
                if (this.Dispatcher.CheckAccess() == false)
                {
                    // From another thread the update is queued and runs later, so Status can still
                    // read the old value just after it is set.
                    this.Dispatcher.BeginInvoke(DispatcherPriority.Send,
                        new System.Action(delegate ()
                        {
                            SetValue(StatusProperty, value);
                            setBackgroundColor();
                        }));
                }
                else
                {
                    SetValue(StatusProperty, value);
                    setBackgroundColor();
                }
            }
        }
        #endregion

        #region Commands

        /// <summary>
        /// Sets <see cref="Status"/> property value.
        /// </summary>
        public void StatusToggle()
        {
            // This reads Status through GetValue, which needs the UI thread, so toggling must be
            // called there.
            Status = !Status;
        }
    }
    #endregion
}
