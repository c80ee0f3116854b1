/*
 * Strips text from the names of layers the user picks, as a menu command. Execution reads the
 * Shift key state and passes it to ClearLayerName. That method uses either fixed prefixes or two
 * prompts for the search and replacement text, then hands the picked layers and strings to
 * GCExtensions.ReplaceLGLayerName.
 */
using WeldeNor;
using System;
using System.Windows;
using System.Windows.Input;

namespace WeldeNorHelper.Command
{
    public class CleanLayersNameCommand : RelayCommand
    {
        public CleanLayersNameCommand() : base(param => ExecuteAction(param), param => CanExecuteAction(param))
        {
            MenuHeader = "Clean Layer Names";
            MenuToolTip = "Removes Copy Of from Layer Names, Hold Shift for Custome Clean";
        }

        /// <summary>
        /// Enabled only when the all-layers group holds at least one layer, so the command is off
        /// for a job with no layers.
        /// </summary>
        private static bool CanExecuteAction(object o)
        {
            ELayerGroup lg = LayerGroupTokenBuilder.AllLayersGroup();
            return lg.Count > 0;
        }

        private static void ExecuteAction(object o)
        {
            // Either Shift key held at the moment of execution switches to the prompted, custom
            // clean.
            ClearLayerName(Keyboard.IsKeyDown(Key.LeftShift) || Keyboard.IsKeyDown(Key.RightShift));
        }

        private static void ClearLayerName(bool Prompt)
        {
            ELayerGroup lg = LayerGroupTokenBuilder.LayersWithNameCopyOf("Copy of");
            // Nothing is renamed when the picker is cancelled, but the windows are still
            // redisplayed at the end.
            if (lg.SetFromUserLayerPickDialog("Select Layers"))
            {
                string[] replaceThis = new string[0];
                string replaceWithThis = "";
                bool ok = false;
                WindowAsk wa = new WindowAsk();
                if (Prompt)
                {
                    wa.Question = "To Search For:";
                    wa.Answer = "Copy of ";
                    // Cancelling the search prompt leaves ok false, so the replace prompt is
                    // skipped and no layer is renamed.
                    if (wa.ShowDialog() == true)
                    {
                        replaceThis = new string[] { wa.Answer };
                        ok = true;
                    }
                    else
                        ok = false;

                    if (ok)
                    {
                        //Ask 2.
                        WindowAsk wa2 = new WindowAsk(null, "Replace With: ", "", false);
                        if (wa2.ShowDialog() == true)
                        {
                            replaceWithThis = wa2.Answer;
                            ok = true;
                        }
                        else
                            ok = false;
                    }
                }
                else
                {
                    // Without Shift, both fixed prefixes are searched for and replaced with the
                    // empty string.
                    replaceThis = new String[] { "Copy of ", "Pasted from " };
                    replaceWithThis = "";
                    ok = true;
                }


                if (ok)
                    GCExtensions.ReplaceLGLayerName(lg, replaceThis, replaceWithThis, false);
            }
            Gf.RedisplayAllDataWindows();
        }
    }
}
