// Stand-in for the host editor (a PCB CAM program, not rebuilt): the board document that the
// native functions of the stand-in act on, held in memory, loaded from and saved to a job file.
//
// Job file format (plain XML, the XmlSerializer form of the classes below; every attribute is
// optional, lengths are in the job's units):
//   <Job Units="0|1|2|3 (inch, mm, mil, micron)" EditMode="0..3" BedXMin= BedYMin= BedXMax= BedYMax=>
//     <Phys Num="1" Name="TOP" Side="0 top|1 bottom|2 inner|3 both/none" Type="GCB_PHYSLAYER_TYPE: 2 signal, 3 silkscreen, 4 soldermask, ..." />
//     <Layer Id="1" Name="L1" Kind="0 data|1 hole/rout|2 unassigned" Phys="1" ToolList="1"
//            Polarity= EditStatus="0 hide|1 view|2 edit" Locked= PadColor= TraceColor= OffX= OffY=>
//       <Pad X= Y= Aper= Rot= Mirror= Marked= Net= Attr="name=value;name=value" />
//       <Trace X1= Y1= X2= Y2= Aper= Arc="0|1" Cx= Cy= Cw= Marked= Net= Attr= />
//       <Text X= Y= Str= Aper= Height= Width= Rot= Marked= />
//       <Step Nx= Ny= Dx= Dy= />
//     </Layer>
//   Layer also has Scratch="true|false" (a scratch layer); Layers.cs tells layer ids, areas, order and group texts.
//   (layers: Layer File= (file it was loaded from) Guid= PadAper= TraceAper= (tool numbers new pads / traces and texts get); Phys Guid=)
//     <AList Num="1"><Aper Num="10" Type= Dim1= Dim2= Dim3= Dim4= Hidden= TCode= /></AList>
//     <Rack Num="1"><Drill Num="1" Diam= Plated= Feed= Spindle= TCode= Hidden= /></Rack>
//     <Part Ref= X= Y= Rot= Side= Layer= Package= Comp= Marked= />
//     <Comp Name= Value1= Value2= Units1= Units2= PosTol1= .. Type= Polarized= Package= Pins= />
//     <Package Name= Type= Height= LeadPitch= PinCount= PinSides= DrillDiam= />
//     (tools: AList/Rack Units= display units Name=; Aper Trans= Drill= MirrorY= Custom= (custom-aperture name) <Prim Type= V1..V4= /> primitives; a .cap file is an Aper under root <Cap>; Comp PinShapes="aper types, comma-separated" <Prim/>; Package LeadHeight=)
//     (editor: Job CursorToGrid= EditXMin= EditYMin= EditXMax= EditYMax= (edit window, all 0 = none) CursorX= CursorY= (crosshair) RelX= RelY= (relative origin) UserX= UserY= (user origin); Layer Marked=)
//     <DfmErr Check= Type= Severity= Layer= X= Y= Feature1= Feature2= Magnitude= Fixed= Selected= />
//     <NetErr Type= Net1= Net2= Layer1= Layer2= X= Y= Marked= />
//     <DfmParam Check="GCB_DFM_CHECK" Values="o1 i1 o2 i2 o3 i3" />   the editor's DFM parameters of a check (job units):
//       1st, 2nd and 3rd parameter, each for outer then inner layers; a DFM checker starts with them (other checks: 0)
//     (features: Pad RefNet= NetEnd= TestPoint= Covered=; Text Attr=; Trace ToolComp=; Part Net= FidGroup= Feeder= Type= (GCB_PART_TYPE, the part's own; none: its component's); Package Alias= SizeX= SizeY= (body, for part extents); Step X= Y= (offset of this copy of the layer) Cond=GCB_STEP_AND_REPEAT_CONDITION Marked=; in Attr boolean attribute n is ".Bn=1", the res-val one ".RESVAL=n")
//     (checks: DfmErr Check=GCB_DFM_CHECK Type=PI_DFM_ERR Feature1/2= feature number on the layer from 1, pads then traces; NetErr Type=0 open|1 short|2 missing|3 extra Net1= reference Net2= signal Layer2= signal layer Matching=)
//   </Job>
// Samples live in stubs/Host/samples/.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

