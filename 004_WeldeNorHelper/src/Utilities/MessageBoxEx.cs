/*
 * A modal WPF dialog used in place of MessageBox. Each static Show overload builds an instance,
 * and Init fills the bound properties and applies the shared static styling. ShowDialog then
 * blocks until a button handler stores MessageResult and sets DialogResult, which closes the
 * window, and Show returns MessageResult. The window is its own DataContext, so each setter raises
 * PropertyChanged for the XAML. The static settings (parent fonts, button template key, brushes,
 * maximum width) persist across dialogs and must be set before Show to affect the next one.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace WeldeNorHelper.Utilities
{
    public partial class MessageBoxEx : Window
    {
        bool isModified;
        /// <summary>
        /// The setter can only move the flag to true: any value that differs from the current one
        /// stores true and raises IsModified. Nothing in this class clears it.
        /// </summary>
        public bool IsModified
        {
            get { return isModified; }
            set
            {
                if (value != isModified)
                {
                    isModified = true;
                    NotifyPropertyChanged("IsModified");
                }
            }
        }
        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Does nothing when there are no subscribers. Otherwise every property other than
        /// IsModified also sets IsModified. The check on IsModified stops endless recursion, since
        /// IsModified's own setter calls this method.
        /// </summary>
        protected void NotifyPropertyChanged([CallerMemberName] string propertyName = "")
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
                if (propertyName != "IsModified")
                {
                    this.IsModified = true;
                }
            }
        }

        /// <summary>
        /// Used whenever no title is given, or the title is empty or only whitespace.
        /// </summary>
        private const string _DEFAULT_CAPTION = "Application Message";

        double screenHeight;
        /// <summary>
        /// Set by Init to the work-area height minus 150. For example, a 1040-pixel work area gives
        /// 890.
        /// </summary>
        public double ScreenHeight
        {
            get { return screenHeight; }
            set
            {
                if (value != screenHeight)
                {
                    screenHeight = value;
                    NotifyPropertyChanged("ScreenHeight");
                }
            }
        }

        String message;
        public String Message
        {
            get { return message; }
            set
            {
                if (value != message)
                {
                    message = value;
                    NotifyPropertyChanged("Message");
                }
            }
        }

        String messageTitle;
        public String MessageTitle
        {
            get { return messageTitle; }
            set
            {
                if (value != messageTitle)
                {
                    messageTitle = value;
                    NotifyPropertyChanged("MessageTitle");
                }
            }
        }

        MessageBoxResult messageResult;
        /// <summary>
        /// Not raised through PropertyChanged. It keeps the enum default, MessageBoxResult.None, if
        /// the window closes without a button click, so Show then returns None.
        /// </summary>
        public MessageBoxResult MessageResult
        {
            get { return messageResult; }
            set
            {
                messageResult = value;
            }
        }

        MessageBoxButton buttons;
        /// <summary>
        /// The four Show* properties are computed from Buttons, so a change here re-raises all of
        /// them to refresh the visibility of each button.
        /// </summary>
        public MessageBoxButton Buttons
        {
            get { return buttons; }
            set
            {
                if (value != buttons)
                {
                    buttons = value;

                    NotifyPropertyChanged("Buttons");
                    NotifyPropertyChanged("ShowOk");
                    NotifyPropertyChanged("ShowCancel");
                    NotifyPropertyChanged("ShowYes");
                    NotifyPropertyChanged("ShowNo");
                }
            }
        }

        /// <summary>
        /// OK shows for MessageBoxButton.OK and OKCancel. Every hidden button is Collapsed rather
        /// than Hidden, so it takes no layout space.
        /// </summary>
        public Visibility ShowOk
        {
            get
            {
                if (Buttons == MessageBoxButton.OK || Buttons == MessageBoxButton.OKCancel)
                {
                    return Visibility.Visible;
                }

                return Visibility.Collapsed;
            }
        }

        /// <summary>
        /// Cancel shows for OKCancel and YesNoCancel.
        /// </summary>
        public Visibility ShowCancel
        {
            get
            {
                if (Buttons == MessageBoxButton.OKCancel || Buttons == MessageBoxButton.YesNoCancel)
                {
                    return Visibility.Visible;
                }

                return Visibility.Collapsed;
            }
        }

        /// <summary>
        /// Yes and No share the same rule: both show for YesNo and YesNoCancel.
        /// </summary>
        public Visibility ShowYes
        {
            get
            {
                if (Buttons == MessageBoxButton.YesNo || Buttons == MessageBoxButton.YesNoCancel)
                {
                    return Visibility.Visible;
                }

                return Visibility.Collapsed;
            }
        }

        public Visibility ShowNo
        {
            get
            {
                if (Buttons == MessageBoxButton.YesNo || Buttons == MessageBoxButton.YesNoCancel)
                {
                    return Visibility.Visible;
                }

                return Visibility.Collapsed;
            }
        }

        /// <summary>
        /// These static settings are shared by every dialog and stay in force until they are
        /// changed again.
        /// </summary>
        public static ContentControl ParentWindow { get; set; }
        public static string ButtonTemplateName { get; set; }
        public static SolidColorBrush MessageBackground { get; set; }
        public static SolidColorBrush MessageForeground { get; set; }
        public static SolidColorBrush ButtonBackground { get; set; }
        /// <summary>
        /// Defaults to 800. SetMaxFormWidth never lets it drop below 300.
        /// </summary>
        static double maxFormWidth=800;
        public static double MaxFormWidth { get => maxFormWidth; set => maxFormWidth = value; }

        #region Constructor
        /// <summary>
        /// Runs InitializeComponent only: it sets no DataContext and does not call Init.
        /// </summary>
        private MessageBoxEx()
        {
            InitializeComponent();
        }

        public MessageBoxEx(string msg, string title, MessageBoxButton buttons = MessageBoxButton.OK)
        {
            InitializeComponent();
            // The window binds to its own properties. Init then fills them, raising change
            // notifications as it goes.
            DataContext = this;
            Init(msg, title, buttons);
        }

        private void Init(string msg, string title, MessageBoxButton buttons)
        {
            // Leaves a 150-pixel margin below the usable screen height.
            this.ScreenHeight = System.Windows.SystemParameters.WorkArea.Height - 150;
            this.Message = msg;
            // A null title throws at Trim. The Show overloads replace a null or empty title first.
            // A whitespace-only title falls back to the default caption here, while a non-empty
            // title is kept untrimmed.
            MessageTitle = string.IsNullOrEmpty(title.Trim()) ? _DEFAULT_CAPTION : title;
            this.Buttons = buttons;
            
            // Fonts are copied only when a parent has been registered through SetParentWindow.
            if (ParentWindow != null)
            {
                this.FontFamily = ParentWindow.FontFamily;
                this.FontSize = ParentWindow.FontSize;
            }

            // SetResourceReference looks the template up by resource key, so the key must exist in
            // reachable resources. Otherwise the buttons keep their default template.
            if (!string.IsNullOrEmpty(ButtonTemplateName))
            {
                btnOK.SetResourceReference(Control.TemplateProperty, ButtonTemplateName);
                btnYes.SetResourceReference(Control.TemplateProperty, ButtonTemplateName);
                btnNo.SetResourceReference(Control.TemplateProperty, ButtonTemplateName);
                btnCancel.SetResourceReference(Control.TemplateProperty, ButtonTemplateName);
            }

            // Each brush gets a default on the first dialog. The default is then stored in the
            // static property, so it stays unless replaced with a Set* method.
            MessageBackground = MessageBackground == null ? new SolidColorBrush(Colors.White) : MessageBackground;
            MessageForeground = MessageForeground == null ? new SolidColorBrush(Colors.Black) : MessageForeground;
            ButtonBackground = ButtonBackground == null ? new SolidColorBrush(ColorFromString("#cdcdcd")) : ButtonBackground;
        }
        #endregion

        /// <summary>
        /// Centres the window in the work area. For example, a 1920-wide area starting at 0 and a
        /// 400-wide window give Left = (1920 - 400) / 2 + 0 = 760.
        /// </summary>
        private void CenterInScreen()
        {
            var hostWidth = this.ActualWidth;
            var hostHeight = this.ActualHeight;
            this.Left = ((System.Windows.SystemParameters.WorkArea.Width - hostWidth) / 2) + System.Windows.SystemParameters.WorkArea.Left;
            this.Top = ((System.Windows.SystemParameters.WorkArea.Height - hostHeight) / 2) + System.Windows.SystemParameters.WorkArea.Top;

        }

        /// <summary>
        /// Re-centres on every size change, so the window stays centred as its content grows it.
        /// </summary>
        private void NotifiableWindow_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            CenterInScreen();
        }

        #region Event Handlers

        /// <summary>
        /// Every button sets DialogResult to true, including No and Cancel. Callers must therefore
        /// read MessageResult, not the ShowDialog return value.
        /// </summary>
        private void BtnOK_Click(object sender, RoutedEventArgs e)
        {
            MessageResult = MessageBoxResult.OK;
            this.DialogResult = true;
        }

        private void BtnYes_Click(object sender, RoutedEventArgs e)
        {
            MessageResult = MessageBoxResult.Yes;
            this.DialogResult = true;
        }

        private void BtnNo_Click(object sender, RoutedEventArgs e)
        {
            MessageResult = MessageBoxResult.No;
            this.DialogResult = true;
        }

        private void BtnCancel_Click(object sender, RoutedEventArgs e)
        {
            MessageResult = MessageBoxResult.Cancel;
            this.DialogResult = true;
        }
        #endregion

        #region Overloaded Show Methods

        /// <summary>
        /// The static new Show hides Window's instance Show. Each overload blocks until the dialog
        /// closes.
        /// </summary>
        public new static MessageBoxResult Show(string msg)
        {
            MessageBoxEx rqsWindow = new MessageBoxEx(msg,_DEFAULT_CAPTION, MessageBoxButton.OK);
            rqsWindow.ShowDialog();

            return rqsWindow.MessageResult;
        }

        /// <summary>
        /// A null or empty title becomes the default caption. A whitespace-only title is left for
        /// Init to replace.
        /// </summary>
        public new static MessageBoxResult Show(string msg, string title)
        {
            title = (string.IsNullOrEmpty(title)) ? _DEFAULT_CAPTION : title;
            MessageBoxEx rqsWindow = new MessageBoxEx(msg,title, MessageBoxButton.OK);
            rqsWindow.ShowDialog();

            return rqsWindow.MessageResult;
        }

        public new static MessageBoxResult Show(string msg,MessageBoxButton buttons)
        {
            MessageBoxEx rqsWindow = new MessageBoxEx(msg, _DEFAULT_CAPTION, buttons);
            rqsWindow.ShowDialog();

            return rqsWindow.MessageResult;
        }

        public new static MessageBoxResult Show(string msg, string title,MessageBoxButton buttons)
        {
            title = (string.IsNullOrEmpty(title)) ? _DEFAULT_CAPTION : title;
            MessageBoxEx rqsWindow = new MessageBoxEx(msg,title, buttons);
            rqsWindow.ShowDialog();

            return rqsWindow.MessageResult;
        }

        /// <summary>
        /// Any exception is shown in a standard MessageBox, with the exception message as its text
        /// and the full exception text as its caption.
        /// </summary>
        public static void SetMessageBackground(Color color)
        {
            try
            {
                MessageBackground = new SolidColorBrush(color);
            }

            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, ex.ToString());
            }
        }

        public static void SetMessageForeground(Color color)
        {
            try
            {
                MessageForeground = new SolidColorBrush(color);
            }

            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, ex.ToString());
            }
        }

        public static void SetButtonBackground(Color color)
        {
            try
            {
                ButtonBackground = new SolidColorBrush(color);
            }

            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, ex.ToString());
            }
        }

        /// <summary>
        /// Uses WPF's ColorConverter, which accepts hex strings such as "#RRGGBB" or named colours
        /// and throws on text it cannot parse.
        /// </summary>
        public static Color ColorFromString(string colorOctet)
        {
            return (Color)ColorConverter.ConvertFromString(colorOctet);
        }

        public static void SetParentWindow(ContentControl parent)
        {
            ParentWindow = parent;
        }

        public static void SetButtonTemplateName(string name)
        {
            ButtonTemplateName = name;
        }

        public static void SetMaxFormWidth(double value)
        {
            // Applies a 300-unit floor: 200 becomes 300, while 1000 stays 1000.
            MaxFormWidth = Math.Max(value, 300);
        }
        #endregion
    }
}
