using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using HostStandIn;

[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

namespace WeldeNorHelper.Tests
{
    /// <summary>
    /// A small job in the host stand-in: top and bottom copper, top silkscreen, a top parts layer,
    /// a hole/rout layer and an unassigned outline layer whose pads are component outlines.
    /// </summary>
    static class TestJob
    {
        const string Xml = @"<Job Units='0'>
  <Phys Num='1' Name='TOP' Side='0' Type='2' />
  <Phys Num='2' Name='SILK' Side='0' Type='3' />
  <Phys Num='3' Name='PARTS' Side='0' Type='6' />
  <Phys Num='4' Name='BOTTOM' Side='1' Type='2' />
  <Layer Id='1' Name='Copy of top.gbr' Kind='0' Phys='1' EditStatus='2'>
    <Pad X='1' Y='1' Aper='10' Net='1' Attr='COMMENT=R1, R2' />
    <Pad X='2' Y='1' Aper='10' Net='1' Marked='true' Attr='REFDES=U1' />
    <Pad X='3' Y='2' Aper='10' Net='2' />
    <Trace X1='1' Y1='1' X2='2' Y2='1' Aper='12' Net='1' Marked='true' />
  </Layer>
  <Layer Id='2' Name='silk.gbr' Kind='0' Phys='2' EditStatus='1' />
  <Layer Id='3' Name='parts' Kind='0' Phys='3' EditStatus='2' />
  <Layer Id='4' Name='Pasted from bottom.gbr' Kind='0' Phys='4' EditStatus='0'>
    <Pad X='1' Y='1' Aper='10' Net='1' Marked='true' />
  </Layer>
  <Layer Id='5' Name='drill.drl' Kind='1' />
  <Layer Id='6' Name='outline.gbr' Kind='2' EditStatus='2'>
    <Pad X='2' Y='2' Aper='20' />
    <Pad X='5' Y='2' Aper='20' />
    <Pad X='2.9' Y='5' Aper='21' />
  </Layer>
  <AList Num='1'>
    <Aper Num='10' Type='0' Dim1='0.06' />
    <Aper Num='12' Type='0' Dim1='0.01' />
    <Aper Num='20' Type='4' Dim1='2' Dim2='1' />
    <Aper Num='21' Type='4' Dim1='1' Dim2='1' />
  </AList>
  <Package Name='SO8' Type='1' PinCount='8' PinSides='2' />
  <Comp Name='LM358' Type='9' Package='1' Pins='8' />
  <Part Ref='U7' X='1.8' Y='2.1' Layer='3' Package='1' Comp='1' />
  <Part Ref='U8' X='2.6' Y='2.4' Layer='3' Package='1' Comp='1' />
  <Part Ref='C1' X='5' Y='4' Layer='3' Package='1' Comp='1' />
</Job>";

        public static Board Load()
        {
            string path = Path.Combine(Path.GetTempPath(), "weldenorhelper-test.xml");
            File.WriteAllText(path, Xml.Replace('\'', '"'));
            return Board.Load(path);
        }

        public static Layer Layer(int id) => Board.Current.Layer(id);

        /// <summary>Runs start, answering each host layer-pick dialog it opens with OK on the layers offered.</summary>
        public static void PickOk(Action start)
        {
            Form done = null;
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                Form pick = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible && f.Controls.Find("lbLayers", true).Any());
                if (pick == null || pick == done) return;
                done = pick;
                pick.BeginInvoke((Action)(() => ((Button)pick.Controls.Find("btOK", true)[0]).PerformClick()));
            };
            timer.Start();
            try { start(); }
            finally { timer.Stop(); timer.Dispose(); }
        }

        /// <summary>
        /// Runs start (which shows a modal form) with a WinForms timer that does step on the UI
        /// thread once a form of type T is open, then closes every open form; a deadline closes them
        /// all in any case, so the test never hangs.
        /// </summary>
        public static void Drive<T>(Action start, Action<T> step) where T : Form
        {
            Exception failed = null;
            var timer = new Timer { Interval = 100 };
            DateTime deadline = DateTime.Now.AddSeconds(15);
            timer.Tick += (s, e) =>
            {
                T form = Application.OpenForms.OfType<T>().FirstOrDefault();
                if (form == null && DateTime.Now < deadline)
                    return;
                timer.Stop();
                try
                {
                    if (form != null) step(form);
                    else failed = new TimeoutException(typeof(T).Name + " did not open");
                }
                catch (Exception ex)
                {
                    failed = ex;
                }
                foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
                    f.Close();
            };
            timer.Start();
            start();
            timer.Dispose();
            if (failed != null)
                throw new Exception("UI step failed", failed);
        }

        public static T Control<T>(Form form, string name) where T : System.Windows.Forms.Control
            => (T)form.Controls.Find(name, true).Single();
    }
}
