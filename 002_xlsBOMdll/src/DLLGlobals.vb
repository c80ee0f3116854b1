' Fixed indices 0 to 14 name the fields of a bill-of-materials record, so code can address each
' field by name rather than by a bare number.
Option Strict Off
Option Explicit On
Module DllGlobals

    Public Const PART_NUM As Short = 0
    Public Const ALT_PART_NUM As Short = 1
    Public Const REF_DES As Short = 2
    Public Const PKG_NAME As Short = 3
    Public Const FID_GROUP As Short = 4
    Public Const PART_TYPE As Short = 5
    Public Const POS_TOL As Short = 6
    Public Const NEG_TOL As Short = 7
    Public Const VALUE_1 As Short = 8
    Public Const UNIT_V1 As Short = 9
    Public Const ELEC_V1 As Short = 10
    Public Const VALUE_2 As Short = 11
    Public Const UNIT_V2 As Short = 12
    Public Const ELEC_V2 As Short = 13
    Public Const PART_DESC As Short = 14
    ''' <summary>
    ''' One past the last field index, so it equals the field count of 15.
    ''' </summary>
    Public Const MAX_BOM_DATATYPES As Short = 15

End Module
