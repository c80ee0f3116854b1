/*
 * Holds constants and two static properties that read and write settings on the object returned by
 * Module1.fsu. GCBEDITMODE maps host codes 0 to 3 onto the GCB_EDIT_MODE values and back. GCBUNITS
 * passes unit codes through as plain integers, with a range check only on write.
 */
namespace WeldeNor
{
    public class Globals
    {
        /// <summary>
        /// Orientation 0 (no rotation), as 006 passes it to EDatalayer.CreatePad.
        /// </summary>
        public const int Orient0 = 0;

        /// <summary>Mil units as 006 Frm_SetProcess.vb sets GCBUNITS.</summary>
        public const int GCB_UNIT_MIL = (int)GCB_UNITS.MIL;

        public static unsafe GCB_EDIT_MODE GCBEDITMODE
        {
            get
            {
                GCB_EDIT_MODE r;

                // Host codes outside 0..3 read as BOTH, the same as code 2, so an unknown host
                // value cannot be told apart from BOTH here.
                switch (Module1.gkb(Module1.fsu()))
                {
                    case 0:
                        r = GCB_EDIT_MODE.PADS;
                        break;
                    case 1:
                        r = GCB_EDIT_MODE.TRACES;
                        break;
                    case 2:
                        r = GCB_EDIT_MODE.BOTH;
                        break;
                    case 3:
                        r = GCB_EDIT_MODE.LAYERS;
                        break;
                    default:
                        r = GCB_EDIT_MODE.BOTH;
                        break;
                }

                return r;
            }
            set
            {
                switch (value)
                {
                    case GCB_EDIT_MODE.PADS:
                        Module1.hew(Module1.fsu(), 0);
                        break;
                    case GCB_EDIT_MODE.TRACES:
                        Module1.hew(Module1.fsu(), 1);
                        break;
                    case GCB_EDIT_MODE.BOTH:
                        Module1.hew(Module1.fsu(), 2);                      
                        break;
                    case GCB_EDIT_MODE.LAYERS:
                        Module1.hew(Module1.fsu(), 3);
                        break;
                    // Any value outside the four named modes, such as (GCB_EDIT_MODE)7, makes no
                    // host call, so the stored mode stays as it was and only the message is passed
                    // on.
                    default:
                        Gf.DisplayPIErrMsg("Invalid Edit Mode.");
                        break;
                }
            }
        }

        public static unsafe int GCBUNITS
        {
            get
            {
                int r = 0;

                // Read unchecked: whatever Module1.haf returns is cast to int with no range test.
                r = (int)Module1.haf(Module1.fsu());

                return r;
            }
            set
            {
                // Only 0..3 are written; for example, 4 or -1 skips the host call and passes error
                // code 5 to Gf.DisplayPIErrMsg.
                if (value >= 0 && value < 4)
                {
                    Module1.hev(Module1.fsu(), (uint)value);
                }
                else
                {
                    Gf.DisplayPIErrMsg(5);
                }
            }
        }

    }
}
