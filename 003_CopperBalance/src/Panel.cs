/*
 * Provides two WeldeNor plugins that open panel-layout windows, one built from the Panelizer forms
 * and one from the NorleVik forms. Run opens the main window modally with no input. Optimize first
 * asks for board data through frAskBoardExt and then opens the main window modelessly, owned by
 * the host application's main window. On OK the ask form's answers are copied onto the main
 * window. On Ignore the window opens with its outline layer set to null, and any other result
 * opens nothing.
 */
using System;

namespace CopperBalance
{
    public class PanelOptim : WeldeNor.IGCPlugin
    {
        public void Run(WeldeNor.IGCApp iApp)
        {
            CopperBalance.Panelizer.PanelMain _frm = new CopperBalance.Panelizer.PanelMain();

            _frm.ShowDialog();

        }
        /// <summary>
        /// The ask form's dialog result alone picks the branch, and its fields supply everything
        /// the main window receives.
        /// </summary>
        public void Optimize(int px, int py, int bx, int by)
        {
            CopperBalance.Panelizer.frAskBoardExt _rf = new CopperBalance.Panelizer.frAskBoardExt();
            System.Windows.Forms.DialogResult _ret = _rf.ShowDialog();

            if (_ret == System.Windows.Forms.DialogResult.OK)
            { 
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor ;
                CopperBalance.Panelizer.PanelMain _frm = new CopperBalance.Panelizer.PanelMain();

                // The board extent and outline layer are assigned before Show, so they are already
                // in place when the window loads.
                _frm._rtJobBoard = _rf._rt;
                _frm._OutlineLayer = _rf._lyr;
                // Wrapping the host's main window handle in a NativeWindow lets it act as the
                // owner, so this modeless window stays tied to and above the host window.
                IntPtr _H = WeldeNor.Gf.GetAppMainWinHwnd();
                _frm.Show(System.Windows.Forms.NativeWindow.FromHandle(_H));
            }
            else if (_ret == System.Windows.Forms.DialogResult.Ignore)
            {//user wants to run outside of GC database 
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                CopperBalance.Panelizer.PanelMain _frm = new CopperBalance.Panelizer.PanelMain();
                IntPtr _H = WeldeNor.Gf.GetAppMainWinHwnd();
                _frm.Show(System.Windows.Forms.NativeWindow.FromHandle(_H));

                
                // In this branch the outline layer is set to null after Show has been called, and
                // no board extent is passed.
                _frm._OutlineLayer = null;
            }
        
    }

        //property
        public string Name
        {
            get
            {
                return "Panle Optimization";    //this is the displayed name at menu
            }
            // Assignments are ignored, so Name always reports the literal in the getter.
            set
            {
            }
        }
    }


    public class FlexPcbOptim : WeldeNor.IGCPlugin
    {
        public void Run(WeldeNor.IGCApp iApp)
        {

            CopperBalance.NorleVik.PanelMain _frm = new CopperBalance.NorleVik.PanelMain();

            _frm.ShowDialog();


        }
        public void Optimize(int px, int py, int bx, int by)
        {
            CopperBalance.NorleVik.frAskBoardExt _rf = new CopperBalance.NorleVik.frAskBoardExt();
            System.Windows.Forms.DialogResult _ret = _rf.ShowDialog();

            if (_ret == System.Windows.Forms.DialogResult.OK)
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                CopperBalance.NorleVik.PanelMain _frm = new CopperBalance.NorleVik.PanelMain();

                // This variant also passes _sOutlineLayer and the bed-extent flag from the ask
                // form, not just the extent and outline layer.
                _frm._rtJobBoard = _rf._rt;
                _frm._OutlineLayer = _rf._lyr;
                _frm._sOutlineLayer = _rf._slyr;
                _frm._bUseJobBedExtentforPanel = _rf._bUseBedExtentForPanel;              

                IntPtr _H = WeldeNor.Gf.GetAppMainWinHwnd();

                _frm.Show(System.Windows.Forms.NativeWindow.FromHandle(_H));
            }
            else if (_ret == System.Windows.Forms.DialogResult.Ignore)
            {//user wants to run outside of GC database 
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                CopperBalance.NorleVik.PanelMain _frm = new CopperBalance.NorleVik.PanelMain();
                IntPtr _H = WeldeNor.Gf.GetAppMainWinHwnd();
                _frm.Show(System.Windows.Forms.NativeWindow.FromHandle(_H));


                _frm._OutlineLayer = null;
            }

        }

        //property
        public string Name
        {
            get
            {
                return "FlexPCB Optimization";    //this is the displayed name at menu
            }
            set
            {
            }
        }
    }
}
