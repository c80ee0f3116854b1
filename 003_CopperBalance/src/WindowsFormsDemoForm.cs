/*
 * Defines six more WeldeNor plugins, and each one's Run opens the same WindowsFormsDemoForm
 * modally. The real work of each class sits in a second public method. That method shows a
 * specific dialog and reports back through a return code, out parameters, or the caller's args
 * array. Name getters return the menu caption, and their setters discard the assigned value.
 */
using System;
using System.Windows.Forms;

namespace CopperBalance
{
    public class BarCodeCreator : WeldeNor.IGCPlugin
    {
        public void Run(WeldeNor.IGCApp iApp)
        {
            WindowsFormsDemo.WindowsFormsDemoForm _frm = new WindowsFormsDemo.WindowsFormsDemoForm();
            _frm.ShowDialog();

        }
        
       
        /// <summary>
        /// Every out value is assigned first because C# requires each out parameter to be set on
        /// all paths, and afterwards only by changes. For example, OK yields nToollist 0, nToolNum
        /// 1, bx 0, by 100 and a return of 1. Cancel leaves by at 0 and returns 0.
        /// </summary>
        public int GenerateBarcode(out int nToollist, out int nToolNum, out int bx, out int by)
        {
            nToollist = 0;            
            nToolNum = 1;
            bx = 0;
            by = 0;
            
            CopperBalance.BarCode.AddBarcoToGC _frm = new CopperBalance.BarCode.AddBarcoToGC();
            bool _ret = (_frm.ShowDialog() == System.Windows.Forms.DialogResult.OK);
            if (_ret == true)
            { 
                by = 100;                
            }
            return (_ret==true)?1:0;
        }
        //property
        public string Name
        {
            get
            {
                return "Barcode Creation";    //this is the displayed name at menu
            }
            set
            {
            }
        }
    }
        

    public class CADXYM : WeldeNor.IGCPlugin
    {
        public void Run(WeldeNor.IGCApp iApp)
        {
            WindowsFormsDemo.WindowsFormsDemoForm _frm = new WindowsFormsDemo.WindowsFormsDemoForm();
            _frm.ShowDialog();
        }
       
        public void Merge(int px)
        {
            // A px of 1 selects matching by file name, and any other value, such as 0 or 2,
            // selects the other mode. The same flag goes to both the library constructor and the
            // merge call.
            bool _byFileName = (px == 1);
            CopperBalance.CadXY.CadXYLib _clib = new CopperBalance.CadXY.CadXYLib(_byFileName);

            CopperBalance.CadXY.frCadXY _frm = new CopperBalance.CadXY.frCadXY(_clib);
            DialogResult _ret = (_frm.ShowDialog());
            if (_ret == System.Windows.Forms.DialogResult.OK )
            {
                
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                // Settings are read from the same CadXYLib instance the dialog was constructed
                // with, after the dialog has closed with OK.
                CopperBalance.CadXY.CadXYLib.Merge_settings_class _settting = _clib.GetMergeSetting();
                try
                {
                    _clib.do_lyr_compare_merge(_byFileName ,_settting.gc_lyr, _settting.cad_lyr, 
                        _settting.dest_lyr, _settting.centroid_tolerance);
                }
                catch (OperationCanceledException)
                {
                    // quit_err has told the user why the merge stopped.
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                    // A cancelled merge returns here, before show_merge_errs, so no error summary
                    // follows it.
                    return;
                }
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                // This is reached only when the merge finishes without throwing, with the cursor
                // already restored.
                _clib.show_merge_errs("title");
            }

        }
        //property
        public string Name
        {
            get
            {
                return "CADXY Merge";    //this is the displayed name at menu
            }
            set
            {
            }
        }
    }

    public class DFMReport : WeldeNor.IGCPlugin
    {
        public void Run(WeldeNor.IGCApp iApp)
        {
            WindowsFormsDemo.WindowsFormsDemoForm _frm = new WindowsFormsDemo.WindowsFormsDemoForm();
            _frm.ShowDialog();
        }
        public void RunReport()
        {
            // The start form gets an empty string. Whatever the result, the method returns without
            // further work here, and OK only switches to the wait cursor.
            CopperBalance.DFMReport2.frmStart _frm = new CopperBalance.DFMReport2.frmStart("");
            DialogResult _Ret = (_frm.ShowDialog());
            if (_Ret == System.Windows.Forms.DialogResult.OK)
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                
                return;
            }
        }