namespace HostStandIn
{
    [XmlRoot("Job")]
    public partial class Board
    {
        /// <summary>The document the native functions act on; null until a job is loaded or made.</summary>
        public static Board Current;

        [XmlAttribute] public int Units;
        [XmlAttribute] public int EditMode = 2;
        [XmlAttribute] public double BedXMin, BedYMin, BedXMax = 24, BedYMax = 24;
        [XmlElement("Phys")] public List<PhysLayer> PhysLayers = new List<PhysLayer>();
        [XmlElement("Layer")] public List<Layer> Layers = new List<Layer>();
        [XmlElement("AList")] public List<AList> ALists = new List<AList>();
        [XmlElement("Rack")] public List<Rack> Racks = new List<Rack>();
        [XmlElement("Part")] public List<Part> Parts = new List<Part>();
        [XmlElement("Comp")] public List<Component> Components = new List<Component>();
        [XmlElement("Package")] public List<Package> Packages = new List<Package>();
        [XmlElement("DfmErr")] public List<DfmErr> DfmErrors = new List<DfmErr>();
        [XmlElement("NetErr")] public List<NetErr> NetErrors = new List<NetErr>();

        public static Board Load(string path)
        {
            using (var s = File.OpenRead(path))
                Current = (Board)new XmlSerializer(typeof(Board)).Deserialize(s);
            Current.FilePath = path;
            return Current;
        }

        public void Save(string path)
        {
            using (var s = File.Create(path))
                new XmlSerializer(typeof(Board)).Serialize(s, this);
            FilePath = path;
        }

        public Layer Layer(int id) => Layers.Find(l => l.Id == id);
        public PhysLayer Phys(int num) => PhysLayers.Find(p => p.Num == num);
        public AList AList(int num) => ALists.Find(a => a.Num == num);
        public Rack Rack(int num) => Racks.Find(r => r.Num == num);
    }

    public partial class PhysLayer
    {
        [XmlAttribute] public int Num;
        [XmlAttribute] public string Name = "";
        [XmlAttribute] public int Side;
        [XmlAttribute] public int Type;
    }

    public partial class Layer
    {
        [XmlAttribute] public int Id;
        [XmlAttribute] public string Name = "";
        [XmlAttribute] public int Kind;
        [XmlAttribute] public int Phys;
        [XmlAttribute] public int ToolList = 1;
        [XmlAttribute] public int Polarity;
        [XmlAttribute] public int EditStatus = 1;
        [XmlAttribute] public bool Locked;
        [XmlAttribute] public int PadColor, TraceColor;
        [XmlAttribute] public double OffX, OffY;
        [XmlElement("Pad")] public List<Pad> Pads = new List<Pad>();
        [XmlElement("Trace")] public List<Trace> Traces = new List<Trace>();
        [XmlElement("Text")] public List<Text> Texts = new List<Text>();
        [XmlElement("Step")] public List<Step> Steps = new List<Step>();
    }

    public partial class Pad
    {
        [XmlAttribute] public double X, Y, Rot;
        [XmlAttribute] public int Aper;
        [XmlAttribute] public bool Mirror, Marked;
        [XmlAttribute] public int Net;
        [XmlAttribute] public string Attr = "";
    }

    public partial class Trace
    {
        [XmlAttribute] public double X1, Y1, X2, Y2, Cx, Cy;
        [XmlAttribute] public int Aper;
        [XmlAttribute] public bool Arc, Cw, Marked;
        [XmlAttribute] public int Net;
        [XmlAttribute] public string Attr = "";
    }

    public partial class Text
    {
        [XmlAttribute] public double X, Y, Height, Width, Rot;
        [XmlAttribute] public string Str = "";
        [XmlAttribute] public int Aper;
        [XmlAttribute] public bool Marked, Mirror;
    }

