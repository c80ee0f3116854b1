/*
 * Menu command that builds a pad gap report for one pad outline layer and puts it on the
 * clipboard. Validation errors are gathered in msg and take precedence over the report, and the
 * windows are redisplayed on every path.
 */
using WeldeNor;
using System.Text;
using System.Windows;

namespace WeldeNorHelper.Command
{
    public class ReportCompOutlinePadGap : RelayCommand
    {
        /// <summary>
        /// Only an execute delegate is passed, so no can-execute test is supplied here.
        /// </summary>
        public ReportCompOutlinePadGap() : base(param => ExecuteActio(param))
        {
            MenuHeader = "Comp Pad Gap Report";
            MenuToolTip = "Generate Component Outline Pad Gap Report";
        }

        private static void ExecuteActio(object o)
        {
            PadGAPReportExecute();
        }

        private static void PadGAPReportExecute()
        {
            ELayerGroup lgComp = LayerGroupTokenBuilder.NewLayerGroupEditable();
            string msg = "";
            StringBuilder report = new StringBuilder();

            // When the picker is cancelled, msg and the report stay empty and nothing is shown.
            if (lgComp.SetFromUserLayerPickDialog("Select Pad Outline Layer"))
            {
                if (lgComp.Count == 1)
                {
                    // Only an aperture layer passes; GeneratePadGAPReport writes its text into the
                    // shared StringBuilder.
                    if (GCExtensions.IsAperLayer(GCExtensions.GetFirstLayer(lgComp)))
                        WeldeNorHelper.Utilities.ComponentOutline.GeneratePadGAPReport(lgComp, report);
                    else
                        msg = "Pad Outlike layer is not correct.";
                }
                else
                    msg = "Select only 1 Component Outline Layer";
            }

            if (!string.IsNullOrEmpty(msg))
                MessageBox.Show(msg);
            else if (report.Length > 0)
            {
                Clipboard.SetText(report.ToString());
                MessageBox.Show("Completed. Report is in the Clipboard.");
            }

            Gf.RedisplayAllWindows();

        }
    }
}