        //property
        public string Name
        {
            get
            {
                return "DFM Report Generator";    //this is the displayed name at menu
            }
            set
            {
            }
        }
    }

    public class NETCompareReport : WeldeNor.IGCPlugin
    {
        public void Run(WeldeNor.IGCApp iApp)
        {
            WindowsFormsDemo.WindowsFormsDemoForm _frm = new WindowsFormsDemo.WindowsFormsDemoForm();
            _frm.ShowDialog();
        }
        public void RunReport()
        {

            // This follows the same pattern as the DFM report: an empty string in, and a return
            // whatever the dialog result.
            CopperBalance.DFMReport2.NetCompareReport _frm = new CopperBalance.DFMReport2.NetCompareReport("");
            DialogResult _Ret = (_frm.ShowDialog());
            if (_Ret == System.Windows.Forms.DialogResult.OK)
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;

                return;
            }
        }

        //property
        public string Name
        {
            get
            {
                return "Net Compare Report Generator";    //this is the displayed name at menu
            }
            set
            {
            }
        }
    }


    public class GCUserDialog : WeldeNor.IGCPlugin
    {
        public void Run(WeldeNor.IGCApp iApp)
        {
            WindowsFormsDemo.WindowsFormsDemoForm _frm = new WindowsFormsDemo.WindowsFormsDemoForm();
            _frm.ShowDialog();
        }
        public int ShowWinForm(object[] args)
        {
            // args[0] must hold a boxed int or the cast throws. Only view 1 is handled, and any
            // other value returns 0 without touching args.
            int _nview = (int)args[0];

            int _nret = 0;

            if (_nview == 1) //show text edit
            {
                CopperBalance.GCUserForms.frmTextEdit _frm = new CopperBalance.GCUserForms.frmTextEdit();

                // args[1] must be a string. Splitting on '\n' alone keeps any '\r' at line ends,
                // so "a\r\nb" becomes "a\r" and "b".
                string[] _tmp = ((string)args[1]).Split('\n');

                _frm.SetText(_tmp);

                if (_frm.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                {
                    string _res = _frm.GetText().ToString();
                    // The edited text goes back through args[2], a slot the caller can read after
                    // the call, so args needs at least three elements. On cancel args[2] is left
                    // as it was.
                    args[2] = _res;
                    _nret = 1;
                }
            }

            return _nret;
        }

        //property
        public string Name
        {
            get
            {
                return "GCUserDialog";    //this is the displayed name at menu
            }
            set
            {
            }
        }
    }

    public class GCExcelBOMReader : WeldeNor.IGCPlugin
    {

        public void Run(WeldeNor.IGCApp iApp)
        {
            WindowsFormsDemo.WindowsFormsDemoForm _frm = new WindowsFormsDemo.WindowsFormsDemoForm();
            _frm.ShowDialog();
        }

        public int DisplayExcelReaderForm(string sfilepath, out string sColumnWidthInfo)
        {
                // convert excel bom/csv bom file to GC udb job
                // The reader is 002's BOM extractor (xlsBOMdll), the same job: its column widths
                // come back as an int array and are handed on as one comma-separated text.
                int[] _widths = new int[15];
                // _widths is passed by ref, so the reader may replace it. A null result gives
                // empty width text, and otherwise every element is joined: {12,30,8} gives
                // "12,30,8", and an unchanged array gives fifteen zeros. The reader's return code
                // is passed through as is.
                int _ret = new xlsBOMdll.ExtractBOMfromXLS().fnCallDll(sfilepath, ref _widths);
                sColumnWidthInfo = (_widths == null) ? "" : string.Join(",", _widths);
                return _ret;
        }

        //property
        public string Name
        {
            get
            {
                return "Excel BOM Reader";    //this is the displayed name at menu
            }
            // As in the other plugins, this setter drops the value, so the caption cannot be
            // changed from outside.
            set
            {
            }
        }
    }
}
