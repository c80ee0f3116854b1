/*
 * A WPF message box that shows text with either an OK button or a Yes/No pair, opened modally
 * through ShowDialog or modelessly through Show. Every OK, Yes and No click or touch sets Result.
 * For a modal window, Result assigns DialogResult, which ends ShowDialog with that value. After
 * Show, bCanReturnResult is false, so Result hides and closes the window instead. Window_Closing
 * runs on every close, releases input capture and raises CloseActionEvent, which the static
 * ShowMessage uses to call back its caller.
 */
using System;
using System.Timers;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

#region MessageWindow
namespace WeldeNorHelper
{
    /// <summary>
    /// Interaction logic for MessageWindow.xaml
    /// </summary>
    public partial class MessageWindow : Window
    {
        // use mouse or touch
        bool bUseMouse = false;

        /// <summary>
        /// Raised from Window_Closing with no arguments, so a subscriber learns that the window
        /// closed but not which button was used; read Result for that.
        /// </summary>
        public event Action CloseActionEvent;
        /// <summary>
        /// True means the window is modal and Result may assign DialogResult; Show clears it before
        /// the window appears.
        /// </summary>
        private bool bCanReturnResult = true;

        /// <summary>
        /// The buttons start in OK mode. The owner is set only when it is active, so an inactive
        /// owner leaves the window unowned.
        /// </summary>
        public MessageWindow(Window owner)
        {

            InitializeComponent();
            ButtonsMode(false);
            if (owner.IsActive)
                this.Owner = owner;
        }

        public string Message
        {
            set { tblkMessage.Text = value; }
        }

        /// <summary>
        /// Stays null until a button sets Result, and keeps its value after the window closes.
        /// </summary>
        private bool? _result = null;

        /// <summary>
        /// Returns true for OK or Yes, false for No, and null when the window closes without a
        /// button, such as from the title bar.
        /// </summary>
        public bool? ShowDialog(string Message, bool ModeYesNo = false, bool MuteButton = false, bool MouseUI = false)
        {
            this.Message = Message;
            // Runs on each call, so a window reused with ModeYesNo false returns to OK mode.
            ButtonsMode(ModeYesNo);
            return base.ShowDialog();
        }

        private void ButtonsMode(bool ModeYesNo)
        {
            // Collapsed also removes the hidden buttons from layout, so the visible ones take
            // their place.
            if (ModeYesNo)
            {
                btnNO.Visibility = Visibility.Visible;
                btnYes.Visibility = Visibility.Visible;
                btnOK.Visibility = Visibility.Collapsed;
            }
            else
            {
                btnNO.Visibility = Visibility.Collapsed;
                btnYes.Visibility = Visibility.Collapsed;
                btnOK.Visibility = Visibility.Visible;
            }
        }

        public void Show(string Message)
        {
            this.Message = Message;
            // WPF throws if DialogResult is set on a window not opened with ShowDialog, so the
            // Result setter must take the close path instead.
            bCanReturnResult = false;
            base.Show();
        }

        /// <summary>
        /// For example, ShowMessageDialog(w, "Delete?", "Confirm", true) shows Yes and No and
        /// returns true or false.
        /// </summary>
        public static bool? ShowMessageDialog(Window Owner, string MessageText, string Title = "Information", bool ModeYesNo = false)
        {
            return new MessageWindow(Owner)
            {
                Title = Title
            }.ShowDialog(MessageText, ModeYesNo);
        }

        /// <summary>
        /// Returns at once. WindowCloseAction runs whenever the window closes, by any button or the
        /// title bar.
        /// </summary>
        public static void ShowMessage(Window Owner, string MessageText, Action WindowCloseAction, string Title = "Information", bool ModeYesNo = false)
        {
            MessageWindow win = new MessageWindow(Owner) { Title = Title };
            win.CloseActionEvent += WindowCloseAction;
            win.Show(MessageText);
        }

        public bool? ShowUserAlarmDialog(Window Owner, string MessageText, bool YesNo = false)
        {
            return this.ShowDialog(MessageText, YesNo, true);
        }

        private void btnOK_Click(object sender, RoutedEventArgs e)
        {
            ACtionOK(e);
        }

        private void btnYes_Click(object sender, RoutedEventArgs e)
        {
            ActionYES(e);
        }

        private void btnNO_Click(object sender, RoutedEventArgs e)
        {
            ActionNO(e);
        }

        private void btnMute_Click(object sender, RoutedEventArgs e)
        {
        }

        /// <summary>
        /// In modal use, assigning DialogResult closes the window and returns the value from
        /// ShowDialog; otherwise the window is hidden and then closed.
        /// </summary>
        public bool? Result
        {
            get { return _result; }
            set
            {
                _result = value;
                if (bCanReturnResult)
                    DialogResult = value;
                else
                {
                    this.Hide();
                    this.Close();
                }
            }
        }

        private void btnYes_TouchDown(object sender, TouchEventArgs e)
        {
            ActionYES(e);
        }

        /// <summary>
        /// Marking the event handled stops it from routing on to the window's own MouseDown and
        /// TouchDown handlers.
        /// </summary>
        private void ActionYES(RoutedEventArgs e)
        {
            e.Handled = true;
            this.Focus();
            this.Result = true;
            this.Close();
        }

        private void btnOK_TouchDown(object sender, TouchEventArgs e)
        {
            ACtionOK(e);
        }

        /// <summary>
        /// Sets the same value as Yes, so a caller cannot tell OK from Yes.
        /// </summary>
        private void ACtionOK(RoutedEventArgs e)
        {
            e.Handled = true;
            this.Focus();
            this.Result = true;
            this.Close();
        }

        private void btnNO_TouchDown(object sender, TouchEventArgs e)
        {
            ActionNO(e);
        }

        /// <summary>
        /// False is the only result that marks a refusal; No is the only button that sets it.
        /// </summary>
        private void ActionNO(RoutedEventArgs e)
        {
            e.Handled = true;
            this.Focus();
            this.Result = false;
            this.Close();
        }

        private void btnMute_TouchDown(object sender, TouchEventArgs e)
        {
        }

        /// <summary>
        /// Releasing stylus and mouse capture keeps a closing window from holding input.
        /// </summary>
        private void Window_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {
            ReleaseStylusCapture();
            ReleaseMouseCapture();
            if (CloseActionEvent != null)
                CloseActionEvent();
        }

        private void Window_ContentRendered(object sender, EventArgs e)
        {
            
            // Taking focus once the content is drawn lets the window receive keyboard input
            // without a click.
            Focus();
        }

        private void Window_MouseDown(object sender, MouseButtonEventArgs e)
        {
            // Every press on the window refocuses it, and no press routes any further.
            e.Handled = true;
            Focus();
        }

        private void Window_TouchDown(object sender, TouchEventArgs e)
        {
            e.Handled = true;
            Focus();
        }

    }




}
#endregion
