/*
 * Lets a caller pick a CAD-XY file and read back what the user imported from it, all exposed
 * through COM. GetCADXYResult shows an OpenFileDialog, gives the chosen path to Form1, shows that
 * form modally, and on OK copies the form's result array, unit, scale, import tag and path into
 * its out parameters. ShowCADXYForm shows Form1 with no path set and stores the result in the same
 * _sA field. CadRows and XYRows are row objects that raise PropertyChanged when a notifying
 * property is set, so bound views can refresh.
 */
using System;
using System.Windows.Forms;
using System.Data.OleDb;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.IO;
namespace CADXYForm
{
    /// <summary>
    /// The fixed GUID identifies the class to COM registration, and ClassInterfaceType.None stops
    /// an automatic class interface from being generated, so COM callers see only the members
    /// IManagedCADXYInterface declares.
    /// </summary>
    [GuidAttribute("55486DBA-4FFA-43C9-AD73-563A220EA24C"),
    ClassInterface(ClassInterfaceType.None),
    ComVisible(true)]

      public class CADXYInput : IManagedCADXYInterface
    {

        /// <summary>
        /// Holds the result array from the last successful dialog and is shared by both dialog
        /// methods; it is replaced by the form's array reference, and GetCADXYResult resizes it to
        /// zero first, so the starting five slots are not kept.
        /// </summary>
        private string[] _sA = new string[5]; //to store CADXY fields
        public CADXYInput()
        {
            _sA = new string[5];
        }
        #region IManagedCADXYInterface Members
        /// <summary>
        /// Writes a greeting to the console and returns 33 whatever the input, e.g. "CAD" prints
        /// "Hello, CAD!" and returns 33.
        /// </summary>
        public int PrintHi(string name)
        {
            Console.WriteLine("Hello, {0}!", name);
            return 33;
        }
        /// <summary>
        /// Returns 1 only when Form1 closes with OK, after storing its _sR in _sA; any other result
        /// returns 0 and leaves _sA as it was.
        /// </summary>
        public int ShowCADXYForm()
        {
            int iRet = 0;

            Form1 frm = new Form1();//form for showing CADXY information
            DialogResult response;//dialog result
            response = frm.ShowDialog();//show the form

            if (response == DialogResult.OK)//if info imported to form
            {
                _sA = frm._sR;//retrieve the results
                iRet = 1;//return non zero
            }
            else
                iRet = 0;//return zero
            return iRet;

        }
        /// <summary>
        /// Returns 1 only when a file is chosen, Form1 closes with OK and its result array has at
        /// least one entry; otherwise 0. Every out parameter is assigned on every path, so a
        /// cancelled open dialog yields an empty array, unit 0, scale 1.0, tag 0 and path "".
        /// </summary>
        public int GetCADXYResult(out string[] sA, out int nUnit, out double dScale, out int importTag, out string sPath)
        {
            // Emptying the shared field first stops a cancelled call from handing back the
            // previous call's rows.
            Array.Resize(ref _sA, 0);
            sPath = "";

            int response = 0;
            importTag = 0;
            nUnit = 0;
            dScale = 1.0;
            OpenFileDialog openFileDialog1 = new OpenFileDialog();//CAD File open dialog

            openFileDialog1.Title = "Open CAD-XY File";

            if (openFileDialog1.ShowDialog() == DialogResult.OK)//if the cancel not pressed
            {
                Form1 frm = new Form1();//form for showing CADXY information
                string filepath = "";// will hold file path of the CAD-XY file
                DialogResult response2;//dialog result
                filepath = openFileDialog1.FileName.ToString();//get the file path
                // The path must be set before ShowDialog, because the modal call blocks until the
                // form closes and nothing is passed in afterwards.
                frm._filepath = filepath;// store path variable in the form
                frm.Text = "Import CAD-XY File: " + filepath;
                response2 = frm.ShowDialog();//show the CAD XY form

                if (response2 == DialogResult.OK)//if the form was loaded with data
                {
                    // These fields are read after the modal dialog returns, so they hold whatever
                    // the form left when the user confirmed.
                    _sA = frm._sR;//get the result
                    importTag = frm._importTag;
                    nUnit = frm._nUnit;
                    dScale = frm._dScale;
                    sPath = frm._filepath;
                    // An OK result with an empty array still copies unit, scale, tag and path but
                    // returns 0, so callers must not take 0 to mean those outputs are defaults.
                    if (frm._sR.Length > 0)
                        response = 1; //return 1
                } // end dialogresult ok

                frm.Close();
                sA = _sA;
                return response;
            }
            // Reached only when the open dialog is cancelled; the array here is the empty one from
            // the resize above.
            sA = _sA; // else, return response=0, and _sA will be empty
            return response;
        }
    }
    #endregion
    #region CadRows
    /// <summary>
    /// Wraps one text row for binding; assigning Row raises PropertyChanged with the name "Row".
    /// </summary>
    class CadRows : INotifyPropertyChanged
    {
        private string _sRow;
        public event PropertyChangedEventHandler PropertyChanged;

