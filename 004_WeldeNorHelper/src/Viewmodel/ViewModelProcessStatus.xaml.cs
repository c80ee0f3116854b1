/*
 * Progress window whose setters can be called from any thread. Each setter queues its change on
 * the window's dispatcher with BeginInvoke, and each getter reads the control directly, so getters
 * must run on the UI thread. Because the queued updates run later, a getter called right after a
 * setter may still return the old value. The close button becomes enabled only when progress
 * reaches its maximum.
 */
using System;
using System.Windows;
using WeldeNorHelper.Helper;

namespace WeldeNorHelper.Viewmodel
{
   /// <summary>
   /// ViewModelProcessStatus.xaml 的互動邏輯
   /// </summary>
   public partial class ViewModelProcessStatus : Window
   {

      public ViewModelProcessStatus()
      {
         InitializeComponent();
      }

      public double ProgressValue
      {
         get
         {
            return this.prgProcess.Value;
         }
         set
         {
            // Queues the update asynchronously, then rechecks the close button with the new value.
            this.Dispatcher.BeginInvoke(new Action(() =>
            {
               prgProcess.Value = value;
               UpdateCloseButtonStatus();
            }));
         }
      }

      public double ProgressMinumum
      {
         get
         {
            return this.prgProcess.Minimum;
         }
         set
         {
            this.Dispatcher.BeginInvoke(new Action(() =>
            {
               prgProcess.Minimum = value;
               UpdateCloseButtonStatus();
            }));
         }
      }

      public double ProgressMaximum
      {
         get
         {
            return this.prgProcess.Maximum;
         }
         set
         {
            this.Dispatcher.BeginInvoke(new Action(() =>
            {
               prgProcess.Maximum = value;
               UpdateCloseButtonStatus();
            }));
         }
      }

      /// <summary>
      /// Enables closing once Value reaches Maximum. For example, with Maximum 100, a Value of 99
      /// keeps the button disabled and 100 enables it. Raising Maximum later disables it again.
      /// </summary>
      private void UpdateCloseButtonStatus()
      {
         this.btnClose.IsEnabled = (this.prgProcess.Value >= this.prgProcess.Maximum);
      }

      public string Message
      {
         get
         {
            return this.tbMessage.Text;
         }
         set
         {
            this.Dispatcher.BeginInvoke(new Action(() =>
            {
               tbMessage.Text = value;
            }));
         }
      }

      private void Window_ContentRendered(object sender, System.EventArgs e)
      {
         // Starts with closing disabled, until a progress update reaches the maximum.
         btnClose.IsEnabled = false;
      }
   }
}
