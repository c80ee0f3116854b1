// Stand-in for the host editor's native side: the native types the wrappers hold pointers to.
// They are empty: a pointer to one is only a handle that HostStandIn.Handles maps to the
// board-document object it stands for.
public struct CGC2000Doc { }
public struct CGCDataLayer { }
public struct CGCRect { }
public struct PlugInRect { }
public struct PadIterator { }
public struct PartIterator { }
public struct LineIterator { }
public struct PointIterator { }
public struct StepRepeatIterator { }
public struct CAPIterator { }
public struct NativeBlockAlpha { }
public struct NativeBlockBeta { }
public struct CGCAperture { }
public struct CGCApertureOrDrillTool { }
public struct CGCTool { }
public struct CGCToolList { }
public struct CGCDrill { }
public struct CGCComponent { }
public struct CGCPackage { }
public struct GCBDFMChecker { }
public struct CGCDFMResult { public enum DFMResultType { } }
public struct PlugInDFMError { }
public struct PlugInDFMErrorList { }
public struct NativeErrNode { }
public struct PlugInNetCompareError { }
public struct PlugInNetCompareErrorList { }
public struct WindowHandle { }
public struct agq { }
public struct ags { }
public struct avy { }
namespace ATL { public struct hp { } }
public struct tagRECT { }