        public CadRows(string sRow)
        {
            _sRow = sRow;
        }
        public string Row
        {
            get
            {
                return _sRow;
            }
            set
            {
                _sRow = value;
                NotifyPropertyChanged("Row");
            }

        }
        // Create the OnPropertyChanged method to raise the event
        private void NotifyPropertyChanged(string name)
        {
            // The null check skips raising the event when no handler is attached, which would
            // otherwise throw.
            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(name));
        }
    }
    #endregion
    #region XYRows
    /// <summary>
    /// Holds one placement record as strings plus its row number; each string setter raises
    /// PropertyChanged with its own property name.
    /// </summary>
    class XYRows : INotifyPropertyChanged
    {
        private string _sRef; // reference designator
        private string _sX; // x-coordinate
        private string _sY; // y-coordinate
        private string _sPartID; // part id
        private string _sPkgID; // package id
        private string _sRot; // rotation
        private string _sFed; // feeder
        private string _sSide; //Top or Bottom
        private int _nRow;
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// The parameter order puts side before feeder, unlike the field declarations, so callers
        /// must pass side seventh and feeder eighth or the two values swap.
        /// </summary>
        public XYRows(string sRef, string sX, string sY, string sPartID, string sPkgID, string sRot, string sSide, string sFed,
                        int nrow)
        {
            _sRef = sRef;
            _sX = sX;
            _sY = sY;
            _sPartID = sPartID;
            _sPkgID = sPkgID;
            _sRot = sRot;
            _sFed = sFed;
            _sSide = sSide;
            _nRow = nrow;
        }
        //********************************************************************************
        public string sRef
        {
            get
            {
                return _sRef;
            }
            set
            {
                _sRef = value;
                NotifyPropertyChanged("sRef");
            }
        }
        //********************************************************************************
        public string sX
        {
            get
            {
                return _sX;
            }
            set
            {
                _sX = value;
                NotifyPropertyChanged("sX");
            }
        }
        //********************************************************************************
        public string sY
        {
            get
            {
                return _sY;
            }
            set
            {
                _sY = value;
                NotifyPropertyChanged("sY");
            }
        }
        //********************************************************************************
        public string sPartID
        {
            get
            {
                return _sPartID;
            }
            set
            {
                _sPartID = value;
                NotifyPropertyChanged("sPartID");
            }
        }
        //********************************************************************************
        public string sPkgID
        {
            get
            {
                return _sPkgID;
            }
            set
            {
                _sPkgID = value;
                NotifyPropertyChanged("sPkgID");
            }
        }
        //********************************************************************************
        public string sRot
        {
            get
            {
                return _sRot;
            }
            set
            {
                _sRot = value;
                NotifyPropertyChanged("sRot");
            }
        }
        //********************************************************************************
        public string sSide
        {
            get
            {
                return _sSide;
            }
            set
            {
                _sSide = value;
                NotifyPropertyChanged("sSide");
            }
        }
        //********************************************************************************
        public string sFed
        {
            get
            {
                return _sFed;
            }
            set
            {
                _sFed = value;
                NotifyPropertyChanged("sFed");
            }
        }
        //********************************************************************************
        public int nRow
        {
            get
            {
                return _nRow;
            }
            // Unlike the string properties, this setter raises no PropertyChanged, so a bound view
            // does not refresh when only the row number changes.
            set
            {
                _nRow = value;
            }
        }
        //********************************************************************************
        // Create the OnPropertyChanged method to raise the event
        private void NotifyPropertyChanged(string name)
        {
            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(name));

        }
    }
    #endregion
    /// <summary>
    /// The COM interface with its own fixed GUID; ShowCADXYForm is not declared here, so COM
    /// clients cannot call it on CADXYInput.
    /// </summary>
    [GuidAttribute("C72A0D42-73D2-42F0-ABC5-D5D314D1F5D6"),
    ComVisible(true)]

    public interface IManagedCADXYInterface
    {
        int PrintHi(string name);
        int GetCADXYResult(out string[] sA, out int nUnit, out double dScale, out int importTag, out string sPath);
    }
}
