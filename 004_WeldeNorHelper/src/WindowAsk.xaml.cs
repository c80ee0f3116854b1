/*
 * A question dialog with a text answer box and either an OK button or a Yes/No pair. The full
 * constructor chains to the owner constructor, which blanks the question and answer, and then
 * applies its own arguments. The chosen button mode takes effect when the window loads. Each
 * button sets DialogResult, which closes a window opened with ShowDialog, and the caller reads
 * Answer afterwards.
 */
using System;
using System.Windows;
using System.Windows.Controls;


#region AskWindow
namespace WeldeNorHelper
{
    /// <summary>
    /// Interaction logic for WindowAsk.xaml
    /// </summary>
    public partial class WindowAsk : Window
    {
        private bool yesno;

        public WindowAsk() : this(null)
        {
        }

        public WindowAsk(Window owner) 
        {
            InitializeComponent();
            // The owner is kept only when it is non-null and active, so the parameterless
            // constructor gives an unowned window.
            if (owner!= null && owner.IsActive)
                Owner = owner;
            yesno = false;
            Answer = "";
            Question = "";
        }

        /// <summary>
        /// Because of the chaining, the defaults are set first and then overwritten here.
        /// </summary>
        public WindowAsk(Window owner, string Question = "", String Answer = "", bool YesNo = false):this (owner)
        {
            this.yesno = YesNo;
            this.Answer = Answer;
            this.Question = Question;
        }

        private void BtnOK_Click(object sender, RoutedEventArgs e)
        {
            // OK and Yes both give true, so only the No button yields false.
            this.DialogResult = true;
            
        }

        public string Question
        {
            get { return tblkQuestion.Text; }
            set { tblkQuestion.Text = value; }
        }

        public string Answer
        {
            get { return tbAnswer.Text; }
            set { tbAnswer.Text = value; }
        }

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            // With yesno false only OK stays visible; with yesno true OK is collapsed and Yes/No
            // remain.
            if (!yesno)
            {
                btnYes.Visibility = Visibility.Collapsed;
                btnNo.Visibility = Visibility.Collapsed;
            }
            else
                btnOK.Visibility = Visibility.Collapsed;
        }

        private void btnNo_Click(object sender, RoutedEventArgs e)
        {
            this.DialogResult = false;
        }

        private void btnYes_Click(object sender, RoutedEventArgs e)
        {
            this.DialogResult = true;
        }

        private void tbAnswer_TextChanged(object sender, TextChangedEventArgs e)
        {

        }
    }
}
#endregion
