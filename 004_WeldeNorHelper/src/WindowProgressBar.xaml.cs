/*
 * Provides a progress window whose setters marshal onto the window's own dispatcher, so worker
 * code can update the bar's range, value, message and title from other threads. A caller can
 * attach AutoExecute, which is queued on the parent's dispatcher after the content first renders.
 * CompleteAction is queued when Complete is called, and Complete also enables the close button.
 */
using PluginLib;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Interop;

namespace WeldeNorHelper
{
    public partial class WindowProgressBar : Window
    {
        /// <summary>
        /// Dispatcher target for AutoExecute and CompleteAction; every constructor path sets it to
        /// a non-null window.
        /// </summary>
        private Window OurParent;
        private WindowInteropHelper gcwinHelper;
        private bool ForceClose = false;

        public WindowProgressBar(Window OwnBy = null)
        {
            InitializeComponent();
            lblMessage.Content = "";
            if (OwnBy == null)
            {
                gcwinHelper = WPFUtility.SetWindowParentAsGC(this);
                // Falls back to this window when Owner is still null, so OurParent is never null.
                OurParent = this.Owner ?? this;
            }
            else
                OurParent = OwnBy;
        }

        public WindowProgressBar(Window OwnBy, string Message, double Min, double Max) : this(OwnBy)
        {
            this.Maximum = Max;
            this.Minimum = Min;
            // Value is set to 0 whatever Min is, but WPF coerces it into the range, so Min 10 and
            // Max 100 show a bar at 10.
            this.Value = 0;
            this.Message = Message;
        }

        public double Maximum
        {
            get
            { return pgrProgressBar.Maximum; }
            set
            {
                // Invoke is synchronous, so the caller waits until the UI thread has applied the
                // value.
                this.Dispatcher.Invoke(new Action(() => { pgrProgressBar.Maximum = value; }));
            }
        }

        public double Minimum
        {
            get
            { return pgrProgressBar.Minimum; }
            set
            {
                this.Dispatcher.Invoke(new Action(() => { pgrProgressBar.Minimum = value; }));
            }
        }

        public double Value
        {
            get
            {
                // Only this getter marshals. The Maximum, Minimum, Message and WindowTitle getters
                // read the controls directly and so must run on the UI thread.
                double val = 0;
                this.Dispatcher.Invoke(new Action(() => { val = pgrProgressBar.Value; }));
                return val;
            }
            set
            {
                this.Dispatcher.Invoke(new Action(() => { pgrProgressBar.Value = value; }));
            }
        }

        public string Message
        {
            get
            { return lblMessage.Content.ToString(); }
            set
            {
                this.Dispatcher.Invoke(new Action(() => { lblMessage.Content = value; }));
            }
        }

        public string WindowTitle
        {
            get
            {
                return this.Title;
            }
            set
            {
                this.Dispatcher.Invoke(new Action(() => { this.Title = value; }));
            }
        }

        public void Increment(double i = 1)
        {
            // BeginInvoke queues without waiting, and the read-add-write runs on the UI thread, so
            // increments from several threads apply one after another: Value 3 and two
            // Increment(2) calls give 7.
            this.Dispatcher.BeginInvoke(new Action(() => { Value = Value + i; }));
        }
        public void Decrement(double i = 1)
        {
            this.Dispatcher.BeginInvoke(new Action(() => { pgrProgressBar.Value = Value - i; }));
        }

        public void ResetTo(double i = 0)
        {
            // Queued like Increment, so it takes effect after increments that were queued earlier.
            this.Dispatcher.BeginInvoke(new Action(() => { pgrProgressBar.Value = i; }));
        }

        public void ForceWindowClose()
        {
            ForceClose = true;
            this.Close();
        }

        private void Window_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {
        }

        private void BtnClose_Click(object sender, RoutedEventArgs e)
        {
            this.Close();
        }

        public Action<WindowProgressBar> AutoExecute { get; set; } = null;
        public Action<WindowProgressBar> CompleteAction { get; set; } = null;
        private void Window_ContentRendered(object sender, EventArgs e)
        {
            if (AutoExecute != null)
            {
                // The action is queued rather than run inline, so ContentRendered returns before
                // the work starts, and the action receives this window to report progress.
                OurParent.Dispatcher.BeginInvoke(AutoExecute, new object[] { this });
            }
        }

        public void Complete()
        {
            // Complete may be called from any thread: enabling the button is queued, and
            // CompleteAction goes to the parent's dispatcher.
            this.Dispatcher.BeginInvoke(new Action(() => { btnClose.IsEnabled = true; }));
            if (CompleteAction != null)
            {
                OurParent.Dispatcher.BeginInvoke(CompleteAction, new object[] { this });
            }
        }

    }

}
