/*
 * Searches the board for text typed by the user, or jumps to an X Y position typed by the user.
 * HandleSearchCommentsAttribute runs each checked search mode in turn, and each mode adds its own
 * marks. It then stores a pad list in selectedPads and resets currentIndex to zero.
 * UpdateDialogButtons, the forward and reverse handlers and JumptoLocation then step through that
 * list one pad at a time. The term list is filled from the clipboard, and BtnSearchAllInList_Click
 * searches every term in it. The regex and exact checkboxes exclude each other; with neither
 * checked, matching is by substring.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using WeldeNorHelper.Helper;
using WeldeNor;
using WeldeNorHelper.Viewmodel;

namespace WeldeNorHelper.View
{
   /// <summary>
   /// WindowSearch.xaml 的互動邏輯
   /// </summary>
   public partial class WindowSearch : Window
   {
      public WindowSearch()
      {
         InitializeComponent();
         WPFUtility.SetWindowParentAsGC(this);
      }

      private void BtnClose_Click(object sender, RoutedEventArgs e)
      {
         this.Close();
      }

      private void BtnSearch_Click(object sender, RoutedEventArgs e)
      {
         HandleSearchCommentsAttribute(tbSearch.Text);
      }

      /// <summary>
      /// Shows the list count and sets the navigation buttons from currentIndex, then colours the
      /// search box. For example, with 3 pads: at index 0, forward is on and reverse is off; at
      /// index 3, forward turns off. JumptoLocation's own bounds check skips the jump when the
      /// index equals the count. When the list is empty, both buttons are disabled.
      /// </summary>
      private void UpdateDialogButtons()
      {
         lblTotalofSelected.Content = this.selectedPads.Count.ToString();
         if (this.selectedPads.Count > 0)
         {
            if (currentIndex < this.selectedPads.Count) this.btnForward.IsEnabled = true;
            else this.btnForward.IsEnabled = false;
            if (currentIndex == 0) btnReverse.IsEnabled = false;
            else btnReverse.IsEnabled = true;
            if (currentIndex >= 0)
            {
               JumptoLocation();
            }
         }
         else
         {
            btnForward.IsEnabled = false;
            btnReverse.IsEnabled = false;
         }

         // SearchResult.Found
         if (Gf.GCBNumMarked > 0)
         {
            tbSearchColor(SearchResult.Found);
            return;
         }

         // SearchResult.Empty
         if (tbSearch.Text.ISNullOrEmpty())
         {
            tbSearchColor(SearchResult.Empty);
            return;
         }

         // SearchResult.NotFound
         tbSearchColor(SearchResult.NotFound);
      }

      /// <summary>
      /// Looks up the found and not-found brushes in this window's resources; if a key is missing
      /// or holds a non-brush, the "as" cast yields a null background.
      /// </summary>
      private void tbSearchColor(SearchResult found)
      {
         switch (found)
         {
            case SearchResult.Found:
               tbSearch.Background = this.Resources["ColorSearchFound"] as Brush;
               break;

            case SearchResult.NotFound:
               tbSearch.Background = this.Resources["ColorSearchNotFound"] as Brush;
               break;

            case SearchResult.Empty:
               tbSearch.Background = Brushes.White;
               break;
         }
      }

      private enum SearchResult
      {
         Empty,
         Found,
         NotFound
      }

      /// <summary>
      /// Holds the pads that forward and reverse step through. A new search clears it and then
      /// replaces it with the pad list from GCExtensions.GetPads.
      /// </summary>
      private List<PadInfo> selectedPads = new List<PadInfo>();
      /// <summary>
      /// Index into selectedPads; reset to 0 by every single search.
      /// </summary>
      private int currentIndex;
      /// <summary>
      /// Runs one search for the given text. X Y mode returns early. Otherwise the text is checked
      /// as a pattern if regex is on, then each checked mode marks matches inside the shared
      /// LINEPAD layer group, and finally the view jumps to the result and the navigation list is
      /// rebuilt.
      /// </summary>
      private void HandleSearchCommentsAttribute(string text)
      {
         var lg = new ELayerGroup(new LayerGroupTokenBuilder(LayerGroupToken.lgLINEPAD).ToStringAND());
         Gf.Unmark();

         selectedPads.Clear();
         currentIndex = 0;

         var clipboardMessage = new StringBuilder();

         if (cbXY.IsChecked == true)
         {
            // Coordinates must split into exactly two pieces on tab, space or comma. "10 20"
            // works, but "10, 20" gives three pieces ("10", "", "20") and is reported as NotFound.
            // A piece that fails to parse under the current culture leaves its value at 0.
            string[] values = text.Split(new char[] { '\t', ' ', ',' });
            if (values.Length == 2)
            {
               double x = 0.0d;
               double y = 0.0d;
               double.TryParse(values[0], out x);
               double.TryParse(values[1], out y);

               tbSearchColor(SearchResult.Found);
               Gf.CarryCrosshair(true);
               Gf.JumpXY(x.ToEDistance(), y.ToEDistance());
               Gf.CarryCrosshair(false);
               Gf.DisplayThisLocation(x, y);
               Gf.RedisplayGraphicsWindow();
            }
            else
            {
               tbSearchColor(SearchResult.NotFound);
            }
            return;
         }

         if (cbRegEx.IsChecked == true)
         {
            // Builds the Regex only to validate the pattern; an invalid pattern throws
            // ArgumentException. In that case the buttons and colour are refreshed with the
            // just-cleared list, and no search runs.
            try { new Regex(text); }
            catch (ArgumentException)
            {
               UpdateDialogButtons();
               Gf.RedisplayAllDataWindows();
               return;
            }
         }

         if (cbCommentAttribute.IsChecked == true)
         {
            SearchCommentAndMark(lg, text, cbExact.IsChecked==true, cbRegEx.IsChecked==true);
         }

         if (cbIncludeX2.IsChecked == true)
         {
            SearchX2AttribAndMark(lg, text, cbExact.IsChecked == true, cbRegEx.IsChecked == true);
         }

         if (cbIncludeSilkScreenAttribute.IsChecked == true)
         {
            // The silk-screen search uses a wider layer group that adds SH_MARK, and it is skipped
            // when that group is empty.
            var lg2 = new ELayerGroup(new LayerGroupTokenBuilder(LayerGroupToken.lgLINEPAD).Add(LayerGroupToken.lgSH_MARK).ToStringAND());
            if (lg2.Count > 0)
            {
               SearchSilkScreenAttribAndMark(lg2, text, cbExact.IsChecked == true, cbRegEx.IsChecked == true);
            }
         }

         if (cbIncludePart.IsChecked == true)
         {
            var lg2 = new ELayerGroup(new LayerGroupTokenBuilder(LayerGroupToken.lgLINEPAD).ToStringAND());
            if (lg2.Count > 0)
            {
               SearchPartLayerAndMark(lg2, text, cbExact.IsChecked == true, cbRegEx.IsChecked == true);
            }
         }

         if (cbIncludeNetName.IsChecked == true)
         {
            // Net-name search goes through lg.SelectNetName with the trimmed text; it does not use
            // the exact option.
            lg.SelectNetName(text.Trim(), false, cbRegEx.IsChecked == true);
         }

         bool jumptoPart = false;
         string refdes = "";
         short pin = 0;
         if (cbIncludePart.IsChecked == true && Gf.GCBNumMarkedPartsAndPads > 0)
         {

            // Text of the form "U1.X" sets jumptoPart with refdes "U1" and pin 0, because a failed
            // TryParse writes 0. Text such as "U1.3" parses as a short, so jumptoPart stays false
            // and the first pad of padlist is used instead.
            var values = text.Split(new char[] { '.' });
            if (values.Length == 2)
            {
               refdes = values[0];
               if (!short.TryParse(values[1], out pin))
               {
                  jumptoPart = true;
               }
            }
         }


         var padlist = GCExtensions.GetPads(lg,true);

         if (jumptoPart)
         {
            Gf.JumpPart(refdes, pin);
         }
         else if (padlist.Count>0)
         {
            padlist.First().JumpToXY(false);
         }
         
         var selectedpads = Gf.GCBNumMarkedPartsAndPads;
         // The pads collected by SearchCommentAndMark are discarded here; navigation uses padlist.
         selectedPads = padlist;
         UpdateDialogButtons();
         Gf.RedisplayAllDataWindows();
         // Runs after the redisplay, so it zooms on whatever the searches above left selected or
         // marked.
         lg.ZoomSelectedPads(null);

         if (clipboardMessage.Length > 0)
         {
            System.Windows.Clipboard.Clear();
            System.Windows.Clipboard.SetText(clipboardMessage.ToString());
         }
      }

      /// <summary>
      /// Matches each pad's X2 data in two forms: the component name, and a "part.pin" string. When
      /// a part and pin name are available, the component name is replaced by the part. For
      /// example, part U1 with pin 3 gives "U1" and "U1.3". Exact "U1" matches the first, and
      /// substring "1.3" matches the second. The text is neither trimmed nor uppercased here, so
      /// matching is case-sensitive. Matched pads are marked but not added to selectedPads. Returns
      /// whether any pad was marked.
      /// </summary>
      private bool SearchX2AttribAndMark(ELayerGroup lg, string SearchText, bool IsExact, bool UseRegEx)
      {
         bool hasMarked = false;
         bool found = false;
         foreach (var p in lg.GetLayerGroupEnumerator())
         {
            string AcompandPin = "";
            string ACompPin = "";
            foreach (var pad in p.GetPads())
            {
               AcompandPin = pad.GetX2AttributeComponent();
               ACompPin = "";
               if (pad.GetX2AttributePartPinName(out string part, out string pin))
               {
                  ACompPin = $"{part}.{pin}";
                  AcompandPin = part;
               }

               found = false;
               if (UseRegEx)
               {
                  // Regex takes precedence over exact. In practice the checkboxes never allow both
                  // at once.
                  found = Regex.IsMatch(AcompandPin, SearchText) || Regex.IsMatch(ACompPin, SearchText);
               }
               else if (IsExact)
               {
                  found = SearchText == AcompandPin || SearchText == ACompPin;
               }
               else
               {
                  // Empty values are skipped so that an empty string never counts as containing
                  // the search text.
                  var foundAcom = !string.IsNullOrEmpty(AcompandPin) ? AcompandPin.Contains(SearchText) : false;
                  var foundAComPin = !string.IsNullOrEmpty(ACompPin) ? ACompPin.Contains(SearchText) : false;
                  found = foundAComPin || foundAcom;
               }
               if (found)
               {
                  pad.Mark();
                  hasMarked = true;
               }
            }
         }
         return hasMarked;
      }

      /// <summary>
      /// Tries three sources in order for each pad: the comment attribute, then the reference
      /// designator if the pad is still unmarked, then the text of text items if still unmarked.
      /// Non-regex text is trimmed and uppercased, and each source is uppercased before comparing,
      /// so those modes ignore case. Every match marks the pad and appends it to selectedPads.
      /// </summary>
      private bool SearchCommentAndMark(ELayerGroup lg, string text, bool bExact, bool UseRegEx)
      {
         // A regex pattern is used as typed, but it is matched against uppercased comments. So
         // letters in the pattern must be uppercase to match.
         string searchText = UseRegEx ? text : text.Trim().ToUpper();
         bool hasMarked = false;
         foreach (var p in lg.GetLayerGroupEnumerator())
         {
            foreach (var pad in p.GetPads())
            {
               {
                  string commentText = pad.GetPointCommentAttribute().Trim().ToUpper();
                  if (!string.IsNullOrEmpty(commentText))
                  {
                     if (UseRegEx)
                     {
                        // Regex and exact mode test each item that CommentAttrib yields from the
                        // comment, so each matching item appends the pad again. Substring mode
                        // tests the whole comment string once.
                        var comments = new CommentAttrib(commentText);
                        foreach (var comment in comments)
                        {
                           if (Regex.IsMatch(comment, searchText))
                           {
                              pad.Mark();
                              hasMarked = true;
                              selectedPads.Add(pad.AsPadInfo());
                           }
                        }
                     }
                     else
                     {
                        if (bExact)
                        {
                           var comments = new CommentAttrib(commentText);
                           foreach (var comment in comments)
                           {
                              if (comment == searchText)
                              {
                                 pad.Mark();
                                 hasMarked = true;
                                 selectedPads.Add(pad.AsPadInfo());
                              }
                           }
                        }
                        else
                        {
                           if (commentText.Contains(searchText))
                           {
                              pad.Mark();
                              selectedPads.Add(pad.AsPadInfo());
                              hasMarked = true;
                           }
                        }
                     }
                  }
               }
               // IsMarked stops a pad already matched by its comment from being tested or listed a
               // second time.
               if (!pad.IsMarked)
               {
                  string refText = pad.GetRefDesAttribute();
                  if (!string.IsNullOrEmpty(refText))
                  {
                     // The reference designator is matched untrimmed, and it is uppercased only in
                     // the exact and substring modes.
                     if (UseRegEx)
                     {
                        if (Regex.IsMatch(refText, searchText))
                        {
                           pad.Mark();
                           selectedPads.Add(pad.AsPadInfo());
                           hasMarked = true;
                        }
                     }
                     else
                     {
                        if (bExact)
                        {
                           if (refText.ToUpper() == searchText)
                           {
                              pad.Mark();
                              selectedPads.Add(pad.AsPadInfo());
                              hasMarked = true;
                           }
                        }
                        else
                        {
                           if (refText.ToUpper().Contains(searchText))
                           {
                              pad.Mark();
                              selectedPads.Add(pad.AsPadInfo());
                              hasMarked = true;
                           }
                        }
                     }
                  }
               }
               // Only text items are checked for text content, and only if neither earlier stage
               // marked them.
               if (!pad.IsMarked && pad.IsText)
               {
                  var txtprops = pad.GetTextProperties();
                  if (!string.IsNullOrEmpty(txtprops.Text))
                  {
                     if (UseRegEx)
                     {
                        if (Regex.IsMatch(txtprops.Text, searchText))
                        {
                           pad.Mark();
                           selectedPads.Add(pad.AsPadInfo());
                           hasMarked = true;
                        }
                     }
                     else
                     {
                        if (bExact)
                        {
                           if (txtprops.Text.ToUpper() == searchText)
                           {
                              pad.Mark();
                              selectedPads.Add(pad.AsPadInfo());
                              hasMarked = true;
                           }
                        }
                        else
                        {
                           if (txtprops.Text.ToUpper().Contains(searchText))
                           {
                              pad.Mark();
                              selectedPads.Add(pad.AsPadInfo());
                              hasMarked = true;
                           }
                        }
                     }
                  }
               }
            }
         }
         return hasMarked;
      }

      /// <summary>
      /// Marks traces, not pads, whose "RefDeg" line user attribute matches. The attribute value is
      /// not uppercased. So the exact and substring modes, which compare against uppercased search
      /// text, match only values that are stored in uppercase.
      /// </summary>
      private bool SearchSilkScreenAttribAndMark(ELayerGroup lg, string text, bool bExact, bool UseRegEx)
      {
         string searchText = UseRegEx ? text : text.Trim().ToUpper();

         var refdesid = "RefDeg";
         string refText = "";

         bool hasMarked = false;

         foreach (var p in lg.GetLayerGroupEnumerator())
         {
            // Each trace that has the attribute overwrites refText through the ref parameter
            // before it is compared.
            foreach (var trace in p.GetTraces(false))
            {
               if (trace.GetLineUserAttribute(refdesid, ref refText))
               {
                  if (UseRegEx)
                  {
                     if (Regex.IsMatch(refText, searchText))
                     {
                        trace.Mark();
                        hasMarked = true;
                     }
                  }
                  else
                  {
                     if (bExact)
                     {
                        if (refText == searchText)
                        {
                           trace.Mark();
                           hasMarked = true;
                        }
                     }
                     else
                     {
                        if (refText.Contains(searchText))
                        {
                           trace.Mark();
                           hasMarked = true;
                        }
                     }
                  }
               }
            }
         }
         return hasMarked;
      }

      /// <summary>
      /// Marks parts on part layers by reference designator. RefDes is trimmed and uppercased
      /// before matching. Outside regex mode, everything from the first '.' onward is dropped, so
      /// "u1.3" searches for "U1". Regex mode applies the original untrimmed text, not searchText.
      /// </summary>
      private bool SearchPartLayerAndMark(ELayerGroup lg, string text, bool bExact, bool UseRegEx)
      {
         string searchText = UseRegEx ? text : text.Trim().ToUpper();
         var tsearchText = searchText.Split('.');
         if (tsearchText.Length > 0 && UseRegEx==false)
         {
            searchText = tsearchText[0];
         }

         string refText = "";

         bool hasMarked = false;

         foreach (var p in lg.GetLayerGroupEnumerator())
         {
            // Non-part layers in the group are skipped because only part layers provide GetParts.
            if (p.IsPartLayer())
            {
               foreach (var part in p.GetParts())
               {
                  refText = part.RefDes.Trim().ToUpper();
                  if (!string.IsNullOrEmpty(refText))
                  {
                     if (UseRegEx)
                     {
                        if (Regex.IsMatch(refText, text))
                        {
                           part.Mark();
                           hasMarked = true;
                        }
                     }
                     else
                     {
                        if (bExact)
                        {
                           if (refText == searchText)
                           {
                              part.Mark();
                              hasMarked = true;
                           }
                        }
                        else
                        {
                           if (refText.Contains(searchText))
                           {
                              part.Mark();
                              hasMarked = true;
                           }
                        }
                     }
                  }
               }
            }
         }
         return hasMarked;
      }

      private void Window_ContentRendered(object sender, EventArgs e)
      {
         LoadItems();
      }

      /// <summary>
      /// Fills the term list from the clipboard. The text is trimmed and split on '/', ',', space,
      /// CR and LF, and the empty pieces are dropped. For example, "R1\r\nR2" splits into "R1", "",
      /// "R2", which adds two items. Runs after the window renders and again on a right-click.
      /// </summary>
      private void LoadItems()
      {
         this.lvSearchList.Items.Clear();
         var values = ClipBoardHelper.GetTextFromClipboard().Trim().Split(new char[] { '/', ',', '\n', ' ', '\r' });

         if (values.Count() > 0)
         {
            foreach (var value in values)
            {
               if (!String.IsNullOrEmpty(value))
               {
                  this.lvSearchList.Items.Add(value);
               }
            }
         }
      }

      /// <summary>
      /// Selecting a term copies it into the search box and searches it at once, which also resets
      /// the navigation list.
      /// </summary>
      private void LvSearchList_SelectionChanged(object sender, SelectionChangedEventArgs e)
      {
         e.Handled = true;
         if (e.AddedItems.Count > 0)
         {

            var item = e.AddedItems[0];
            var stext = item.ToString();
            tbSearch.Text = stext;
            HandleSearchCommentsAttribute(tbSearch.Text);
         }
      }

      /// <summary>
      /// Enter starts a search from any focused control, because this is the preview event on the
      /// window. The base handler still runs afterwards.
      /// </summary>
      protected override void OnPreviewKeyUp(KeyEventArgs e)
      {
         if (e.Key == Key.Return)
         {
            HandleSearchCommentsAttribute(tbSearch.Text);
            e.Handled = true;
         }
         base.OnPreviewKeyUp(e);
      }

      private void LvSearchList_MouseRightButtonUp(object sender, MouseButtonEventArgs e)
      {
         if (e.RightButton == MouseButtonState.Released)
         {
            LoadItems();
         }
      }

      /// <summary>
      /// Searches every listed term in one pass. Marks are cleared only once, before the loop, so
      /// matches from all terms add up. Only the comment, part, X2 and net-name options are applied
      /// here. Each miss adds a line to a report, which is placed on the clipboard after a message
      /// box.
      /// </summary>
      private void BtnSearchAllInList_Click(object sender, RoutedEventArgs e)
      {
         e.Handled = true;
         var strNotFound = new StringBuilder();
         var lg = new ELayerGroup(new LayerGroupTokenBuilder(LayerGroupToken.lgLINEPAD).ToStringAND());
         Gf.Unmark();
         strNotFound.Clear();
         // The clipboard is cleared first, so after the run it holds only this run's report, or
         // nothing if every term was found.
         Clipboard.Clear();

         foreach (var item in this.lvSearchList.Items)
         {
            if (this.cbCommentAttribute.IsChecked == true)
            {
               // Items come from LoadItems as strings, so the "as string" casts yield the term
               // itself.
               if (!SearchCommentAndMark(lg, item as string, this.cbExact.IsChecked == true, this.cbRegEx.IsChecked == true))
               {
                  strNotFound.AppendLine($"Comment Not Found: {item.ToString()}");
               }
            }

            if (this.cbIncludePart.IsChecked == true)
            {
               if (!SearchPartLayerAndMark(lg, item as string, this.cbExact.IsChecked == true, this.cbRegEx.IsChecked == true))
               {
                  strNotFound.AppendLine($"Part Not Found: {item.ToString()}");
               }
            }

            if (this.cbIncludeX2.IsChecked == true)
            {
               if (!SearchX2AttribAndMark(lg, item as string, this.cbExact.IsChecked == true, this.cbRegEx.IsChecked == true))
               {
                  strNotFound.AppendLine($"X2 Attribute Not Found: {item.ToString()}");
               }
            }

            if (this.cbIncludeNetName.IsChecked == true)
            {
               lg.SelectNetName((item as string).Trim(), false, cbRegEx.IsChecked == true);
            }
         }

         lg.ZoomSelectedPads(null);
         Gf.RedisplayAllDataWindows();

         if (strNotFound.Length > 0)
         {
            MessageBox.Show("Some searh items not found. Check Clipboard for details.", "Search Failed");
            Clipboard.SetText(strNotFound.ToString());
         }
      }

      /// <summary>
      /// Moves the index, then relies on UpdateDialogButtons to jump and to update the button
      /// states.
      /// </summary>
      private void btnReverse_Click(object sender, RoutedEventArgs e)
      {
         e.Handled = true;
         currentIndex--;
         UpdateDialogButtons();
      }

      private void btnForward_Click(object sender, RoutedEventArgs e)
      {
         e.Handled = true;
         currentIndex++;
         UpdateDialogButtons();
      }

      /// <summary>
      /// Moves to the current pad only when the index is inside the list. It then refreshes the
      /// info panel and calls ZoomIn followed by ZoomOut.
      /// </summary>
      private void JumptoLocation()
      {
         if (this.selectedPads.Count > 0 && this.selectedPads.Count > currentIndex)
         {
            this.selectedPads[currentIndex].JumpToXY(false);
            UpdateInfo();
            Gf.ZoomIn();
            Gf.ZoomOut();
         }
      }

      /// <summary>
      /// Shows details of the current pad and copies its label to the clipboard. The label is the
      /// part-pin attribute when non-empty, otherwise the reference designator. Size uses
      /// "##0.00###", so 0.5 shows as "0.50" and 1.234567 as "1.23457".
      /// </summary>
      private void UpdateInfo()
      {
         var refdes = selectedPads[currentIndex].AttributeRefDes.Trim();
         var refdespin = selectedPads[currentIndex].AttributePartPin.Trim();
         if (!String.IsNullOrEmpty(refdespin))
         {
            refdes = refdespin ?? "";
         }

         this.tblInfo.Text = $"Total List = {this.lvSearchList.Items.Count.ToString()}\nSize = {selectedPads[currentIndex].RoundSize.ToString("##0.00###")}\nRefDes = {refdes}\n{selectedPads[currentIndex].CommentAttribute}";
         ClipBoardHelper.CopyMessageToClipboard(refdes);
      }

      /// <summary>
      /// Removes duplicate terms with the default string comparer, which is case-sensitive, so "r1"
      /// and "R1" both stay. OfType drops any item that is not a string.
      /// </summary>
      private void btnDistinctList_Click(object sender, RoutedEventArgs e)
      {
         e.Handled = true;
         var items = lvSearchList.Items.OfType<string>().Distinct().ToList();
         lvSearchList.Items.Clear();
         foreach (var item in items)
         {
            lvSearchList.Items.Add(item);
         }
      }

      /// <summary>
      /// Checking regex clears exact, and the handler below does the reverse. Both boxes may be
      /// off, which selects substring matching.
      /// </summary>
      private void cbRegEx_Click(object sender, RoutedEventArgs e)
      {
         if (cbRegEx.IsChecked == true)
         {
            cbExact.IsChecked = false;
         }
      }

      private void cbExact_Click(object sender, RoutedEventArgs e)
      {
         if (cbExact.IsChecked == true)
         {
            cbRegEx.IsChecked = false;
         }
      }

      /// <summary>
      /// Holding left Shift while clicking the search box copies its text to the clipboard.
      /// </summary>
      private void tbSearch_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
      {
         if (Keyboard.IsKeyDown(Key.LeftShift))
         {
            Clipboard.SetText(this.tbSearch.Text);
         }
      }
   }

   /// <summary>
   /// Inverts a bool in both directions for bindings. A null or non-bool value throws when it is
   /// unboxed.
   /// </summary>
   public class NegateBooleanConverter : System.Windows.Data.IValueConverter
   {
      public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
      {
         return !(bool)value;
      }

      public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
      {
         return !(bool)value;
      }
   }
}