    public partial class Step
    {
        [XmlAttribute] public int Nx = 1, Ny = 1;
        [XmlAttribute] public double Dx, Dy;
    }

    public partial class AList
    {
        [XmlAttribute] public int Num;
        [XmlElement("Aper")] public List<Aper> Apers = new List<Aper>();
    }

    public partial class Aper
    {
        [XmlAttribute] public int Num, Type, TCode;
        [XmlAttribute] public double Dim1, Dim2, Dim3, Dim4;
        [XmlAttribute] public bool Hidden, Mirror;
    }

    public partial class Rack
    {
        [XmlAttribute] public int Num;
        [XmlElement("Drill")] public List<Drill> Drills = new List<Drill>();
    }

    public partial class Drill
    {
        [XmlAttribute] public int Num, TCode, Spindle;
        [XmlAttribute] public double Diam, Feed;
        [XmlAttribute] public bool Plated, Hidden;
    }

    public partial class Part
    {
        [XmlAttribute] public string Ref = "";
        [XmlAttribute] public double X, Y, Rot;
        [XmlAttribute] public int Layer, Package, Comp;
        [XmlAttribute] public bool Marked;
        int side;

        /// <summary>0 top, 1 bottom: the side of the physical layer its layer lies on; on another layer, the side it was given.</summary>
        [XmlAttribute] public int Side
        {
            get => Board.Current?.Layer(Layer) is HostStandIn.Layer l && l.Kind == 0 && Board.Current.Phys(l.Phys) is PhysLayer p ? (p.Side == 1 ? 1 : 0) : side;
            set => side = value;
        }
    }

    public partial class Component
    {
        [XmlAttribute] public string Name = "";
        [XmlAttribute] public double Value1, Value2, PosTol1, PosTol2, NegTol1, NegTol2;
        [XmlAttribute] public int Units1, Units2, Type, Package, Pins;
        [XmlAttribute] public bool Polarized;
    }

    public partial class Package
    {
        [XmlAttribute] public string Name = "";
        [XmlAttribute] public int Type, PinCount, PinSides;
        [XmlAttribute] public double Height, LeadPitch, DrillDiam;
    }

    public partial class DfmErr
    {
        [XmlAttribute] public int Check, Type, Severity, Layer, Feature1, Feature2;
        [XmlAttribute] public double X, Y, Magnitude;
        [XmlAttribute] public bool Fixed, Selected;
    }

    public partial class NetErr
    {
        [XmlAttribute] public int Type, Net1, Net2, Layer1, Layer2;
        [XmlAttribute] public double X, Y;
        [XmlAttribute] public bool Marked;
    }

    /// <summary>
    /// Native pointers handed to the wrappers. Memory from <c>Module1.@new</c> is real unmanaged
    /// memory; what a native "constructor" builds into it, or what a getter hands out, is kept here
    /// against that address.
    /// </summary>
    public static unsafe class Handles
    {
        static readonly Dictionary<IntPtr, object> objs = new Dictionary<IntPtr, object>();
        static readonly Dictionary<object, IntPtr> ptrs = new Dictionary<object, IntPtr>();

        /// <summary>Binds obj to the storage at p (placement construction) and returns p.</summary>
        public static void* Bind(void* p, object obj)
        {
            if (p == null) return null;
            objs[(IntPtr)p] = obj;
            return p;
        }

        /// <summary>The pointer that stands for obj, the same one each time; null for null.</summary>
        public static void* Of(object obj)
        {
            if (obj == null) return null;
            if (!ptrs.TryGetValue(obj, out var p))
            {
                p = Marshal.AllocHGlobal(8);
                ptrs[obj] = p;
                objs[p] = obj;
            }
            return (void*)p;
        }

        public static T Get<T>(void* p) where T : class
            => p != null && objs.TryGetValue((IntPtr)p, out var o) ? o as T : null;

        public static void Free(void* p)
        {
            if (p == null) return;
            if (objs.TryGetValue((IntPtr)p, out var o)) { objs.Remove((IntPtr)p); if (o != null) ptrs.Remove(o); }
        }
    }
}
